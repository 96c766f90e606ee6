' Checks whether a lesson can go into a range of hour slots, copies locked assignments into the
' Teachers rows and clears the rest, and cross-checks hour totals and branch overlaps before
' distribution. It also moves already placed lessons to free a slot or a two-hour block. Every
' method reads or writes the shared ScheduleData arrays. A slot index is a group number times ten
' plus the position inside the group, as the FindGroupIndex(slot) * 10 + i arithmetic shows. The
' validation functions report a problem through MsgBox and return False, while TryReplaceLesson
' and TryPlacePairedLesson share ReplaceAttemptCount, which caps their retries.
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Net.Mail
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True and turns False in only three ways: the course's subject already sits in a label
    ''' of the start slot's group, startSlot or endSlot holds a fixed mark in the assignment, or an
    ''' hour in the range is closed in the teacher row. message is overwritten with the reason, and
    ''' the group check writes it even on paths that end up returning True, so a True result can
    ''' still come back with a changed message.
    ''' </summary>
    Public Function CanPlaceLesson(ByVal startSlot As Integer, ByVal endSlot As Integer, ByVal cellIndex As Integer, ByVal caller As String, ByVal mode As Short, Optional ByRef message As String = "Öğretmenin bu saati uygun değil.") As Boolean
        Dim result As Boolean = True
        Dim i As Integer
        Dim hour As Short
        ' The positions checked are the ten of the start slot's group in the Teachers row
        ' Assignments(cellIndex).Hours. For example, if FindGroupIndex(startSlot) is 2, positions
        ' 20 to 29 are compared with the course subject.
        For i = 0 To 9
            If ScheduleData.Teachers(ScheduleData.Assignments(cellIndex).Hours).Labels(ScheduleData.FindGroupIndex(startSlot) * 10 + i) = ScheduleData.Courses(ScheduleData.Assignments(cellIndex).Row).Subject Then
                result = False
                message = ScheduleData.Week.Names(ScheduleData.FindGroupIndex(startSlot)) & " günü " & ScheduleData.Courses(ScheduleData.Assignments(cellIndex).Row).Subject & " dersi zaten mevcut!"
                ' Counts(startSlot) picks the Branches row whose Keys value at the matching
                ' position can turn the result back to True; ApplyAssignments stores
                ' Assignments.Sizes there. With -1 no row is consulted, and the False from the
                ' match is returned at once.
                If Not ScheduleData.Teachers(ScheduleData.Assignments(cellIndex).Hours).Counts(startSlot) = -1 Then
                    ' mode 1 accepts a match with x = 2 at startSlot-1 or startSlot, or anywhere
                    ' in the group when OneCoursePerDay is False.
                    If mode = 1 Then
                        If ScheduleData.Branches(ScheduleData.Teachers(ScheduleData.Assignments(cellIndex).Hours).Counts(startSlot)).Keys(ScheduleData.FindGroupIndex(startSlot) * 10 + i) = 2 Then
                            If ScheduleData.FindGroupIndex(startSlot) * 10 + i = startSlot - 1 Then
                                result = True
                                Exit For
                            End If
                            If ScheduleData.FindGroupIndex(startSlot) * 10 + i = startSlot Then
                                result = True
                                Exit For
                            End If
                            If Not OneCoursePerDay Then
                                result = True
                                Exit For
                            End If
                        End If
                        ' In mode 1, a Keys value of 1 at the matching position accepts the slot
                        ' unless that position is startSlot itself, which returns False straight
                        ' away. A value of 2 that fails all three position tests leaves result
                        ' False.
                        If ScheduleData.Branches(ScheduleData.Teachers(ScheduleData.Assignments(cellIndex).Hours).Counts(startSlot)).Keys(ScheduleData.FindGroupIndex(startSlot) * 10 + i) = 1 Then
                            result = True
                            If ScheduleData.FindGroupIndex(startSlot) * 10 + i = startSlot Then
                                result = False
                                Return result
                            End If
                            Exit For
                        End If
                    End If
                    ' mode 2 accepts x = 2 only at startSlot-1 or startSlot+1. It accepts x = 1 at
                    ' startSlot or startSlot+1, or anywhere in the group when OneCoursePerDay is False.
                    If mode = 2 Then
                        If ScheduleData.Branches(ScheduleData.Teachers(ScheduleData.Assignments(cellIndex).Hours).Counts(startSlot)).Keys(ScheduleData.FindGroupIndex(startSlot) * 10 + i) = 2 Then
                            If ScheduleData.FindGroupIndex(startSlot) * 10 + i = startSlot - 1 Then
                                result = True
                                Exit For
                            End If
                            If ScheduleData.FindGroupIndex(startSlot) * 10 + i = startSlot + 1 Then
                                result = True
                                Exit For
                            End If
                        End If
                        ' For example, with startSlot 14, a match at position 16 and a Keys value
                        ' of 1 there, the result stays False while OneCoursePerDay is True, and
                        ' the return below ends the call.
                        If ScheduleData.Branches(ScheduleData.Teachers(ScheduleData.Assignments(cellIndex).Hours).Counts(startSlot)).Keys(ScheduleData.FindGroupIndex(startSlot) * 10 + i) = 1 Then
                            If ScheduleData.FindGroupIndex(startSlot) * 10 + i = startSlot Then
                                result = True
                                Exit For
                            End If
                            If ScheduleData.FindGroupIndex(startSlot) * 10 + i = startSlot + 1 Then
                                result = True
                                Exit For
                            End If
                            If Not OneCoursePerDay Then
                                result = True
                                Exit For
                            End If
                        End If
                    End If
                End If
                ' The first matching label always ends the call here, so the fixed-mark and
                ' closed-hour checks below run only when the subject is absent from every position
                ' of the group.
                Return result
            End If
        Next i
        ' Only the two end slots are tested for fixed marks, startSlot first. Slot numbers in the
        ' message are shown 1-based, so a mark at startSlot 4 is reported as hour 5.
        If ScheduleData.Assignments(cellIndex).Marks(startSlot) Then
            result = False
            message = CStr(startSlot + 1) & ". saatte sabit atanan ders bulunmaktadır."
        ElseIf ScheduleData.Assignments(cellIndex).Marks(endSlot) Then
            result = False
            message = CStr(endSlot + 1) & ".saatte sabit atanan ders bulunmaktadır."
        Else
            ' Every assignment sharing cellIndex's Hours indexes the same Teachers row, cellIndex
            ' itself included, so the first such match decides. Every hour from startSlot to
            ' endSlot must have Flags set, and the first closed one is reported 1-based.
            For i = 0 To ScheduleData.Plan.AssignmentCount - 1
                If ScheduleData.Assignments(i).Hours = ScheduleData.Assignments(cellIndex).Hours Then
                    For hour = startSlot To endSlot
                        If Not ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Flags(hour) Then
                            result = False
                            message = CStr(hour + 1) & ". saat kapalı."
                            Return result
                        End If
                    Next hour
                End If
            Next i
        End If
        Return result
    End Function

    ''' <summary>
    ''' Sums Column over every assignment that shares cellIndex's Hours, cellIndex included. For
    ''' example, three such assignments with Column 2, 3 and 1 give 6. The Short total and loop
    ''' counter overflow above 32767.
    ''' </summary>
    Public Function GetTotalHours(ByVal cellIndex As Integer) As Short
        Dim total As Short = 0
        Dim i As Short
        Dim gridIndex As Short = ScheduleData.Assignments(cellIndex).Hours
        For i = 0 To ScheduleData.Plan.AssignmentCount - 1
            If ScheduleData.Assignments(i).Hours = gridIndex Then total += ScheduleData.Assignments(i).Column
        Next i
        Return total
    End Function

    ''' <summary>
    ''' Projects each locked slot of every assignment onto its Teachers row. The course's Subject
    ''' and Teacher go into Labels and Texts, and Sizes(slot) goes into Counts, which CanPlaceLesson
    ''' later uses as a Branches index. When several assignments share a row and lock the same slot,
    ''' the later one in the array wins.
    ''' </summary>
    Public Sub ApplyAssignments()
        Dim i As Integer
        Dim slot As Short
        For i = 0 To ScheduleData.Plan.AssignmentCount - 1
            For slot = 0 To ScheduleData.Week.Count - 1
                If ScheduleData.Assignments(i).Locks(slot) Then
                    If Not ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Selected(slot) Then ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Names(slot) = ScheduleData.Branches(ScheduleData.Assignments(i).Sizes(slot)).Title
                    ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Labels(slot) = ScheduleData.Courses(ScheduleData.Assignments(i).Row).Subject
                    ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Texts(slot) = ScheduleData.Courses(ScheduleData.Assignments(i).Row).Teacher
                    ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Counts(slot) = ScheduleData.Assignments(i).Sizes(slot)
                    ' Names and Codes come from the Branches row Sizes(slot) only where the
                    ' teacher slot is not Selected, so Selected slots keep whatever text they
                    ' already hold there.
                    If Not ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Selected(slot) Then
                        ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Names(slot) = ScheduleData.Branches(ScheduleData.Assignments(i).Sizes(slot)).Title
                        ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Codes(slot) = ScheduleData.Branches(ScheduleData.Assignments(i).Sizes(slot)).Subject
                    End If
                End If
            Next slot
        Next i
    End Sub

    ''' <summary>
    ''' Runs over Plan.TeacherCount rows rather than Plan.AssignmentCount cells. Hours with o set are kept, and p is left
    ''' unchanged.
    ''' </summary>
    Public Sub ClearUnlockedCells()
        Dim i As Integer
        Dim slot As Short
        For i = 0 To ScheduleData.Plan.TeacherCount - 1
            For slot = 0 To ScheduleData.Week.Count - 1
                ' The four arrays cleared are text arrays that ApplyAssignments fills. Calling
                ' this and then ApplyAssignments therefore rebuilds the text of every non-Selected
                ' slot from the locked assignments alone.
                If Not ScheduleData.Teachers(i).Selected(slot) Then
                    ScheduleData.Teachers(i).Labels(slot) = ""
                    ScheduleData.Teachers(i).Texts(slot) = ""
                    ScheduleData.Teachers(i).Names(slot) = ""
                    ScheduleData.Teachers(i).Codes(slot) = ""
                End If
            Next slot
        Next i
    End Sub

    ''' <summary>
    ''' Computes the same total as GetTotalHours, but for a row index given directly and as an
    ''' Integer. lessonCount is reset first and counts the matches, so Column values 2, 3 and 1 give
    ''' a return of 6 with lessonCount 3.
    ''' </summary>
    Public Function CountLessons(ByVal gridIndex As Integer, ByRef lessonCount As Integer) As Integer
        Dim total As Integer = 0
        lessonCount = 0
        Dim i As Short
        For i = 0 To ScheduleData.Plan.AssignmentCount - 1
            If ScheduleData.Assignments(i).Hours = gridIndex Then
                lessonCount += 1
                total += ScheduleData.Assignments(i).Column
            End If
        Next i
        Return total
    End Function

    ''' <summary>
    ''' Returns True without reading any state.
    ''' </summary>
    Public Function IsAlwaysValid() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' For each hour, this compares how many Teachers rows have n set with how many Branches
    ''' rows have w set. Only the first hour where Branches is higher is asked about. Yes returns
    ''' True without checking later hours, and No returns False.
    ''' </summary>
    Public Function ConfirmOverloadedHours() As Boolean
        Dim result As Boolean = True
        Dim openTeachers, openBranches, slot, i As Short
        For slot = 0 To ScheduleData.Week.Count - 1
            openTeachers = 0
            For i = 0 To ScheduleData.Plan.TeacherCount - 1
                If ScheduleData.Teachers(i).Flags(slot) Then openTeachers += 1
            Next i
            openBranches = 0
            For i = 0 To ScheduleData.Plan.BranchCount - 1
                If ScheduleData.Branches(i).Active(slot) Then openBranches += 1
            Next i
            If openBranches > openTeachers Then
                ' The hour inside the group is slot + 1 - group * 10, so slot 23 in group 2 is
                ' shown as hour 4. CByte throws OverflowException if slot exceeds 255.
                If MsgBox(ScheduleData.Week.Names(ScheduleData.FindGroupIndex(CByte(slot))) & " günü " & CStr(slot + 1 - ScheduleData.FindGroupIndex(CByte(slot)) * 10) & ". saati açık olan öğretmen sayısı " & CStr(openTeachers) & " iken, aynı saati açık olan şubelerin sayısı " & CStr(openBranches) & " dır. Bu dağıtımı riske atar. Yine de devam etmek istiyor musunuz?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    result = True
                    Exit For
                End If
                ' Reached only when the answer is No, which also stops the scan at this hour.
                result = False
                Exit For
            End If
        Next slot
        Return result
    End Function

    ''' <summary>
    ''' The total sums h over cells whose f equals a Courses d. A cell matching several Courses
    ''' entries is counted once per match. Example: three Branches rows with 30 hours of w set
    ''' each give 90, so a total of 95 fails.
    ''' </summary>
    Public Function ValidateBranchHours() As Boolean
        Dim result As Boolean = True
        Dim i, j As Short
        Dim courseHours As Integer
        Dim totalHours As Integer = 0
        Dim openHours As Integer
        For i = 0 To ScheduleData.Plan.CourseCount - 1
            courseHours = 0
            For j = 0 To ScheduleData.Plan.AssignmentCount - 1
                If ScheduleData.Assignments(j).Room = ScheduleData.Courses(i).Subject Then courseHours += ScheduleData.Assignments(j).Column
            Next j
            totalHours += courseHours
        Next i
        openHours = 0
        For i = 0 To ScheduleData.Plan.BranchCount - 1
            For j = 0 To ScheduleData.Week.Count - 1
                If ScheduleData.Branches(i).Active(j) Then openHours += 1
            Next j
        Next i
        ' Equal counts pass; only strictly fewer open branch hours than distributed hours fail,
        ' and otherwise no MsgBox is shown.
        If openHours < totalHours Then
            MsgBox("Şubelerin toplam açık saat sayısı (" & CStr(openHours) & "), dağıtılan toplam saat sayısından (" & CStr(totalHours) & ")  küçük olamaz. Şubelerde daha fazla saat açmanız gerekmektedir.")
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Uses the same total as ValidateBranchHours, compared against hours with n set in Teachers
    ''' rows instead of w in Branches rows.
    ''' </summary>
    Public Function ValidateTeacherHours() As Boolean
        Dim result As Boolean = True
        Dim i, j As Short
        Dim courseHours As Integer
        Dim totalHours As Integer = 0
        Dim openHours As Integer
        For i = 0 To ScheduleData.Plan.CourseCount - 1
            courseHours = 0
            For j = 0 To ScheduleData.Plan.AssignmentCount - 1
                If ScheduleData.Assignments(j).Room = ScheduleData.Courses(i).Subject Then courseHours += ScheduleData.Assignments(j).Column
            Next j
            totalHours += courseHours
        Next i
        openHours = 0
        ' Open hours are counted over all rows up to Plan.TeacherCount and every hour of the week,
        ' one for each Flags value set.
        For i = 0 To ScheduleData.Plan.TeacherCount - 1
            For j = 0 To ScheduleData.Week.Count - 1
                If ScheduleData.Teachers(i).Flags(j) Then openHours += 1
            Next j
        Next i
        ' As in ValidateBranchHours, only strictly fewer open hours than distributed hours fail.
        If openHours < totalHours Then
            MsgBox("Öğretmenlerin toplam açık saat sayısı (" & CStr(openHours) & "), dağıtılan toplam saat sayısından (" & CStr(totalHours) & ")  küçük olamaz. Bazı öğretmenlerin bazı saatlerini açmanız gerekmektedir.")
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Compares every ordered pair of distinct assignments whose courses share a Subject, and fails
    ''' on the first branch index k that has Hides set in both; the message names Branches(k) and
    ''' both teachers. For example, assignments 3 and 7 for the same subject with Hides(2) True in
    ''' both report Branches(2) and return False.
    ''' </summary>
    Public Function ValidateCourseOverlaps() As Boolean
        Dim result As Boolean = True
        Dim i, j, k As Integer
        For i = 0 To ScheduleData.Plan.AssignmentCount - 1
            For j = 0 To ScheduleData.Plan.AssignmentCount - 1
                ' Each unordered pair is visited twice, once in each order, but the first hit
                ' returns, so the message appears at most once.
                If Not i = j Then
                    If ScheduleData.Courses(ScheduleData.Assignments(i).Row).Subject = ScheduleData.Courses(ScheduleData.Assignments(j).Row).Subject Then
                        For k = 0 To ScheduleData.Plan.BranchCount - 1
                            If ScheduleData.Assignments(i).Hides(k) And ScheduleData.Assignments(j).Hides(k) Then
                                MsgBox(ScheduleData.Branches(k).Title & " şubesi  hem " & ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Subject & " " & ScheduleData.Courses(ScheduleData.Assignments(i).Row).Subject & " dersine açık. Hem de " & ScheduleData.Teachers(ScheduleData.Assignments(j).Hours).Subject & " " & ScheduleData.Courses(ScheduleData.Assignments(j).Row).Subject & " dersine açık.")
                                result = False
                                Return result
                            End If
                        Next k
                    End If
                End If
            Next j
        Next i
        Return result
    End Function

    ''' <summary>
    ''' For each assignment, adds Courses(Row).Starts at position Branches(j).Kind - Plan.Version
    ''' for every branch j with Hides(j) set, and the sum must equal Column exactly. For example,
    ''' Column 4 with two such branches giving 2 and 3 sums to 5 and fails. The scan stops at the
    ''' first assignment that differs in either direction.
    ''' </summary>
    Public Function ValidateWeeklyHours() As Boolean
        Dim result As Boolean = True
        Dim i, j As Integer
        Dim sum As Short
        For i = 0 To ScheduleData.Plan.AssignmentCount - 1
            sum = 0
            For j = 0 To ScheduleData.Plan.BranchCount - 1
                ' CByte throws OverflowException if Branches(j).Kind - Plan.Version falls outside 0 to
                ' 255. sum is a Short and overflows above 32767.
                If ScheduleData.Assignments(i).Hides(j) Then sum += ScheduleData.Courses(ScheduleData.Assignments(i).Row).Starts(CByte(ScheduleData.Branches(j).Kind - ScheduleData.Plan.Version))
            Next j
            If sum > ScheduleData.Assignments(i).Column Then
                MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Subject & "'e " & CStr(ScheduleData.Assignments(i).Column) & "  " & ScheduleData.Assignments(i).Room & " dersi atanmış olmasına rağmen, " & ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Subject & "'e " & ScheduleData.Assignments(i).Room & "  dersinde açık şubelerin  " & ScheduleData.Assignments(i).Room & " dersi toplamı  " & CStr(sum) & "  tir")
                result = False
                Exit For
            End If
            ' Shows the same message as the surplus case, so the text reports both totals without
            ' saying which one is larger.
            If sum < ScheduleData.Assignments(i).Column Then
                MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Subject & "'e " & CStr(ScheduleData.Assignments(i).Column) & "  " & ScheduleData.Assignments(i).Room & " dersi atanmış olmasına rağmen, " & ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Subject & "'e " & ScheduleData.Assignments(i).Room & "  dersinde açık şubelerin  " & ScheduleData.Assignments(i).Room & " dersi toplamı  " & CStr(sum) & "  tir")
                result = False
                Exit For
            End If
        Next i
        Return result
    End Function

    ''' <summary>
    ''' ReplaceAttemptCount is shared with TryPlacePairedLesson and counts nested attempts. The tenth call
    ''' returns False and resets it to 0. Every False exit resets it, but a True exit leaves it as
    ''' it is, so the next call keeps counting from there.
    ''' </summary>
    Public Function TryReplaceLesson(ByVal kogretmeno As Int32, ByVal ksubeno As Int32, ByVal saat2 As Int32) As Boolean
        ReplaceAttemptCount += 1
        If (ReplaceAttemptCount = 10) Then
            TryReplaceLesson = False
            ReplaceAttemptCount = 0
            Exit Function
        End If

        Dim bolum As Boolean = False
        TryReplaceLesson = False
        Dim f_sube_adi As String = ScheduleData.Branches(ksubeno).Title
        Dim f_ogretmen_adi As String = ScheduleData.Teachers(ScheduleData.Assignments(kogretmeno).Hours).Subject
        Dim g As Integer
        ' Finds the first slot g where CheckTeacherConflict returns True for kogretmeno at that
        ' single slot and the branch holds a Keys value of 1. Exit For leaves g at that slot, and
        ' every later step relies on it.
        For g = 0 To ScheduleData.Week.Count - 1
            If CheckTeacherConflict(g, g, kogretmeno, "yerini_al_case1") Then
                If ScheduleData.Branches(ksubeno).Keys(g) = 1 Then
                    bolum = True
                    Exit For
                End If
            End If
        Next g
        ' When no such slot exists, the shared counter is reset and False is returned before
        ' anything is changed.
        If Not bolum Then
            TryReplaceLesson = False
            ReplaceAttemptCount = 0
            Exit Function
        End If

        Dim ksaat As Int16 = g
        ' Weights and Offsets at g are read before ResetSlot and AppState run on g, so they
        ' describe the lesson being displaced. kderslik is then passed on as the lesson to move,
        ' and kdersim as the last AppState argument for its new slot.
        Dim kderslik As Integer = ScheduleData.Branches(ksubeno).Weights(g)
        Dim kdersim As Integer = ScheduleData.Branches(ksubeno).Offsets(g)

        ResetSlot(g, ksubeno, kderslik, "yerini_al_case1", True)
        AppState(g, ksubeno, kogretmeno, 1, True, ScheduleData.Branches(ksubeno).Aliases(g), "yerini_al_case1", saat2)

        ' PendingBranchIndex, Counter12 and _pendingMode are set to the branch, the displaced
        ' lesson and mode 1 before the search for its new slot begins.
        PendingBranchIndex = ksubeno
        Counter12 = kderslik
        _pendingMode = 1
        ' The displaced lesson takes the first slot h that passes both CheckTeacherConflict and
        ' IsSlotAvailable, and GoTo n1 then skips the fallback and returns True.
        For h = 0 To ScheduleData.Week.Count - 1
            If CheckTeacherConflict(h, h, kderslik, "yerini_al_case1") Then
                If IsSlotAvailable(h, h, ksubeno, "yerini_al_case1", kderslik) Then
                    AppState(h, ksubeno, kderslik, 1, True, ScheduleData.Branches(ksubeno).Aliases(h), "yerini_al_case1", kdersim)
                    GoTo n1
                End If
            End If
        Next h
' Reached only when no slot h passed. TryPlaceLesson gets the displaced lesson instead, and its
' failure resets the counter and returns False.
dayatarsa:
        If TryPlaceLesson(kderslik, ksubeno, saat2, "yerini_al_case1") Then
        Else
            TryReplaceLesson = False
            ReplaceAttemptCount = 0
            Exit Function
        End If

n1:
        TryReplaceLesson = True
    End Function
    ''' <summary>
    ''' Moves an existing two-hour block in branch ksubeno out of the way so that kogretmeno takes
    ''' both hours. It then tries to place the displaced lesson with PlaceLesson and, failing that,
    ''' ResolveCaseTwo. It increments the counter shared with TryReplaceLesson, returns False and
    ''' resets it on the tenth attempt, and resets it on every other False exit too.
    ''' </summary>
    Public Function TryPlacePairedLesson(ByVal ksubeno As Int32, ByVal kogretmeno As Int32, ByVal kderslik1 As Integer, ByVal kderslik2 As Integer, ByVal saat2 As Int32) As Boolean
        Dim kdersadi As Int32
        Dim kdersim As Int32
        ReplaceAttemptCount += 1
        If ReplaceAttemptCount = 10 Then
            TryPlacePairedLesson = False
            ReplaceAttemptCount = 0
            Exit Function
        End If
        If ReplaceAttemptCount = 1500 Then
            MsgBox(ReplaceAttemptCount)
        End If

        Dim bolum As Boolean = False
        Dim f_sube_adi As String = ScheduleData.Branches(ksubeno).Title
        Dim f_ogretmen_adi As String = ScheduleData.Teachers(ScheduleData.Assignments(kogretmeno).Hours).Subject
        Dim g2 As Integer
        Dim g As Integer
        ' The block start g must pass the teacher check over g and g + 1 and have Marks,
        ' BlockStarts and a Keys value of 2 in the branch. Neither hour may equal kderslik1, and
        ' the first hour may not equal kderslik2. For example, with kderslik1 5 and kderslik2 8, g
        ' 4 and g 5 are skipped for touching 5, and g 8 is skipped for equalling kderslik2.
        For g = 0 To ScheduleData.Week.Count - 1
            If CheckTeacherConflict(g, g + 1, kogretmeno, "yaerini_al_case2") Then
                If ScheduleData.Branches(ksubeno).Marks(g) = True Then
                    If ScheduleData.Branches(ksubeno).BlockStarts(g) = True Then
                        If ScheduleData.Branches(ksubeno).Keys(g) = 2 Then
                            If g <> kderslik1 Then
                                If g + 1 <> kderslik1 Then
                                    If g <> kderslik2 Then
                                        kdersadi = ScheduleData.Branches(ksubeno).Weights(g)
                                        kdersim = ScheduleData.Branches(ksubeno).Offsets(g)
                                        bolum = True
                                        g2 = g
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next g
        If Not bolum Then
            TryPlacePairedLesson = False
            ReplaceAttemptCount = 0
            Exit Function
        End If

        ' ksaat2 holds the second hour of the block and is passed as text to ResolveCaseTwo,
        ' together with the first hour g2.
        Dim ksaat2 As Int16 = g + 1
        ' Both hours are reset before kogretmeno is written, with True in the fifth AppState
        ' argument for the first hour and False for the second.
        ResetSlot(g, ksubeno, kdersadi, "yerini_al_case2", True)
        ResetSlot(g + 1, ksubeno, kdersadi, "yerini_al_case2", True)
        AppState(g, ksubeno, kogretmeno, 2, True, ScheduleData.Branches(ksubeno).Aliases(g), "yerini_al_case2_a", saat2)
        AppState(g + 1, ksubeno, kogretmeno, 2, False, ScheduleData.Branches(ksubeno).Aliases(g + 1), "yerini_al_case2_b", saat2)

        PendingBranchIndex = ksubeno
        Counter12 = kdersadi
        ' If both PlaceLesson and ResolveCaseTwo fail, the function returns its default False with
        ' the counter reset.
        If PlaceLesson(ksubeno, kdersadi, 0, 0, saat2, "yerini_al_case2") Then

        Else
            If ResolveCaseTwo(ksubeno, kdersadi, g2, CStr(ksaat2)) Then
            Else
                ReplaceAttemptCount = 0
                Exit Function
            End If
        End If
        TryPlacePairedLesson = True
    End Function
    ''' <summary>
    ''' Tries to build a two-hour block for kogretmeno in two passes. The first pass looks for a
    ''' slot g that IsSlotAvailable accepts, followed in the same group by an unlocked one-hour
    ''' lesson at g + 1. The second pass looks for an unlocked one-hour lesson at g - 1 before such
    ''' a slot g. In both, the one-hour lesson must fit some other slot g2, where it is moved, and
    ''' kogretmeno then takes both hours; the first success returns True.
    ''' </summary>
    Public Function TryRearrangeAroundGap(ByVal ksubeno As Int32, ByVal kogretmeno As Int32, ByVal saat1 As Int32) As Boolean
        Dim yerlestirilenler_gunu As Int32
        Dim yerlestirilenler_dersornumu As String
        Dim yerlestirilenler_dersim As Int32
        Dim f_sube_adi As String = ScheduleData.Branches(ksubeno).Title
        Dim g, g2 As Integer

        ' Stays False when neither pass finds a move; each pass returns as soon as one move is
        ' made.
        TryRearrangeAroundGap = False
        For g = 0 To ScheduleData.Week.Count - 1
            If ScheduleData.FindGroupIndex(g) = ScheduleData.FindGroupIndex(g + 1) Then
                If IsSlotAvailable(g, g, ksubeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_aaa", kogretmeno) Then
                    If ScheduleData.Branches(ksubeno).Marks(g + 1) = True Then
                        If ScheduleData.Branches(ksubeno).Keys(g + 1) = 1 Then
                            If ScheduleData.Branches(ksubeno).Locks(g + 1) = False Then
                                If CheckTeacherConflict(g, g + 1, kogretmeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_bbb") Then
                                    yerlestirilenler_dersornumu = ScheduleData.Branches(ksubeno).Aliases(g + 1)
                                    yerlestirilenler_gunu = ScheduleData.Branches(ksubeno).Weights(g + 1)
                                    yerlestirilenler_dersim = ScheduleData.Branches(ksubeno).Steps(g + 1)
                                    ' g2 only has to differ from g, so the displaced lesson may
                                    ' land at any other slot the two checks accept. Its index
                                    ' comes from Weights(g + 1), and its last AppState argument
                                    ' from Steps(g + 1).
                                    For g2 = 0 To ScheduleData.Week.Count - 1
                                        If Not g2 = g Then
                                            If IsSlotAvailable(g2, g2, ksubeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_ccc", yerlestirilenler_gunu) Then
                                                If CheckTeacherConflict(g2, g2, yerlestirilenler_gunu, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_lllllllllll") Then
                                                    TryRearrangeAroundGap = True
                                                    ' The displaced slot is cleared before anything is
                                                    ' written. The lesson then goes to g2, and
                                                    ' kogretmeno to g and g + 1, with True on the first
                                                    ' hour and False on the second. For example, with g
                                                    ' 3 open and a lesson at 4 that fits at 7, the
                                                    ' lesson moves to 7 and kogretmeno fills 3 and 4.
                                                    ResetSlot(g + 1, ksubeno, yerlestirilenler_gunu, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_ddd_vvb", True)
                                                    AppState(g2, ksubeno, yerlestirilenler_gunu, 1, True, ScheduleData.Branches(ksubeno).Locks(g2), "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_aaaa", yerlestirilenler_dersim)
                                                    AppState(g, ksubeno, kogretmeno, 2, True, ScheduleData.Branches(ksubeno).Locks(g), "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_bbbb", saat1)
                                                    AppState(g + 1, ksubeno, kogretmeno, 2, False, ScheduleData.Branches(ksubeno).Locks(g + 1), "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_cccc", saat1)
                                                    Exit Function
                                                End If
                                            End If
                                        End If
                                    Next g2
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next g
        ' Mirrors the first pass with the occupied hour before the open one. g starts at 2 and is
        ' compared with g - 1 for the same group, and the pair written is g - 1 and g.
        For g = 2 To ScheduleData.Week.Count
            If ScheduleData.FindGroupIndex(g) = ScheduleData.FindGroupIndex(g - 1) Then
                If ScheduleData.Branches(ksubeno).Marks(g - 1) = True Then
                    If ScheduleData.Branches(ksubeno).Keys(g - 1) = 1 Then
                        If ScheduleData.Branches(ksubeno).Locks(g - 1) = False Then
                            If IsSlotAvailable(g, g, ksubeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_frt", kogretmeno) Then
                                If CheckTeacherConflict(g - 1, g, kogretmeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_trtt") Then
                                    yerlestirilenler_gunu = ScheduleData.Branches(ksubeno).Weights(g - 1)
                                    yerlestirilenler_dersim = ScheduleData.Branches(ksubeno).Steps(g - 1)
                                    For g2 = 0 To ScheduleData.Week.Count - 1
                                        If Not g2 = g Then
                                            If IsSlotAvailable(g2, g2, ksubeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_ssddf", yerlestirilenler_gunu) Then
                                                If CheckTeacherConflict(g2, g2, yerlestirilenler_gunu, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_rfvb") Then
                                                    TryRearrangeAroundGap = True
                                                    ' The occupied slot g - 1 is cleared first. The
                                                    ' lesson is then written at g2, and kogretmeno at g
                                                    ' - 1 and g, where g2 is only required to differ
                                                    ' from g.
                                                    ResetSlot(g - 1, ksubeno, yerlestirilenler_gunu, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_şşzxc", True)
                                                    AppState(g2, ksubeno, yerlestirilenler_gunu, 1, True, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_erzx", "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_dddd_frt", yerlestirilenler_dersim)
                                                    AppState(g - 1, ksubeno, kogretmeno, 2, True, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_xxll", "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_eeee", saat1)
                                                    AppState(g, ksubeno, kogretmeno, 2, False, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_sskk", "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_ffff", saat1)
                                                    Exit Function
                                                End If
                                            End If
                                        End If
                                    Next g2
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next g
    End Function
End Class
