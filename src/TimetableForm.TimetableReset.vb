Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds candidate hour counts. The class and course selection handlers rebuild it from zero
    ''' upwards, stop at the capacity limit, and select the first entry whenever at least one was
    ''' added.
    ''' </summary>
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents CourseComboBox As System.Windows.Forms.ComboBox
    Public WithEvents ClassComboBox As System.Windows.Forms.ComboBox
    Public WithEvents TeacherComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Colored by OnTeacherSelected: light blue by default, and red when the teacher has fewer
    ''' placed lessons than CountLessons reports.
    ''' </summary>
    Public WithEvents CountStatusLabel As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents BranchComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Its checked state is copied into ScheduleData.IsCheckingConflicts, which AppState reads
    ''' before it runs the conflict, lesson-count and restriction checks.
    ''' </summary>
    Public WithEvents CheckConflictsCheckBox As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Lazily builds the shared form. A new one is created both when none exists and when the
    ''' previous one was disposed, so callers get a usable form after it was closed.
    ''' IsCreatingInstance is true only while the constructor runs. Assigning Nothing makes the next
    ''' Get construct a fresh form.
    ''' </summary>
    Public Shared Property Instance() As TimetableForm
        Get
            If SharedInstance Is Nothing OrElse SharedInstance.IsDisposed Then
                IsCreatingInstance = True
                SharedInstance = New TimetableForm()
                IsCreatingInstance = False
            End If
            Return SharedInstance
        End Get
        Set(ByVal value As TimetableForm)
            SharedInstance = value
        End Set
    End Property

    ''' <summary>
    ''' Renumbers the Bytes values of the marked neighbours of slotIndex within its group, then
    ''' returns the next free number for slotIndex itself. The group base is
    ''' FindGroupIndex(slotIndex) * 8, and offsets 0 to 9 from that base are scanned. Each of the 8
    ''' passes takes the lowest unused Bytes value below 9 and rewrites it to the pass number.
    ''' Example: neighbours at offsets 2 and 5 hold 1 and 3. Pass 1 rewrites offset 2 to 1, pass 2
    ''' rewrites offset 5 to 2, and the result is 3.
    ''' </summary>
    Public Function ComputeMinimalColor(ByVal dayIndex As Short, ByVal slotIndex As Short) As Short
        Dim slot As Short
        Dim pass As Short
        Dim lowest As Short
        Dim best As Short
        Dim highest As Short
        ' One flag per scanned offset (0 to 9), so each neighbour is renumbered at most once
        ' across all passes.
        Dim used(9) As Boolean
        ' Starts at 1, so the result is never below 2, even when no neighbour is marked.
        highest = 1
        For k As Short = 0 To 9
            used(k) = False
        Next k
        For pass = 1 To 8
            lowest = 9
            For slot = 0 To 9
                ' Skips the slot being assigned, so its own old Bytes value never takes part in
                ' the ordering.
                If ScheduleData.FindGroupIndex(slotIndex) * 8 + slot <> slotIndex Then
                    If used(slot) = False Then
                        If ScheduleData.Branches(dayIndex).Marks(ScheduleData.FindGroupIndex(slotIndex) * 8 + slot) = True Then
                            ' Only values below the current lowest (initially 9) qualify, so
                            ' neighbours holding 9 or more are never renumbered.
                            If ScheduleData.Branches(dayIndex).Bytes(ScheduleData.FindGroupIndex(slotIndex) * 8 + slot) < lowest Then
                                lowest = ScheduleData.Branches(dayIndex).Bytes(ScheduleData.FindGroupIndex(slotIndex) * 8 + slot)
                                best = slot
                                ' The flag is set whenever an offset becomes the running lowest,
                                ' not only for the final winner. Example: values 3 at offset 2 and
                                ' 1 at offset 5 are met in that order. Both get flagged in pass 1,
                                ' only offset 5 is rewritten, and offset 2 keeps its 3.
                                used(slot) = True
                            End If
                        End If
                    End If
                End If
            Next
            ' lowest is still 9 when no unflagged marked neighbour remained in this pass, so
            ' nothing is written and highest does not grow.
            If lowest <> 9 Then
                ScheduleData.Branches(dayIndex).Bytes(ScheduleData.FindGroupIndex(slotIndex) * 8 + best) = pass
                ' Tracks the largest number handed out, which sets the return value.
                If pass > highest Then highest = pass
            End If
        Next pass
        Return highest + 1
    End Function

    ''' <summary>
    ''' For each visible assignment, counts the slots whose Locks flag is set and compares that
    ''' count with the assignment's Column value. For each assignment that falls short, it shows a
    ''' blocking message box with the caller's prefix and the Subject of
    ''' Teachers(Assignments(index).Hours). Several short assignments produce several boxes in a
    ''' row.
    ''' </summary>
    Public Sub ShowUnderfilledWarnings(ByVal prefix As String)
        Dim slot As Short
        Dim index As Short
        Dim filled As Short
        For index = 0 To ScheduleData.Plan.AssignmentCount - 1
            If ScheduleData.Assignments(index).Visible = True Then
                filled = 0
                For slot = 0 To ScheduleData.Week.Count - 1
                    If ScheduleData.Assignments(index).Locks(slot) = True Then
                        filled = filled + 1
                    End If
                Next slot
                If filled < ScheduleData.Assignments(index).Column Then
                    MsgBox(prefix & "   " & ScheduleData.Teachers(ScheduleData.Assignments(index).Hours).Subject & " altprogramında bir sorun var gibi görünüyor.")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Records one placement in three parallel tables at the same slot: the Branches row at
    ''' dayIndex, Assignments(styleIndex), and the teacher row
    ''' Teachers(Assignments(styleIndex).Hours). groupNo goes into both Offsets and Steps. Nothing
    ''' checks whether the slot was already taken, so a repeated call for the same slot overwrites
    ''' the branch data and increments Span again.
    ''' </summary>
    Public Sub AppState(ByVal slot As Integer, ByVal dayIndex As Integer, ByVal styleIndex As Integer, ByVal length As Integer, ByVal isFixed As Boolean, ByVal caption As String, ByVal assignment As String, ByVal groupNo As Integer)
        ScheduleData.Branches(dayIndex).Marks(slot) = True
        ScheduleData.Branches(dayIndex).Offsets(slot) = groupNo
        ScheduleData.Branches(dayIndex).BlockStarts(slot) = isFixed
        ScheduleData.Branches(dayIndex).Keys(slot) = length
        ScheduleData.Branches(dayIndex).Hours(slot) = ScheduleData.Assignments(styleIndex).Hours
        ScheduleData.Branches(dayIndex).Counts(slot) = ScheduleData.Assignments(styleIndex).Row
        ScheduleData.Branches(dayIndex).Weights(slot) = styleIndex
        ScheduleData.Branches(dayIndex).Names(slot) = ScheduleData.Assignments(styleIndex).Room
        ScheduleData.Branches(dayIndex).Labels(slot) = ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Subject
        ScheduleData.Branches(dayIndex).Texts(slot) = ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Teacher
        ' Stored with a leading comma, the same form InitializeCells uses for its default Aliases
        ' text.
        ScheduleData.Branches(dayIndex).Aliases(slot) = "," & assignment
        ' ComputeMinimalColor also rewrites the Bytes of the other marked slots in the same group,
        ' so one placement can change the stored numbers of several neighbours.
        ScheduleData.Branches(dayIndex).Bytes(slot) = ComputeMinimalColor(dayIndex, slot)
        ScheduleData.Branches(dayIndex).Steps(slot) = groupNo
        ScheduleData.Branches(dayIndex).Codes(slot) = ScheduleData.Courses(ScheduleData.Assignments(styleIndex).Row).Teacher
        ScheduleData.Assignments(styleIndex).Locks(slot) = True
        ' Must run before the teacher lines below: they look up Branches(Sizes(slot)), which reads
        ' the branch Index stored here rather than dayIndex.
        ScheduleData.Assignments(styleIndex).Sizes(slot) = ScheduleData.Branches(dayIndex).Index
        ' Span counts placements made through this method. ResetTimetable sets it back to Kind or
        ' to zero.
        ScheduleData.Assignments(styleIndex).Span = ScheduleData.Assignments(styleIndex).Span + 1
        ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Marks(slot) = True
        ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Counts(slot) = dayIndex
        ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Names(slot) = ScheduleData.Branches(ScheduleData.Assignments(styleIndex).Sizes(slot)).Title
        ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Labels(slot) = ScheduleData.Courses(ScheduleData.Assignments(styleIndex).Row).Subject
        ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Texts(slot) = ScheduleData.Courses(ScheduleData.Assignments(styleIndex).Row).Teacher
        ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Names(slot) = ScheduleData.Branches(ScheduleData.Assignments(styleIndex).Sizes(slot)).Title
        ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Codes(slot) = ScheduleData.Branches(ScheduleData.Assignments(styleIndex).Sizes(slot)).Subject
        ' Redraws the grid only when OverrideCheckBox is checked. The string argument is a caller
        ' tag passed through to RenderGrid.
        If OverrideCheckBox.CheckState = CheckState.Checked Then ScheduleData.RenderGrid(2, "şubeye_ve_öğretmene_atama_yap")
        ' The checks run only while the conflict checkbox is on (see OnCheckConflictsChanged).
        ' When restrictions are pending, the grid can be redrawn a second time.
        If ScheduleData.IsCheckingConflicts = True Then
            DetectAndReportConflicts(assignment, ScheduleData.Teachers(ScheduleData.Assignments(styleIndex).Hours).Subject, ScheduleData.Assignments(styleIndex).Room)
            ' Receives the assignment's Column target, the same per-assignment count that
            ' ShowUnderfilledWarnings compares against.
            ValidateLessonCounts(assignment, dayIndex, ScheduleData.Assignments(styleIndex).Column, styleIndex, slot)
            If HasPendingRestrictions(assignment) = True Then
                If OverrideCheckBox.CheckState = CheckState.Checked Then ScheduleData.RenderGrid(2, "şubeye_ve_öğretmene_atama_yap")
            End If
        End If
    End Sub

    Private Sub OnCheckConflictsChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckConflictsCheckBox.CheckStateChanged
        ScheduleData.IsCheckingConflicts = CheckConflictsCheckBox.Checked
    End Sub

    ''' <summary>
    ''' Clears the timetable in four stores, then repaints the grid. With resetFixed False, locked
    ''' branch slots, Marks-flagged assignment slots and Selected teacher slots survive. With
    ''' resetFixed True, everything is cleared and LessonAssignForm is asked to reset its records as
    ''' well. caller is not used here.
    ''' </summary>
    Public Sub ResetTimetable(ByVal resetFixed As Boolean, ByVal caller As String)
        Dim mode As Integer
        Dim slot As Integer
        ' Rebuilds the grid's row headers only when OverrideCheckBox is checked. Otherwise the
        ' grid text is left as it was, apart from the cells rewritten at the end.
        If OverrideCheckBox.Checked = True Then
            ScheduleGrid.Clear()
            ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
            ScheduleGrid.MergeCells = MSFlexGridLib.MergeCellsSettings.flexMergeFree
            For dayNo As Integer = 0 To 4
                For hour As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                    ' Row for day dayNo and hour h is dayNo * MaxLoad + h + 1. Example: with
                    ' MaxLoad 8, day 2 hour 3 lands on row 20 with the label "4. Saat".
                    ScheduleGrid.set_TextMatrix(dayNo * ScheduleData.Plan.MaxLoad + hour + 1, 1, CStr(hour + 1) & ". Saat")
                    ScheduleGrid.set_MergeRow(hour + 1, True)
                    ' Each hour row of a day carries the same day name in column 0, so free
                    ' merging can join them into one tall cell.
                    ScheduleGrid.set_TextMatrix(dayNo * ScheduleData.Plan.MaxLoad + hour + 1, 0, ScheduleData.Week.Names(dayNo))
                Next
            Next
        End If
        For dayIdx As Integer = 0 To ScheduleData.Plan.BranchCount - 1
            For slotIdx As Short = 0 To ScheduleData.Week.Count - 1
                ' Unlocked slots are always cleared. Locked slots are kept unless resetFixed is
                ' set.
                If ScheduleData.Branches(dayIdx).Locks(slotIdx) = False Then
                    ScheduleData.Branches(dayIdx).Steps(slotIdx) = -1
                    ' Steps is set to -1 before ResetSlot runs on an unlocked slot. A locked slot
                    ' passes 0 instead of -1 as the third argument.
                    ResetSlot(slotIdx, dayIdx, -1, " + sıfırla_asdf", False)
                    ScheduleData.Branches(dayIdx).Keys(slotIdx) = 0
                    ScheduleData.Branches(dayIdx).Marks(slotIdx) = False
                    ScheduleData.Branches(dayIdx).Hours(slotIdx) = -1
                    ScheduleData.Branches(dayIdx).Counts(slotIdx) = -1
                    ScheduleData.Branches(dayIdx).Weights(slotIdx) = -1
                    ScheduleData.Branches(dayIdx).Names(slotIdx) = ""
                    ScheduleData.Branches(dayIdx).Codes(slotIdx) = ""
                    ScheduleData.Branches(dayIdx).Labels(slotIdx) = ""
                    ScheduleData.Branches(dayIdx).Texts(slotIdx) = ""
                    ScheduleData.Branches(dayIdx).Locks(slotIdx) = False
                Else
                    If resetFixed = True Then
                        ResetSlot(slotIdx, dayIdx, 0, " + sıfırla_ghjk", False)
                        ScheduleData.Branches(dayIdx).Keys(slotIdx) = 0
                        ScheduleData.Branches(dayIdx).Marks(slotIdx) = False
                        ScheduleData.Branches(dayIdx).Hours(slotIdx) = -1
                        ScheduleData.Branches(dayIdx).Counts(slotIdx) = -1
                        ScheduleData.Branches(dayIdx).Weights(slotIdx) = -1
                        ScheduleData.Branches(dayIdx).Names(slotIdx) = ""
                        ScheduleData.Branches(dayIdx).Codes(slotIdx) = ""
                        ScheduleData.Branches(dayIdx).Labels(slotIdx) = ""
                        ScheduleData.Branches(dayIdx).Texts(slotIdx) = ""
                        ScheduleData.Branches(dayIdx).Locks(slotIdx) = False
                    End If
                End If
            Next
        Next
        ' The full reset wipes every assignment slot and sets both Span and Kind to zero.
        If resetFixed = True Then
            For itemIdx As Integer = 0 To ScheduleData.Plan.AssignmentCount - 1
                For slotIdx As Short = 0 To ScheduleData.Week.Count - 1
                    ScheduleData.Assignments(itemIdx).Sizes(slotIdx) = -1
                    ScheduleData.Assignments(itemIdx).Locks(slotIdx) = False
                    ScheduleData.Assignments(itemIdx).Marks(slotIdx) = False
                Next
                ScheduleData.Assignments(itemIdx).Span = 0
                ScheduleData.Assignments(itemIdx).Kind = 0
                ScheduleData.Assignments(itemIdx).Visible = False
            Next
        Else
            For itemIdx As Integer = 0 To ScheduleData.Plan.AssignmentCount - 1
                For slotIdx As Short = 0 To ScheduleData.Week.Count - 1
                    ' A slot with Marks set keeps its Locks and Marks and loses only its Sizes
                    ' link. Every other slot is cleared completely.
                    If ScheduleData.Assignments(itemIdx).Marks(slotIdx) = True Then
                        ScheduleData.Assignments(itemIdx).Sizes(slotIdx) = -1
                    Else
                        ScheduleData.Assignments(itemIdx).Sizes(slotIdx) = -1
                        ScheduleData.Assignments(itemIdx).Locks(slotIdx) = False
                        ScheduleData.Assignments(itemIdx).Marks(slotIdx) = False
                    End If
                Next
                ScheduleData.Assignments(itemIdx).Visible = False
                ' Span goes back to Kind rather than zero, so a partial reset starts counting from
                ' the value Kind holds.
                ScheduleData.Assignments(itemIdx).Span = ScheduleData.Assignments(itemIdx).Kind
            Next
        End If
        If resetFixed = True Then
            For itemIdx As Integer = 0 To ScheduleData.Plan.TeacherCount - 1
                For slotIdx As Short = 0 To ScheduleData.Week.Count - 1
                    ScheduleData.Teachers(itemIdx).Names(slotIdx) = ""
                    ScheduleData.Teachers(itemIdx).Codes(slotIdx) = ""
                    ScheduleData.Teachers(itemIdx).Labels(slotIdx) = ""
                    ScheduleData.Teachers(itemIdx).Texts(slotIdx) = ""
                    ScheduleData.Teachers(itemIdx).Marks(slotIdx) = False
                    ScheduleData.Teachers(itemIdx).Counts(slotIdx) = -1
                    ScheduleData.Teachers(itemIdx).Selected(slotIdx) = False
                Next
            Next
        Else
            ' Selected marks a teacher slot that a partial reset must keep. Only slots where it is
            ' False are cleared.
            For itemIdx As Integer = 0 To ScheduleData.Plan.TeacherCount - 1
                For slotIdx As Short = 0 To ScheduleData.Week.Count - 1
                    If ScheduleData.Teachers(itemIdx).Selected(slotIdx) = False Then
                        ScheduleData.Teachers(itemIdx).Names(slotIdx) = ""
                        ScheduleData.Teachers(itemIdx).Codes(slotIdx) = ""
                        ScheduleData.Teachers(itemIdx).Labels(slotIdx) = ""
                        ScheduleData.Teachers(itemIdx).Texts(slotIdx) = ""
                        ScheduleData.Teachers(itemIdx).Marks(slotIdx) = False
                        ScheduleData.Teachers(itemIdx).Counts(slotIdx) = -1
                        ScheduleData.Teachers(itemIdx).Selected(slotIdx) = False
                    End If
                Next
            Next
        End If
        ' Both button arrays are indexed from 1, so slot i uses button i + 1.
        For buttonIdx As Integer = 0 To ScheduleData.Week.Count - 1
            SlotButtons(buttonIdx + 1).Text = ""
            ButtonGroup(buttonIdx + 1).Text = ""
        Next
        ' mode is fixed at 2 here, so each locked slot shows its Texts value.
        mode = 2
        For dayIdx As Integer = 0 To ScheduleData.Plan.BranchCount - 1
            slot = 0
            ' Walks slots 0 to 49 regardless of Week.Count, so every branch's Locks and Texts
            ' arrays must hold at least 50 entries.
            Do
                If mode = 2 Then
                    If ScheduleData.Branches(dayIdx).Locks(slot) = True Then
                        ' Cell row is slot + 1 and column is branch index + 2, leaving row 0 and
                        ' columns 0 and 1 for headers. Going through Instance can create a new
                        ' form if the shared one was disposed.
                        Instance.ScheduleGrid.set_TextMatrix(slot + 1, dayIdx + 2, ScheduleData.Branches(dayIdx).Texts(slot))
                    End If
                End If
                If mode = 1 Then
                    If ScheduleData.Branches(dayIdx).Locks(slot) = True Then
                        Instance.ScheduleGrid.set_TextMatrix(slot + 1, dayIdx + 2, ScheduleData.Branches(dayIdx).Names(slot))
                    End If
                End If
                If mode = 3 Then
                    If ScheduleData.Branches(dayIdx).Locks(slot) = True Then
                        Instance.ScheduleGrid.set_TextMatrix(slot + 1, dayIdx + 2, CStr(ScheduleData.Branches(dayIdx).Marks(slot)))
                    End If
                End If
                slot = slot + 1
            Loop Until slot > 49
        Next
        If resetFixed = True Then
            ' Only the full reset also clears the lesson assignment form's records.
            LessonAssignForm.Instance.ResetScheduleRecords()
        End If
    End Sub

    ''' <summary>
    ''' Prepares the grid's merge settings and clears the schedule tables before a run. Which slots
    ''' survive depends on ScheduleData.IsDistributed: with distribution, branch and teacher slots
    ''' are kept by their Marks flag; without it, branch slots are kept by Locks and teacher slots
    ''' by Selected. The method ends by calling FinishDeployment or CancelDeployment to match.
    ''' </summary>
    Private Sub InitializeCells(ByVal caller As String)
        Dim deployedCount As Integer
        Dim column As Short
        Dim index As Integer
        Dim slot As Short

        ScheduleGrid.MergeCells = MSFlexGridLib.MergeCellsSettings.flexMergeFree
        ScheduleGrid.set_MergeCol(0, True)
        ' Enables column merging for columns 0 to 33 (column 0 is set again here).
        For column = 0 To 33
            ScheduleGrid.set_MergeCol(column, True)
        Next

        If ScheduleData.IsDistributed Then
            For index = 0 To ScheduleData.Plan.BranchCount - 1
                For slot = 0 To ScheduleData.Week.Count - 1
                    ' A marked slot keeps its placement identity (Weights, Names, Labels, Hours,
                    ' Counts) and has only its display and order fields reset. An unmarked slot is
                    ' blanked completely.
                    If ScheduleData.Branches(index).Marks(slot) = True Then
                        ScheduleData.Branches(index).Aliases(slot) = ",Atama Yok"
                        ScheduleData.Branches(index).Tags(slot) = ",Iptal Yok"
                        ScheduleData.Branches(index).Bytes(slot) = 0
                        ScheduleData.Branches(index).BlockStarts(slot) = False
                        ScheduleData.Branches(index).Keys(slot) = 0
                    Else
                        ScheduleData.Branches(index).Aliases(slot) = ",Atama Yok"
                        ScheduleData.Branches(index).Tags(slot) = ",Iptal Yok"
                        ScheduleData.Branches(index).Bytes(slot) = 0
                        ScheduleData.Branches(index).Marks(slot) = False
                        ScheduleData.Branches(index).BlockStarts(slot) = False
                        ScheduleData.Branches(index).Weights(slot) = -1
                        ScheduleData.Branches(index).Keys(slot) = 0
                        ScheduleData.Branches(index).Labels(slot) = ""
                        ScheduleData.Branches(index).Names(slot) = ""
                        ScheduleData.Branches(index).Hours(slot) = -1
                        ScheduleData.Branches(index).Counts(slot) = -1
                    End If
                    ' Marks is unchanged for marked slots and forced False for the others, so this
                    ' test selects exactly the slots blanked above.
                    If ScheduleData.Branches(index).Marks(slot) = False Then
                        ResetSlot(slot, index, -1, "ilk_sıfırla_kjazp", False)
                    End If
                Next slot
            Next index
        Else
            For index = 0 To ScheduleData.Plan.BranchCount - 1
                For slot = 0 To ScheduleData.Week.Count - 1
                    ' A locked slot keeps Marks, Weights, Names and Labels but loses its Hours and
                    ' Counts links. An unlocked slot is blanked, unlocked and passed to ResetSlot.
                    If ScheduleData.Branches(index).Locks(slot) = True Then
                        ScheduleData.Branches(index).Aliases(slot) = ",Atama Yok"
                        ScheduleData.Branches(index).Tags(slot) = ",Iptal Yok"
                        ScheduleData.Branches(index).Bytes(slot) = 0
                        ScheduleData.Branches(index).BlockStarts(slot) = False
                        ScheduleData.Branches(index).Keys(slot) = 0
                        ScheduleData.Branches(index).Hours(slot) = -1
                        ScheduleData.Branches(index).Counts(slot) = -1
                        ScheduleData.Branches(index).Keys(slot) = 0
                    Else
                        ScheduleData.Branches(index).Aliases(slot) = ",Atama Yok"
                        ScheduleData.Branches(index).Tags(slot) = ",Iptal Yok"
                        ScheduleData.Branches(index).Bytes(slot) = 0
                        ScheduleData.Branches(index).Marks(slot) = False
                        ScheduleData.Branches(index).BlockStarts(slot) = False
                        ScheduleData.Branches(index).Weights(slot) = -1
                        ScheduleData.Branches(index).Keys(slot) = 0
                        ScheduleData.Branches(index).Labels(slot) = ""
                        ScheduleData.Branches(index).Names(slot) = ""
                        ScheduleData.Branches(index).Hours(slot) = -1
                        ScheduleData.Branches(index).Counts(slot) = -1
                        ScheduleData.Branches(index).Aliases(slot) = ",Atama Yok"
                        ScheduleData.Branches(index).Tags(slot) = ",Iptal Yok"
                        ScheduleData.Branches(index).Marks(slot) = False
                        ScheduleData.Branches(index).Keys(slot) = 0
                        ScheduleData.Branches(index).Locks(slot) = False
                        ResetSlot(slot, index, -1, "ilk_sıfırla_hhggaq", False)
                    End If
                Next slot
            Next index
        End If

        ' Every assignment starts hidden with Span 0, whichever branch was taken above.
        For index = 0 To ScheduleData.Plan.AssignmentCount - 1
            ScheduleData.Assignments(index).Visible = False
            ScheduleData.Assignments(index).Span = 0
        Next index

        If ScheduleData.IsDistributed Then
            For index = 0 To ScheduleData.Plan.TeacherCount - 1
                For slot = 0 To ScheduleData.Week.Count - 1
                    ' In distributed mode, only teacher slots without Marks are blanked. Their
                    ' Codes, Labels and Texts are left as they were.
                    If ScheduleData.Teachers(index).Marks(slot) = False Then
                        ScheduleData.Teachers(index).Names(slot) = ""
                        ScheduleData.Teachers(index).Marks(slot) = False
                        ScheduleData.Teachers(index).Counts(slot) = -1
                        ScheduleData.Teachers(index).Selected(slot) = False
                    End If
                Next slot
            Next index
        Else
            For index = 0 To ScheduleData.Plan.TeacherCount - 1
                For slot = 0 To ScheduleData.Week.Count - 1
                    ' Without distribution, a Selected teacher slot keeps its text and drops only
                    ' its Counts link. Any other slot is fully cleared.
                    If ScheduleData.Teachers(index).Selected(slot) = True Then
                        ScheduleData.Teachers(index).Counts(slot) = -1
                    Else
                        ScheduleData.Teachers(index).Names(slot) = ""
                        ScheduleData.Teachers(index).Codes(slot) = ""
                        ScheduleData.Teachers(index).Labels(slot) = ""
                        ScheduleData.Teachers(index).Texts(slot) = ""
                        ScheduleData.Teachers(index).Marks(slot) = False
                        ScheduleData.Teachers(index).Counts(slot) = -1
                        ScheduleData.Teachers(index).Selected(slot) = False
                    End If
                Next slot
            Next index
        End If

        If ScheduleData.IsDistributed Then
            ' deployedCount is not assigned in this method and is passed on as declared.
            FinishDeployment(True, deployedCount)
        Else
            CancelDeployment(0, "", False, True)
        End If
    End Sub

    Private Sub OnClickNoAction(eventSender As Object, eventArgs As EventArgs) Handles ComboBox1.TextChanged
    End Sub
    Private Sub OnSecondaryNoAction(eventSender As Object, eventArgs As EventArgs) Handles ComboBox1.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Shows the chosen teacher's week on the ButtonGroup buttons and counts how many of the
    ''' teacher's slots are placed. SelectedIndex must be 0 or more, since it is used directly as
    ''' the Teachers index.
    ''' </summary>
    Private Sub OnTeacherSelected(sender As Object, e As EventArgs) Handles TeacherComboBox.SelectedIndexChanged
        Dim spare As Integer
        Dim totalLessons As Int32
        Dim teacherIndex As Int16
        Dim counter As Integer

        counter = 0

        For i As Integer = 0 To ScheduleData.Week.Count - 1
            ButtonGroup(i + 1).Text = ""
        Next

        teacherIndex = TeacherComboBox.SelectedIndex

        For sst As Integer = 0 To ScheduleData.Week.Count - 1

            If ScheduleData.Teachers(teacherIndex).Marks(sst) = True Then

                counter = counter + 1

                ' Captions follow the two option boxes. With both checked, a button shows Names
                ' and Labels on two lines; with one checked, it shows only Labels or only Names;
                ' with neither checked, it stays blank.
                If OptionCheckBox1.Checked = True And OptionCheckBox2.Checked = True Then
                    ButtonGroup(sst + 1).Text = ScheduleData.Teachers(teacherIndex).Names(sst) & vbCrLf & ScheduleData.Teachers(teacherIndex).Labels(sst)
                End If

                If OptionCheckBox1.Checked = True And OptionCheckBox2.Checked = False Then
                    ButtonGroup(sst + 1).Text = ScheduleData.Teachers(teacherIndex).Labels(sst)
                End If

                If OptionCheckBox1.Checked = False And OptionCheckBox2.Checked = True Then
                    ButtonGroup(sst + 1).Text = ScheduleData.Teachers(teacherIndex).Names(sst)
                End If

            End If

            ' Every slot gets a background color, placed or not: yellow (QBColor 14) when Flags is
            ' set, otherwise blue (QBColor 1).
            If ScheduleData.Teachers(teacherIndex).Flags(sst) = True Then
                ButtonGroup(sst + 1).BackColor = ColorTranslator.FromOle(QBColor(14))
            Else
                ButtonGroup(sst + 1).BackColor = ColorTranslator.FromOle(QBColor(1))
            End If

        Next

        ' spare is passed along only because CountLessons requires it, and its value is not read
        ' here.
        totalLessons = CountLessons(teacherIndex, spare)

        Label23.Text = "Ders Sayısı:" & totalLessons.ToString
        Label22.Text = "Yerleşitirilen Ders Sayısı:" & counter.ToString

        ' Reset to light blue first so a previous red state does not linger. It turns red (QBColor
        ' 4) only when fewer lessons are placed than counted. Example: 20 counted and 18 placed
        ' gives red.
        CountStatusLabel.BackColor = ColorTranslator.FromOle(QBColor(9))

        If totalLessons > counter Then
            CountStatusLabel.BackColor = ColorTranslator.FromOle(QBColor(4))
        End If

    End Sub
    ''' <summary>
    ''' Mirrors OnTeacherSelected for the branch picked in BranchComboBox2, writing to SlotButtons.
    ''' OptionCheckBox4 shows Names, OptionCheckBox3 shows Labels, and Active chooses yellow or
    ''' blue. Each button's text is cleared first, so unmarked slots end up blank.
    ''' </summary>
    Private Sub OnSectionSelected(eventSender As Object, eventArgs As EventArgs) Handles BranchComboBox2.SelectedIndexChanged
        Dim hour As Int16

        For hour = 0 To ScheduleData.Week.Count - 1

            SlotButtons(hour + 1).Text = ""

            If ScheduleData.Branches(BranchComboBox2.SelectedIndex).Marks(hour) = True Then
                If OptionCheckBox4.Checked = True And OptionCheckBox3.Checked = True Then
                    SlotButtons(hour + 1).Text = ScheduleData.Branches(BranchComboBox2.SelectedIndex).Names(hour) & vbCrLf & ScheduleData.Branches(BranchComboBox2.SelectedIndex).Labels(hour)
                End If
                If OptionCheckBox4.Checked = True And OptionCheckBox3.Checked = False Then
                    SlotButtons(hour + 1).Text = ScheduleData.Branches(BranchComboBox2.SelectedIndex).Names(hour)
                End If
                If OptionCheckBox4.Checked = False And OptionCheckBox3.Checked = True Then
                    SlotButtons(hour + 1).Text = ScheduleData.Branches(BranchComboBox2.SelectedIndex).Labels(hour)
                End If
            End If
            If ScheduleData.Branches(BranchComboBox2.SelectedIndex).Active(hour) = True Then
                SlotButtons(hour + 1).BackColor = ColorTranslator.FromOle(QBColor(14))
            Else
                SlotButtons(hour + 1).BackColor = ColorTranslator.FromOle(QBColor(1))
            End If
        Next

    End Sub
    ''' <summary>
    ''' Refills ComboBox2 with hour counts the selected entry can still take. Course selection is
    ''' cleared first. Candidates stop at the first value that exceeds Capacity, either on its own
    ''' or when added to the CountLessons total.
    ''' </summary>
    Private Sub PopulateSlotsFromClass(eventSender As Object, eventArgs As EventArgs) Handles ClassComboBox.TextChanged
        Dim usedHours As Integer
        Dim lessonCount As Integer
        Dim spare As Integer
        Dim totalHours As Integer

        CourseComboBox.SelectedIndex = -1
        ComboBox2.Items.Clear()
        lessonCount = CountLessons(ClassComboBox.SelectedIndex + 1, spare)

        For hour As Short = 0 To totalHours - usedHours

            If hour > ScheduleData.Teachers(ClassComboBox.SelectedIndex).Capacity Then
                Exit For
            End If

            ' Example: lessonCount 20 and Capacity 22 allow 0, 1 and 2. At 3 the sum reaches 23
            ' and the loop ends.
            If hour + lessonCount > ScheduleData.Teachers(ClassComboBox.SelectedIndex).Capacity Then
                Exit For
            End If

            ComboBox2.Items.Add(CStr(hour))

        Next

        If ComboBox2.Items.Count <> 0 Then ComboBox2.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Repeats the TextChanged logic for SelectedIndexChanged, so one selection change may rebuild
    ''' ComboBox2 twice.
    ''' </summary>
    Private Sub PopulateSlotsFromClassAlt(eventSender As Object, eventArgs As EventArgs) Handles ClassComboBox.SelectedIndexChanged
        Dim totalHours As Integer
        Dim lessonCount As Integer
        Dim usedHours As Integer
        Dim spare As Integer

        CourseComboBox.SelectedIndex = -1
        ComboBox2.Items.Clear()
        lessonCount = CountLessons(ClassComboBox.SelectedIndex + 1, spare)

        For hour As Short = 0 To totalHours - usedHours

            If hour > ScheduleData.Teachers(ClassComboBox.SelectedIndex).Capacity Then
                Exit For
            End If

            If hour + lessonCount > ScheduleData.Teachers(ClassComboBox.SelectedIndex).Capacity Then
                Exit For
            End If

            ComboBox2.Items.Add(CStr(hour))

        Next

        If ComboBox2.Items.Count <> 0 Then ComboBox2.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Offers hour counts for the chosen course. usedHours sums the Column of every assignment
    ''' whose Room equals the selected item. availableHours sums, for every branch, the Starts entry
    ''' of each course whose Subject matches. The candidate list from 0 to available minus used is
    ''' then cut by the class's Capacity.
    ''' </summary>
    Private Sub OnCourseSelected(eventSender As Object, eventArgs As EventArgs) Handles CourseComboBox.TextChanged
        Dim availableHours As Int32
        Dim lessonCount As Int32
        Dim spare As Int32
        Dim usedHours As Int32

        ComboBox2.Items.Clear()

        For styleIdx As Integer = 0 To ScheduleData.Plan.AssignmentCount - 1
            If ScheduleData.Assignments(styleIdx).Room = CourseComboBox.SelectedItem Then
                usedHours = usedHours + ScheduleData.Assignments(styleIdx).Column
            End If
        Next

        For groupIdx As Integer = 0 To ScheduleData.Plan.CourseCount - 1
            For dayIdx As Int16 = 0 To ScheduleData.Plan.BranchCount - 1
                If ScheduleData.Courses(groupIdx).Subject = CourseComboBox.SelectedItem Then
                    ' Starts is indexed by the branch's Kind minus Plan.Version. Example: Kind 10
                    ' and Version 9 read Starts(1). CByte raises an OverflowException when the
                    ' difference is negative or above 255.
                    availableHours = availableHours + ScheduleData.Courses(groupIdx).Starts(CByte(ScheduleData.Branches(dayIdx).Kind - ScheduleData.Plan.Version))
                End If
            Next
        Next

        ComboBox2.Items.Clear()
        lessonCount = CountLessons(ClassComboBox.SelectedIndex, spare)

        ' Example: 6 available and 2 used allow up to 4. With lessonCount 20 and Capacity 22, only
        ' 0, 1 and 2 are added.
        For hour As Integer = 0 To availableHours - usedHours

            If hour > ScheduleData.Teachers(ClassComboBox.SelectedIndex).Capacity Then
                Exit For
            End If

            If hour + lessonCount > ScheduleData.Teachers(ClassComboBox.SelectedIndex).Capacity Then
                Exit For
            End If

            ' Adds Integer items, while the class handlers add strings, so code reading ComboBox2
            ' must accept either type.
            ComboBox2.Items.Add(hour)
        Next

        If ComboBox2.Items.Count <> 0 Then ComboBox2.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Repeats OnCourseSelected for SelectedIndexChanged, so the list may be built twice per
    ''' change. The totals start at zero on each call because they are locals.
    ''' </summary>
    Private Sub OnCourseSelectedAlt(eventSender As Object, eventArgs As EventArgs) Handles CourseComboBox.SelectedIndexChanged
        Dim selectedLessonCount As Int32
        Dim spare As Int32

        ComboBox2.Items.Clear()

        Dim availableHours As Int32
        Dim usedHours As Int32

        For styleIdx As Integer = 0 To ScheduleData.Plan.AssignmentCount - 1
            If ScheduleData.Assignments(styleIdx).Room = CourseComboBox.SelectedItem Then
                usedHours = usedHours + ScheduleData.Assignments(styleIdx).Column
            End If
        Next

        For groupIdx As Integer = 0 To ScheduleData.Plan.CourseCount - 1
            For dayIdx As Int16 = 0 To ScheduleData.Plan.BranchCount - 1
                If ScheduleData.Courses(groupIdx).Subject = CourseComboBox.SelectedItem Then
                    availableHours = availableHours + ScheduleData.Courses(groupIdx).Starts(CByte(ScheduleData.Branches(dayIdx).Kind - ScheduleData.Plan.Version))
                End If
            Next
        Next

        ComboBox2.Items.Clear()
        selectedLessonCount = CountLessons(ClassComboBox.SelectedIndex, spare)

        For hour As Integer = 0 To availableHours - usedHours

            If hour > ScheduleData.Teachers(ClassComboBox.SelectedIndex).Capacity Then
                Exit For
            End If

            If hour + selectedLessonCount > ScheduleData.Teachers(ClassComboBox.SelectedIndex).Capacity Then
                Exit For
            End If

            ComboBox2.Items.Add(hour)
        Next


        If ComboBox2.Items.Count <> 0 Then ComboBox2.SelectedIndex = 0

    End Sub

End Class
