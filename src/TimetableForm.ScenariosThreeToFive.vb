' Holds rearrangements that free a place in the timetable for a course, plus counting,
' grid-coloring and logging helpers that read the shared ScheduleData. TryPlaceScenarioThree, Four
' and Five scan the hour indexes of ScheduleData.Week for a move of existing lessons. Each runs
' its IsSlotAvailable and CheckTeacherConflict checks before changing anything. Each then clears
' old hours with ResetSlot before writing new ones with AppState, and returns True on the first
' move that passes. The counters read Branches, Teachers, Assignments and Courses, and
' CountSingleSlotsOnDay and AverageSingleSlots also leave their count in the shared Counter12.
' EnterNesting and LogPlacement raise and lower Counter5 as a pair, and the two coloring routines
' rank a branch's hours into Limits and shade its ScheduleGrid column from green toward red as the
' rank rises.
Option Strict Off
Option Explicit On
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves one of the branch's two-hour blocks into a free pair of adjacent hours and puts the
    ''' one-hour course into an hour the block gave up. Returns True after the first move whose
    ''' checks all pass, and False with nothing changed when none does.
    ''' </summary>
    Public Function TryPlaceScenarioThree(ByVal course As Integer, ByVal branch As Integer, ByVal priority As Integer) As Boolean
        Dim teacher As Integer
        Dim teacherPriority As Integer
        Dim found As Boolean
        Dim slot As Integer
        Dim other As Integer
        Dim mode As Integer
        TryPlaceScenarioThree = False
        Dim courseName As String = ScheduleData.Teachers(ScheduleData.Assignments(course).Hours).Subject
        For slot = 0 To ScheduleData.Week.Count - 1
            ' slot and slot + 1 must share a FindGroupIndex, so a pair such as 3 and 4 inside one
            ' group qualifies, while the last hour of one group and the first of the next do not.
            If ScheduleData.FindGroupIndex(slot) = ScheduleData.FindGroupIndex(slot + 1) Then
                ' Both target hours must be free in the branch before any block is looked for; the
                ' inner loop then searches every hour of the week for a block that could move
                ' here.
                If IsSlotAvailable(slot, slot + 1, branch, "case1_senaryo3_aaa", teacher, "Şubenin bu saati uygun değil.") Then
                    For other = 0 To ScheduleData.Week.Count - 1
                        ' found and mode are reset for each candidate hour, so a block seen at an
                        ' earlier other is never carried over to this one.
                        found = False
                        mode = 0
                        ' course must be able to take hour other on its own, because other is
                        ' where course lands if the block moves away.
                        If CheckTeacherConflict(other, other, course, "case1_senaryo3_bbb", "Öğretmenin bu saati uygun değil.") Then
                            ' Keys = 2 marks a two-hour lesson. BlockStarts set means this hour is the
                            ' block's first hour, so the block is other and other + 1 (mode 1).
                            ' Otherwise it is the second hour, so the block is other - 1 and other
                            ' (mode 2).
                            If ScheduleData.Branches(branch).Keys(other) = 2 Then
                                If ScheduleData.Branches(branch).BlockStarts(other) Then
                                    mode = 1
                                    ' Weights gives the assignment index held at that hour, which
                                    ' is then checked and written as the block's owner; Steps
                                    ' gives its priority, which the block keeps on its new hours.
                                    teacher = ScheduleData.Branches(branch).Weights(other)
                                    teacherPriority = ScheduleData.Branches(branch).Steps(other)
                                    found = True
                                End If
                            End If
                        End If
                        ' BlockStarts cannot be both set and clear, so at most one of these two checks
                        ' sets mode and found.
                        If CheckTeacherConflict(other, other, course, "case1_senaryo3_ccc", "Öğretmenin bu saati uygun değil.") Then
                            If ScheduleData.Branches(branch).Keys(other) = 2 Then
                                If Not ScheduleData.Branches(branch).BlockStarts(other) Then
                                    mode = 2
                                    found = True
                                    teacher = ScheduleData.Branches(branch).Weights(other)
                                    teacherPriority = ScheduleData.Branches(branch).Steps(other)
                                End If
                            End If
                        End If
                        If found Then
                            ' The block's own assignment is checked across both target hours. Only
                            ' after this passes is anything changed, so a failure leaves the
                            ' timetable as it was and the loop tries the next other.
                            If CheckTeacherConflict(slot, slot + 1, teacher, "case1_senaryo3_ddd", "Öğretmenin bu saati uygun değil.") Then
                                ' The old block is cleared before any AppState call, because
                                ' writing course at other first would be wiped by the ResetSlot of
                                ' that same hour. Example, mode 1 with other = 7: hours 7 and 8
                                ' are cleared, the block goes to slot and slot + 1, course takes
                                ' 7, and 8 is left empty.
                                If mode = 1 Then
                                    ResetSlot(other, branch, teacher, "case1_senaryo3_ghdcvx", False)
                                    ResetSlot(other + 1, branch, teacher, "case1_senaryo3_tyuplt", True)
                                End If
                                If mode = 2 Then
                                    ' In mode 2, other is the block's second hour, so the block
                                    ' covered other - 1 and other. The ResetSlot flag is False on
                                    ' the first hour and True on the second, as in mode 1.
                                    ResetSlot(other - 1, branch, teacher, "case1_senaryo3_ghdcvw", False)
                                    ResetSlot(other, branch, teacher, "case1_senaryo3_tyuwev", True)
                                End If
                                ' The block is written back with Keys value 2. The True flag goes
                                ' on slot and False on slot + 1, matching the way BlockStarts is
                                ' read above. Each hour is given its own Locks value.
                                AppState(slot, branch, teacher, 2, True, CStr(ScheduleData.Branches(branch).Locks(slot)), "case1_senaryo3_yuh", teacherPriority)
                                AppState(slot + 1, branch, teacher, 2, False, CStr(ScheduleData.Branches(branch).Locks(slot + 1)), "case1_senaryo3_ddh", teacherPriority)
                                ' course is written as a one-hour lesson at the freed hour with
                                ' the caller's priority.
                                AppState(other, branch, course, 1, True, CStr(ScheduleData.Branches(branch).Locks(other)), "case1_senaryo3_bej", priority)
                                TryPlaceScenarioThree = True
                                Exit Function
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Places a one-hour course at a slot free for branch. Another branch may already hold a lesson
    ''' at that slot with the same Assignments e as course. That lesson is swapped with one of a
    ''' different e in the same branch, so slot no longer holds that e there. Returns False with
    ''' nothing changed when no swap passes.
    ''' </summary>
    Public Function TryPlaceScenarioFour(ByVal course As Integer, ByVal branch As Integer, ByVal priority As Integer) As Boolean
        Dim teacherPriority As Integer
        Dim teacher As Integer
        Dim otherSlot As Integer
        Dim slot As Integer
        Dim otherBranch As Integer
        Dim otherTeacher As Integer
        Dim otherPriority As Integer
        TryPlaceScenarioFour = False
        For slot = 0 To ScheduleData.Week.Count - 1
            ' slot must be free in the branch for course. The search then looks through every
            ' branch for a lesson at this same hour whose Hours matches course's.
            If IsSlotAvailable(slot, slot, branch, "case1_senaryo4_cdkj", course, "Şubenin bu saati uygun değil.") Then
                For otherBranch = 0 To ScheduleData.Plan.BranchCount - 1
                    ' Only unlocked one-hour lessons are candidates, so this scenario never moves
                    ' a two-hour block or a locked hour.
                    If ScheduleData.Branches(otherBranch).Keys(slot) = 1 Then
                        If Not ScheduleData.Branches(otherBranch).Locks(slot) Then
                            ' Hours indexes Teachers here and in the other scenario functions, so
                            ' an equal Hours means both lessons resolve to the same Teachers
                            ' entry.
                            If ScheduleData.Assignments(ScheduleData.Branches(otherBranch).Weights(slot)).Hours = ScheduleData.Assignments(course).Hours Then
                                teacher = ScheduleData.Branches(otherBranch).Weights(slot)
                                teacherPriority = ScheduleData.Branches(otherBranch).Steps(slot)
                                For otherSlot = 0 To ScheduleData.Week.Count - 1
                                    If ScheduleData.Branches(otherBranch).Keys(otherSlot) = 1 Then
                                        If Not ScheduleData.Branches(otherBranch).Locks(otherSlot) Then
                                            ' The partner must have a different Hours; otherwise
                                            ' the swap would put the same Hours back at slot.
                                            If ScheduleData.Assignments(ScheduleData.Branches(otherBranch).Weights(otherSlot)).Hours <> ScheduleData.Assignments(course).Hours Then
                                                otherTeacher = ScheduleData.Branches(otherBranch).Weights(otherSlot)
                                                otherPriority = ScheduleData.Branches(otherBranch).Steps(otherSlot)
                                                ' Three checks precede any change: teacher at
                                                ' otherSlot, otherTeacher at slot, and course at
                                                ' slot. If any fails, the search continues with the
                                                ' next otherSlot.
                                                If CheckTeacherConflict(otherSlot, otherSlot, teacher, "case1_senaryo4_rrvv", "Öğretmenin bu saati uygun değil.") Then
                                                    If CheckTeacherConflict(slot, slot, otherTeacher, "case1_senaryo4_errt", "Öğretmenin bu saati uygun değil.") Then
                                                        If CheckTeacherConflict(slot, slot, course, "case1_senaryo4_bgopwc", "Öğretmenin bu saati uygun değil.") Then
                                                            ' Both old hours in otherBranch are cleared before
                                                            ' anything is written, so no AppState lands on a
                                                            ' cell that still holds the lesson being moved out.
                                                            ResetSlot(slot, otherBranch, teacher, "case1_senaryo4_jkqs", True)
                                                            ResetSlot(otherSlot, otherBranch, otherTeacher, "case1_senaryo4_hjzs", True)
                                                            ' Each swapped lesson keeps the Steps priority it
                                                            ' had at its old hour, and course gets the caller's
                                                            ' priority.
                                                            AppState(otherSlot, otherBranch, teacher, 1, True, CStr(ScheduleData.Branches(otherBranch).Locks(otherSlot)), "case1_senaryo4_gopğ", teacherPriority)
                                                            AppState(slot, otherBranch, otherTeacher, 1, True, CStr(ScheduleData.Branches(otherBranch).Locks(slot)), "case1_senaryo4_posr", otherPriority)
                                                            AppState(slot, branch, course, 1, True, CStr(ScheduleData.Branches(otherBranch).Locks(otherSlot)), "case1_senaryo4_hkty", priority)
                                                            TryPlaceScenarioFour = True
                                                            Exit Function
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If
        Next
    End Function

    ''' <summary>
    ''' Puts course into an hour now held by one of the branch's two-hour blocks. The block moves to
    ''' an adjacent pair elsewhere in the branch, and a one-hour lesson with the same Hours as the
    ''' block takes the block's other hour. The first pass looks for that lesson at the new pair's
    ''' first hour, the second pass at its second hour. The first move that passes is applied and
    ''' True returned; otherwise the result is False with nothing changed.
    ''' </summary>
    Public Function TryPlaceScenarioFive(ByVal course As Integer, ByVal branch As Integer, ByVal priority As Integer) As Boolean
        Dim otherPriority As Integer
        Dim courseGroup As Integer
        Dim otherTeacher As Integer
        Dim slot As Integer
        Dim mode As Integer
        Dim other As Integer
        Dim teacher As Integer
        Dim teacherPriority As Integer
        Dim courseName As String = ScheduleData.Teachers(ScheduleData.Assignments(course).Hours).Subject
        TryPlaceScenarioFive = False
        For slot = 0 To ScheduleData.Week.Count - 1
            mode = 0
            ' course must be able to take this hour, and the hour must have Marks set and belong
            ' to a two-hour block of the branch.
            If CheckTeacherConflict(slot, slot, course, "case1_senaryo5_aaa", "Öğretmenin bu saati uygun değil.") Then
                If ScheduleData.Branches(branch).Marks(slot) Then
                    If ScheduleData.Branches(branch).Keys(slot) = 2 Then
                        ' courseGroup is the block's Hours, and the one-hour lesson chosen below
                        ' must share it.
                        courseGroup = ScheduleData.Assignments(ScheduleData.Branches(branch).Weights(slot)).Hours
                        teacher = ScheduleData.Branches(branch).Weights(slot)
                        teacherPriority = ScheduleData.Branches(branch).Steps(slot)
                        ' mode 1 means slot is the block's first hour, so the block is slot and
                        ' slot + 1; mode 2 means slot is its second hour, so the block is slot - 1
                        ' and slot.
                        If ScheduleData.Branches(branch).BlockStarts(slot) Then
                            mode = 1
                        Else
                            mode = 2
                        End If
                        For other = 0 To ScheduleData.Week.Count - 1
                            ' other and other + 1 become the block's new pair, so they must share
                            ' a group. other must hold a one-hour lesson, and other + 1 must be
                            ' free for the block's assignment.
                            If ScheduleData.FindGroupIndex(other) = ScheduleData.FindGroupIndex(other + 1) Then
                                If ScheduleData.Branches(branch).Marks(other) Then
                                    If ScheduleData.Branches(branch).Keys(other) = 1 Then
                                        If IsSlotAvailable(other + 1, other + 1, branch, "case1_senaryo5_fgfh", teacher, "Şubenin bu saati uygun değil.") Then
                                            If ScheduleData.Assignments(ScheduleData.Branches(branch).Weights(other)).Hours = courseGroup Then
                                                otherTeacher = ScheduleData.Branches(branch).Weights(other)
                                                otherPriority = ScheduleData.Branches(branch).Steps(other)
                                                If mode = 1 Then
                                                    ' The block's assignment is checked only at other +
                                                    ' 1; other is the hour the same-Hours single lesson
                                                    ' gives up.
                                                    If CheckTeacherConflict(other + 1, other + 1, teacher, "case1_senaryo5_rtr", "Öğretmenin bu saati uygun değil.") Then
                                                        ' Worked case, mode 1, with the block at 12 and 13,
                                                        ' the single lesson at 30 and 31 free: hours 30, 12
                                                        ' and 13 are cleared, the block goes to 30 and 31,
                                                        ' the single lesson goes to 13, and course goes to
                                                        ' 12.
                                                        ResetSlot(other, branch, otherTeacher, "case1_senaryo5_şsd", True)
                                                        ResetSlot(slot, branch, teacher, "case1_senaryo5_şlk", False)
                                                        ResetSlot(slot + 1, branch, teacher, "case1_senaryo5_slo", True)
                                                        AppState(other, branch, teacher, 2, True, CStr(ScheduleData.Branches(branch).Locks(other)), "case1_senaryo5_cfg", teacherPriority)
                                                        AppState(other + 1, branch, teacher, 2, False, CStr(ScheduleData.Branches(branch).Locks(other + 1)), "case1_senaryo5_zxcw", teacherPriority)
                                                        ' otherTeacher is not checked at the hour it moves
                                                        ' into; that hour was held by the block, whose Hours
                                                        ' equals the single lesson's.
                                                        AppState(slot + 1, branch, otherTeacher, 1, True, CStr(ScheduleData.Branches(branch).Locks(slot + 1)), "case1_senaryo5_jhğ", otherPriority)
                                                        AppState(slot, branch, course, 1, True, CStr(ScheduleData.Branches(branch).Locks(slot)), "case1_senaryo5_hjk", priority)
                                                        TryPlaceScenarioFive = True
                                                        Exit Function
                                                    End If
                                                End If
                                                If mode = 2 Then
                                                    If CheckTeacherConflict(other + 1, other + 1, teacher, "case1_senaryo5_öza", "Öğretmenin bu saati uygun değil.") Then
                                                        ResetSlot(other, branch, otherTeacher, "case1_senaryo5_lllğ", True)
                                                        ' In mode 2 the block's first hour, slot - 1,
                                                        ' receives the single lesson and course takes slot,
                                                        ' the block's second hour.
                                                        ResetSlot(slot - 1, branch, teacher, "case1_senaryo5_dddp", False)
                                                        ResetSlot(slot, branch, teacher, "case1_senaryo5_eeeö", True)
                                                        AppState(other, branch, teacher, 2, True, CStr(ScheduleData.Branches(branch).Locks(other)), "case1_senaryo5_rrrö", teacherPriority)
                                                        AppState(other + 1, branch, teacher, 2, False, CStr(ScheduleData.Branches(branch).Locks(other + 1)), "case1_senaryo5_qqqv", teacherPriority)
                                                        AppState(slot - 1, branch, otherTeacher, 1, True, CStr(ScheduleData.Branches(branch).Locks(other)), "case1_senaryo5_sdsa", otherPriority)
                                                        AppState(slot, branch, course, 1, True, CStr(ScheduleData.Branches(branch).Locks(other + 1)), "case1_senaryo5_sdko", priority)
                                                        TryPlaceScenarioFive = True
                                                        Exit Function
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next
        ' The second pass is the same move with the roles of the new pair's hours exchanged. The
        ' single lesson sits at other + 1 and must be unlocked, and other must be free for the
        ' block.
        For slot = 0 To ScheduleData.Week.Count - 1
            mode = 0
            If CheckTeacherConflict(slot, slot, course, "case1_senaryo5_qwwqq", "Öğretmenin bu saati uygun değil.") Then
                If ScheduleData.Branches(branch).Marks(slot) Then
                    If ScheduleData.Branches(branch).Keys(slot) = 2 Then
                        courseGroup = ScheduleData.Assignments(ScheduleData.Branches(branch).Weights(slot)).Hours
                        teacher = ScheduleData.Branches(branch).Weights(slot)
                        teacherPriority = ScheduleData.Branches(branch).Steps(slot)
                        If ScheduleData.Branches(branch).BlockStarts(slot) Then
                            mode = 1
                        Else
                            mode = 2
                        End If
                        For other = 0 To ScheduleData.Week.Count - 1
                            If ScheduleData.FindGroupIndex(other) = ScheduleData.FindGroupIndex(other + 1) Then
                                If ScheduleData.Branches(branch).Marks(other + 1) Then
                                    If ScheduleData.Branches(branch).Keys(other + 1) = 1 Then
                                        If Not ScheduleData.Branches(branch).Locks(other + 1) Then
                                            ' The block's teacher is checked below at other only;
                                            ' other + 1 is the single lesson's hour, which shares
                                            ' the block's Hours.
                                            If IsSlotAvailable(other, other, branch, "case1_senaryo5_hklk", teacher, "Şubenin bu saati uygun değil.") Then
                                                If ScheduleData.Assignments(ScheduleData.Branches(branch).Weights(other + 1)).Hours = courseGroup Then
                                                    otherTeacher = ScheduleData.Branches(branch).Weights(other + 1)
                                                    otherPriority = ScheduleData.Branches(branch).Steps(other + 1)
                                                    If mode = 1 Then
                                                        If CheckTeacherConflict(other, other, teacher, "case1_senaryo5_rtmn", "Öğretmenin bu saati uygun değil.") Then
                                                            ' Worked case, mode 1, with the block at 12 and 13,
                                                            ' hour 30 free and the single lesson at 31: hours
                                                            ' 31, 12 and 13 are cleared, the block goes to 30
                                                            ' and 31, the single lesson goes to 13, and course
                                                            ' goes to 12.
                                                            ResetSlot(other + 1, branch, otherTeacher, "case1_senaryo5_dfdfw", True)
                                                            ResetSlot(slot, branch, teacher, "case1_senaryo5_khaz", False)
                                                            ResetSlot(slot + 1, branch, teacher, "case1_senaryo5_fgfii", True)
                                                            AppState(other, branch, teacher, 2, True, CStr(ScheduleData.Branches(branch).Locks(other)), "case1_senaryo5_wewewew", teacherPriority)
                                                            AppState(other + 1, branch, teacher, 2, False, CStr(ScheduleData.Branches(branch).Locks(other + 1)), "case1_senaryo5_ghcx", teacherPriority)
                                                            AppState(slot + 1, branch, otherTeacher, 1, True, CStr(ScheduleData.Branches(branch).Locks(slot + 1)), "case1_senaryo5_ddşğ", otherPriority)
                                                            AppState(slot, branch, course, 1, True, CStr(ScheduleData.Branches(branch).Locks(slot)), "case1_senaryo5_qqwvb", priority)
                                                            TryPlaceScenarioFive = True
                                                            Exit Function
                                                        End If
                                                    End If
                                                    If mode = 2 Then
                                                        If CheckTeacherConflict(other, other, teacher, "case1_senaryo5_xmö", "Öğretmenin bu saati uygun değil.") Then
                                                            ' In mode 2 the single lesson moves to slot - 1, the
                                                            ' block's former first hour, and course takes slot.
                                                            ResetSlot(other + 1, branch, otherTeacher, "case1_senaryo5-cvğğ", True)
                                                            ResetSlot(slot - 1, branch, teacher, "case1_senaryo5_kjaz", False)
                                                            ResetSlot(slot, branch, teacher, "case1_senaryo5_,,,,", True)
                                                            AppState(other, branch, teacher, 2, True, CStr(ScheduleData.Branches(branch).Locks(other)), "case1_senaryo5_ookz", teacherPriority)
                                                            AppState(other + 1, branch, teacher, 2, False, CStr(ScheduleData.Branches(branch).Locks(other + 1)), "case1_senaryo5_hgds", teacherPriority)
                                                            AppState(slot - 1, branch, otherTeacher, 1, True, CStr(ScheduleData.Branches(branch).Locks(other)), "case1_senaryo5_ğzes", otherPriority)
                                                            AppState(slot, branch, course, 1, True, CStr(ScheduleData.Branches(branch).Locks(other + 1)), "case1_senaryo5_erer", priority)
                                                            TryPlaceScenarioFive = True
                                                            Exit Function
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Counts the two-hour entries (Flags = 2) of the branch across all Plan.CourseCount day groups.
    ''' </summary>
    Public Function CountDoubleHours(ByVal branch As Integer) As Integer
        Dim day As Integer
        Dim count As Integer = 0
        Dim j As Integer
        For day = 0 To ScheduleData.Plan.CourseCount - 1
            ' The Courses row is the branch's e offset by Plan.Version. With e = 12 and r = 10, row 2
            ' is read.
            For j = 0 To ScheduleData.Courses(day).Ends(ScheduleData.Branches(branch).Kind - ScheduleData.Plan.Version) - 1
                ' Each entry with Flags = 2 adds exactly one to the count, however many hours it
                ' spans.
                If ScheduleData.Courses(day).Days(ScheduleData.Branches(branch).Kind - ScheduleData.Plan.Version).Flags(j) = 2 Then
                    count = count + 1
                End If
            Next
        Next
        CountDoubleHours = count
    End Function

    ''' <summary>
    ''' Counts pairs of consecutive Active hours of the branch that share a FindGroupIndex, scanning
    ''' hours 0 to 49; no two counted pairs share an hour.
    ''' </summary>
    Public Function CountAdjacentSlots(ByVal branch As Integer) As Integer
        Dim i As Integer
        Dim count As Integer = 0
        For i = 0 To 49
            If ScheduleData.FindGroupIndex(i) = ScheduleData.FindGroupIndex(i + 1) Then
                If ScheduleData.Branches(branch).Active(i) Then
                    If ScheduleData.Branches(branch).Active(i + 1) Then
                        count = count + 1
                        ' Raising i here, with Next adding one more, skips the second hour of a
                        ' counted pair. Active hours 2, 3 and 4 in one group give one pair, (2,
                        ' 3), while 2 to 5 give two.
                        i = i + 1
                    End If
                End If
            End If
        Next
        CountAdjacentSlots = count
    End Function

    ''' <summary>
    ''' Same pair count as CountAdjacentSlots, read from a teacher's open hours (Flags).
    ''' </summary>
    Public Function CountAdjacentTeacherSlots(ByVal grid As Integer) As Integer
        Dim i As Integer
        Dim count As Integer = 0
        For i = 0 To 49
            If ScheduleData.FindGroupIndex(i) = ScheduleData.FindGroupIndex(i + 1) Then
                If ScheduleData.Teachers(grid).Flags(i) Then
                    If ScheduleData.Teachers(grid).Flags(i + 1) Then
                        count = count + 1
                        ' As in CountAdjacentSlots, the extra step keeps counted pairs apart, so
                        ' three open hours in a row count once.
                        i = i + 1
                    End If
                End If
            End If
        Next
        CountAdjacentTeacherSlots = count
    End Function

    ''' <summary>
    ''' Selects all of ClassNameBox's text when the box gains focus, so typing replaces it.
    ''' </summary>
    Private Sub SelectClassNameText(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClassNameBox.Enter
        With ClassNameBox
            .SelectionStart = 0
            .SelectionLength = Len(ClassNameBox.Text)
        End With
    End Sub
    ''' <summary>
    ''' On entering BranchNameBox, replaces its text with BranchCodeBox's text, cut to three
    ''' characters only when both boxes already hold at least three. Example: code ABCDE with a
    ''' four-character name gives ABC, but with a two-character name gives ABCDE.
    ''' </summary>
    Private Sub UpdateShortCode(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BranchNameBox.Enter
        With BranchNameBox
            .SelectionStart = 0
            .SelectionLength = Len(BranchNameBox.Text)
            ' The length test on BranchCodeBox keeps Substring(0, 3) from running on text shorter
            ' than three characters, where it would throw.
            If Len(BranchNameBox.Text) < 3 OrElse Len(BranchCodeBox.Text) < 3 Then
                BranchNameBox.Text = BranchCodeBox.Text
            Else
                BranchNameBox.Text = BranchCodeBox.Text.Substring(0, 3)
            End If

        End With
    End Sub
    ''' <summary>
    ''' Sets each weight field and Counter33 to start in one call, then writes value into the
    ''' caller's variable through the ByRef target.
    ''' </summary>
    Public Sub ResetCursor(ByVal start As Integer, ByVal value As Integer, ByRef target As Integer)
        TeacherLoadWeight = start
        TeacherOpenHoursWeight = start
        DoubleBlockWeight = start
        ' Counter31 starts at Plan.BranchCount, the Branches count the branch loops use, not at start.
        Counter31 = ScheduleData.Plan.BranchCount
        CourseHoursWeight = start
        TeacherDoubleBlocksWeight = start
        Counter33 = start
        TeacherSlackWeight = start
        BranchDoubleHoursWeight = start
        target = value
    End Sub
    Public Function FindUnassignedIndex(ByVal lastRow As Integer) As Integer
        Dim match As Integer
        Dim current As Integer
        For X As Integer = 0 To lastRow + 1
            If ScheduleData.ClassRows(X).Label = "Atama Yok" Then
                match = current
            End If
        Next
        FindUnassignedIndex = Nothing
    End Function
    ''' <summary>
    ''' Returns 0 when hour hrs of branch ö holds a course whose Teachers Subject matches assignment
    ''' sb's, with Keys equal to v and BlockStarts set; every other case returns -1.
    ''' </summary>
    Public Function CheckSameCourseAt(ByVal sb As Integer, ByVal ö As Integer, ByVal hrs As Integer, ByVal v As Integer) As Integer
        ' q = -1 marks an empty hour. It is checked first so Assignments is never indexed with -1.
        If ScheduleData.Branches(ö).Weights(hrs) = -1 Then
            CheckSameCourseAt = -1
            Exit Function
        End If
        ' Courses are matched by their Teachers name, so different e entries with the same name
        ' count as the same course.
        If ScheduleData.Teachers(ScheduleData.Assignments(sb).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(ö).Weights(hrs)).Hours).Subject Then
            ' With v = 2, only a block's first hour can match, since BlockStarts must also be set;
            ' the block's second hour returns -1.
            If ScheduleData.Branches(ö).Keys(hrs) = v Then
                If ScheduleData.Branches(ö).BlockStarts(hrs) = True Then
                    CheckSameCourseAt = 0 'Fazla ders konabilir.
                    Exit Function
                End If
            End If
        End If
        CheckSameCourseAt = -1
    End Function
    ''' <summary>
    ''' Scans every branch over hours 0 to 49 for two consecutive Keys = 2 hours where neither is a
    ''' BlockStarts hour. On the first such pair it calls RenderGrid, shows the branch Title with
    ''' the hour index, and stops.
    ''' </summary>
    Public Function FindDoubleBlockConflict() As Integer
        For p As Integer = 0 To ScheduleData.Plan.BranchCount - 1
            For s As Integer = 0 To 49
                If ScheduleData.Branches(p).Keys(s) = 2 Then
                    If ScheduleData.Branches(p).Keys(s + 1) = 2 Then
                        ' Example: a block starting at 4 covers 4 and 5, and a block starting at 6
                        ' makes hour 6 a start, so nothing is reported. If hour 6 were not a
                        ' start, the message would read the Title followed by 5.
                        If ScheduleData.Branches(p).BlockStarts(s) = False Then
                            If ScheduleData.Branches(p).BlockStarts(s + 1) = False Then
                                Dim kk As Integer = 2
                                Dim deg7 As String = "bvzbxvbxbm"
                                ScheduleData.RenderGrid(kk, deg7)
                                MsgBox(ScheduleData.Branches(p).Title + "    " + CStr(s))
                                Exit Function
                            End If
                        End If
                    End If
                End If
            Next
        Next
        FindDoubleBlockConflict = Nothing
    End Function
    Public Sub CheckNextSlotFree(icerik1 As Integer, içerik2 As Integer, m As String)
        Dim deg7 As String = "ghgdfghd"
        Dim kk As Integer = 2
        ' 49 is the last hour these loops use, so there is no next hour to test and the call
        ' returns at once.
        If içerik2 = 49 Then
            Exit Sub
        End If
        ' RenderGrid is reached only when the next hour is a second block hour, that is Keys = 2
        ' without BlockStarts; a start hour or any other Keys value returns quietly.
        If ScheduleData.Branches(icerik1).Keys(içerik2 + 1) = 2 Then
            If ScheduleData.Branches(icerik1).BlockStarts(içerik2 + 1) = True Then
                Exit Sub
            End If
            ScheduleData.RenderGrid(kk, deg7)
        End If

    End Sub
    Public Sub ShowFixedWarning()
        Dim deg7 As String = "fdsgsjh"
        Dim kk As Integer = 2
        ScheduleData.RenderGrid(kk, deg7)
    End Sub

    ''' <summary>
    ''' Each call undoes one EnterNesting. The text is written only when IsTraceLogEnabled is set.
    ''' </summary>
    Public Sub LogPlacement(branchName As String, courseName As String, teacherName As String, slot As Integer, order As Integer, caseNumber As Integer)
        ' The decrement happens even with logging off, so Counter5 stays balanced against
        ' EnterNesting.
        Counter5 = Counter5 - 1
        If IsTraceLogEnabled = True Then
            ' Str puts a leading space before non-negative numbers, so ChainLogId and ChainLength
            ' each appear after two spaces, while order and caseNumber are joined by & with no
            ' padding.
            LogLine = "Atom= Yerleşti... " & Str(ChainLogId) & " " & Str(ChainLength) & " " & courseName & " " & branchName & "_şubesi " & order & "_sırası " & " Case=" & caseNumber
            ' WriteLine writes to file number 1, which must already be open, and puts quotation
            ' marks around the string it writes.
            WriteLine(1, TAB(), LogLine)
        End If
    End Sub
    ''' <summary>
    ''' Raises Counter5 by one; each call is matched by one LogPlacement, which lowers it again.
    ''' </summary>
    Public Sub EnterNesting()
        Counter5 = Counter5 + 1
    End Sub
    ''' <summary>
    ''' Counts Flags = 2 entries the same way CountDoubleHours does, but returns the count as a
    ''' Byte.
    ''' </summary>
    Public Function CountDoubleHoursByte(sb As Integer) As Byte
        Dim i As Integer
        Dim j As Integer
        Dim Ul_degs10 As Byte
        For i = 0 To ScheduleData.Plan.CourseCount - 1
            For j = 0 To ScheduleData.Courses(i).Ends(ScheduleData.Branches(sb).Kind - ScheduleData.Plan.Version) - 1
                If ScheduleData.Courses(i).Days(ScheduleData.Branches(sb).Kind - ScheduleData.Plan.Version).Flags(j) = 2 Then
                    ' A Byte holds 0 to 255, so with VB's default overflow checking the 256th
                    ' count throws OverflowException.
                    Ul_degs10 = Ul_degs10 + 1
                End If
            Next
        Next
        CountDoubleHoursByte = Ul_degs10
    End Function
    ''' <summary>
    ''' Calls RenderGrid, then holds the caller in a loop until some event handler sets Flag20 to
    ''' True.
    ''' </summary>
    Public Sub WaitUntilReady()
        Flag20 = False
        If Flag20 = False Then
            Dim Ul_kk As Integer = 2
            Dim Ul_degs7 As String = "oıwewvvbn"
            ScheduleData.RenderGrid(Ul_kk, Ul_degs7)
            While (True)
                ' DoEvents lets the form handle pending messages on each pass; that is how a
                ' handler gets to set Flag20 while this loop runs.
                System.Windows.Forms.Application.DoEvents()
                If Flag20 = True Then
                    Exit While
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' Counts the m-marked hours over every Assignments entry whose e equals s_turu.
    ''' </summary>
    Public Function CountMarkedSlots(s_turu As Int16) As Int32
        Dim i As Int32
        Dim j As Int32
        Dim toplamAralk As Int32 = 0
        Dim Ul_degs10 As String
        For i = 0 To ScheduleData.Plan.AssignmentCount - 1
            ' Example: two entries with that Hours, one with 4 Locks hours set and one with 6,
            ' give 10.
            If ScheduleData.Assignments(i).Hours = s_turu Then
                For j = 0 To 49
                    If ScheduleData.Assignments(i).Locks(j) = True Then
                        toplamAralk = toplamAralk + 1
                    End If
                Next

            End If
        Next
        Ul_degs10 = ScheduleData.Teachers(s_turu).Subject
        CountMarkedSlots = toplamAralk
    End Function
    ''' <summary>
    ''' Only the first Teachers entry with b equal to s_turu is counted. If none matches, the
    ''' function returns 0.
    ''' </summary>
    Public Function CountFreeSlotsForBranch(s_turu As Int16) As Int32
        Dim i As Int32
        Dim j As Int32
        Dim toplamAralk As Int32 = 0
        Dim Ul_degs10 As String
        For i = 0 To ScheduleData.Plan.TeacherCount - 1
            If ScheduleData.Teachers(i).Index = s_turu Then
                For j = 0 To 49
                    ' Counts the hours 0 to 49 whose Flags are False, so for the same teacher this
                    ' count and CountOpenHoursOfTeacher's add up to 50.
                    If ScheduleData.Teachers(i).Flags(j) = False Then
                        toplamAralk = toplamAralk + 1
                    End If
                Next
                Ul_degs10 = ScheduleData.Teachers(s_turu).Subject
                CountFreeSlotsForBranch = toplamAralk
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Counts the open hours (Flags) of the teacher whose Index is s_turu. Only the first
    ''' Teachers entry with b equal to s_turu is counted. If none matches, the function returns 0.
    ''' </summary>
    Public Function CountOpenHoursOfTeacher(ByVal s_turu As Int16) As Int32
        Dim i As Int32
        Dim j As Int32
        Dim toplamAralk As Int32 = 0
        Dim Ul_degs10 As String
        For i = 0 To ScheduleData.Plan.TeacherCount - 1
            If ScheduleData.Teachers(i).Index = s_turu Then
                For j = 0 To 49
                    If ScheduleData.Teachers(i).Flags(j) = True Then
                        toplamAralk = toplamAralk + 1
                    End If
                Next
                Ul_degs10 = ScheduleData.Teachers(s_turu).Subject
                CountOpenHoursOfTeacher = toplamAralk
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Counts one-hour lessons (Keys = 1) of the branch in the seven hours from the group index of
    ''' s_gn times 10. If FindGroupIndex returns 2, hours 20 to 26 are read. The count is also left
    ''' in the shared Counter12.
    ''' </summary>
    Public Function CountSingleSlotsOnDay(sbgr As Int32, s_gn As Int32) As Int32
        Counter12 = 0

        Dim j As Integer
        Dim k As Integer
        j = ScheduleData.FindGroupIndex(s_gn) * 10
        For k = j To j + 6

            If ScheduleData.Branches(sbgr).Keys(k) = 1 Then
                Counter12 = Counter12 + 1
            End If

        Next k
        CountSingleSlotsOnDay = Counter12
    End Function
    ''' <summary>
    ''' Counts Flags = 1 entries over every Courses row for the branch's Kind - Version row, then
    ''' divides the count by 5.
    ''' </summary>
    Public Function AverageSingleSlots(sbgr As Int32) As Int32
        Dim i As Int32
        Dim j As Int32
        Counter12 = 0
        For i = 0 To ScheduleData.Plan.CourseCount - 1
            For j = 0 To ScheduleData.Courses(i).Ends(ScheduleData.Branches(sbgr).Kind - ScheduleData.Plan.Version) - 1
                If ScheduleData.Courses(i).Days(ScheduleData.Branches(sbgr).Kind - ScheduleData.Plan.Version).Flags(j) = 1 Then
                    Counter12 = Counter12 + 1
                End If
            Next
        Next
        ' The / gives a Double, and assigning it to the Int32 result rounds to the nearest whole
        ' number: 12 entries give 2 (from 2.4) and 13 give 3 (from 2.6). Counter12 keeps the count
        ' before division.
        AverageSingleSlots = Counter12 / 5
    End Function
    ''' <summary>
    ''' Ranks the branch's hours by descending Steps into Limits, with rank 0 the highest, and
    ''' colors the branch's ScheduleGrid column by rank.
    ''' </summary>
    Public Sub ColorScheduleRow(sbgr As Int32)
        Dim Ul_i As Int32
        Dim Ul_j As Int32
        Dim Ul_IscByt As Int32 = 0
        Dim Ul_m As Int32
        For Ul_j = 0 To 49
            ScheduleData.Branches(sbgr).Enabled(Ul_j) = False
            ' A Limits value of -1 marks an unranked hour, and the coloring loop at the end leaves
            ' those cells unchanged.
            ScheduleData.Branches(sbgr).Limits(Ul_j) = -1
        Next
        For Ul_i = 0 To 49
            Ul_IscByt = -1
            Ul_m = 0
            For Ul_j = 0 To 49
                If ScheduleData.Branches(sbgr).Enabled(Ul_j) = False Then
                    ' Strict > with Ul_m starting at 0 means hours with Steps of 0 or less are
                    ' never ranked, and among equal Steps the lowest hour wins. Ul_i still
                    ' advances in a round that finds nothing.
                    If ScheduleData.Branches(sbgr).Steps(Ul_j) > Ul_m Then
                        Ul_IscByt = Ul_j
                        Ul_m = ScheduleData.Branches(sbgr).Steps(Ul_j)
                    End If
                End If
            Next
            If Ul_IscByt <> -1 Then
                ScheduleData.Branches(sbgr).Limits(Ul_IscByt) = Ul_i
                ScheduleData.Branches(sbgr).Enabled(Ul_IscByt) = True
                ' A block's start hour pulls its second hour into the same rank, so one block uses
                ' one rank value. When both hours carry equal Steps, the start hour, having the
                ' lower index, is picked first.
                If ScheduleData.Branches(sbgr).Keys(Ul_IscByt) = 2 Then
                    If ScheduleData.Branches(sbgr).BlockStarts(Ul_IscByt) = True Then
                        ScheduleData.Branches(sbgr).Limits(Ul_IscByt + 1) = Ul_i
                        ScheduleData.Branches(sbgr).Enabled(Ul_IscByt + 1) = True
                    End If
                End If
            End If
        Next
        ScheduleGrid.Col = sbgr + 2
        ScheduleGrid.ColSel = 1
        For Ul_j = 0 To 49
            ScheduleGrid.Row = Ul_j + 1
            ScheduleGrid.RowSel = 1
            If ScheduleData.Branches(sbgr).Limits(Ul_j) <> -1 Then
                ' The color is RGB(rank × 6, 255 − rank × 6, 0): rank 0 gives pure green (0, 255,
                ' 0), rank 10 gives (60, 195, 0), and higher ranks move toward red.
                ScheduleGrid.CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(ScheduleData.Branches(sbgr).Limits(Ul_j) * 6, 255 - ScheduleData.Branches(sbgr).Limits(Ul_j) * 6, 0))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Ranks the branch's hours from UlayakKisiti's Entries and shades the branch's grid column
    ''' with each rank scaled by ts. In each round, every fixed entry that shares the highest
    ''' remaining Index gets the same rank.
    ''' </summary>
    Public Sub ColorRankedRows(Ul_sbgr As Int32, ByRef UlayakKisiti As ScheduleData.RecordBatch, ts As Int16)

        ' Redraw stays off while the cells change and is turned back on at the end, so the grid
        ' repaints once.
        TimetableForm.Instance.ScheduleGrid.Redraw = False

        Dim Ul_i As Int32
        Dim Ul_m As Int32
        Dim Ul_j As Int32
        Dim ul_degs25 As ScheduleData.RecordBatch
        Dim Ul_IscByt_2 As Int32

        ul_degs25.Initialize()
        For Ul_j = 0 To 49
            ScheduleData.Branches(Ul_sbgr).Enabled(Ul_j) = False
            ' -31941 marks an unranked hour, and the coloring loop skips any cell that still holds
            ' it.
            ScheduleData.Branches(Ul_sbgr).Limits(Ul_j) = -31941
        Next
        For Ul_i = 0 To 49
            For Ul_j = 0 To 49
                ' The scratch flags in ul_degs25 are cleared at the start of each round, so they
                ' hold only the entries picked in the current round.
                ul_degs25.Entries(Ul_j).IsBusy = False
            Next
            If UlayakKisiti.Entries(Ul_i).IsFixed = True Then
                Ul_IscByt_2 = -30000
                Ul_m = -1
                ' Picks the not-yet-busy entry with the largest Index; -30000 is the starting
                ' bound, so an Index at or below it is never picked.
                For Ul_j = 0 To 49
                    If UlayakKisiti.Entries(Ul_j).IsBusy = False Then
                        If UlayakKisiti.Entries(Ul_j).Index > Ul_IscByt_2 Then
                            Ul_m = Ul_j
                            Ul_IscByt_2 = UlayakKisiti.Entries(Ul_j).Index
                        End If
                    End If
                Next
            End If
            For Ul_j = 0 To 49
                ' Every fixed entry whose Index equals the winning value is marked, so entries
                ' with duplicate Index values share one rank.
                If UlayakKisiti.Entries(Ul_j).Index = Ul_IscByt_2 And UlayakKisiti.Entries(Ul_j).IsFixed = True Then
                    ul_degs25.Entries(Ul_j).IsBusy = True
                End If
            Next
            If Ul_m <> -1 Then
                For Ul_j = 0 To 49
                    If ul_degs25.Entries(Ul_j).IsBusy = True Then
                        ' The IsBusy marks go into UlayakKisiti, which is passed ByRef, so these
                        ' entries are skipped in later rounds and the caller sees them as busy.
                        UlayakKisiti.Entries(Ul_j).IsBusy = True
                        ScheduleData.Branches(Ul_sbgr).Limits(Ul_j) = Ul_i
                        ScheduleData.Branches(Ul_sbgr).Enabled(Ul_j) = True
                    End If
                Next
            End If

        Next
        ScheduleGrid.Refresh()
        ScheduleGrid.Col = Ul_sbgr + 2
        ScheduleGrid.ColSel = 1
        For Ul_j = 0 To 49
            ScheduleGrid.Row = Ul_j + 1
            ScheduleGrid.RowSel = 1
            If ScheduleData.Branches(Ul_sbgr).Limits(Ul_j) <> -31941 Then
                ' Works as in ColorScheduleRow, but scaled by ts: with ts = 6 the colors match
                ' that routine, and rank 3 gives (18, 237, 0).
                ScheduleGrid.CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(ScheduleData.Branches(Ul_sbgr).Limits(Ul_j) * ts, 255 - ScheduleData.Branches(Ul_sbgr).Limits(Ul_j) * ts, 0))
            End If
        Next
        TimetableForm.Instance.ScheduleGrid.Redraw = True

    End Sub
End Class
