' Splits a weekly hour count into a chain of up to seven blocks through cascading combo boxes, and
' repairs the timetable in ScheduleData by moving already placed lessons so a requested one can
' fit. The combo handlers rebuild the chain from the changed box onward: each next box is offered
' sizes that fit the remaining hours, capped by _maxHoursPerDay and by the previous block, and the
' chosen sizes are joined with "+" into a summary box. The weekly-hours handlers clear the chain
' and reopen only the first box when the hours are above zero and fit within Week.Count. The Try
' functions read and write ScheduleData's per-branch arrays indexed by week slot: they find a
' movable placement, confirm targets with IsSlotAvailable and CheckTeacherConflict, then clear old
' cells with ResetSlot before writing new ones with AppState, returning True after the first
' completed move.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebuilds the block chain from the combo that changed. Example, with weekly hours 5 and
    ''' _maxHoursPerDay 2: choosing 2 in the first combo offers 1 and 2 in the second. Choosing 2
    ''' there offers only 1 in the third. Choosing 1 there reaches 5, so nothing more opens, and the
    ''' summary reads "2+ 2+ 1".
    ''' </summary>
    Private Sub OnClassPeriodChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassPeriodCombos.TextChanged
        ' Position of the sender in the ClassPeriodCombos control array; the loops below index
        ' combos 0 to 6.
        Dim index As System.Int16 = Me.ClassPeriodCombos.GetIndex(sender)
        Dim i As Integer
        Dim total As System.Int16
        Dim j As Integer
        Dim sum As Integer
        Dim k As Integer

        ' Any change invalidates the choices after it, so those combos lose their selection and
        ' are disabled before the chain is rebuilt; when index is 6 this loop does nothing.
        For i = index + 1 To 6
            Me.ClassPeriodCombos(i).SelectedIndex = -1
            Me.ClassPeriodCombos(i).Enabled = False
        Next

        ' Only enabled combos add to total, and the loop stops at the first point where it opens a
        ' combo or closes the rest.
        For i = 0 To index
            If Me.ClassPeriodCombos(i).Enabled = True Then
                total = total + Val(Me.ClassPeriodCombos(i).Text)
                If i + 1 < 7 Then
                    If Me.ClassPeriodCombos(i + 1).Enabled = False Then
                        ' The next combo is opened only while the hours so far fall short of the
                        ' weekly hours; an empty weekly box gives Val 0, so nothing opens.
                        If total < Val(Me.ClassWeeklyHoursCombo.Text) Then
                            Me.ClassPeriodCombos(i + 1).Items.Clear()
                            sum = 0
                            ' sum adds the text of every combo up to i, enabled or not, and is the
                            ' base for the hours still left.
                            For j = 0 To i
                                sum = sum + Val(Me.ClassPeriodCombos(j).Text)
                            Next
                            For j = 1 To (Val(Me.ClassWeeklyHoursCombo.Text) - sum)
                                ' Sizes run from 1 up to the remaining hours but stop at
                                ' _maxHoursPerDay and at the current combo's value, so an offered
                                ' size never exceeds the block before it. Example: with weekly 3
                                ' and 1 chosen first, 2 hours remain, yet only 1 is offered next.
                                If j > _maxHoursPerDay Or j > Val(Me.ClassPeriodCombos(i).Text) Then Exit For
                                ' Str puts a leading space before positive numbers, so these items
                                ' read " 1", " 2"; Val ignores the space, but the summary keeps
                                ' it.
                                Me.ClassPeriodCombos(i + 1).Items.Add(Str(j))
                            Next
                            Me.ClassPeriodCombos(i + 1).Enabled = True
                            ' Leaves after opening one combo, so only the combo right after the
                            ' running total becomes selectable.
                            Exit For
                        End If
                    End If

                    ' Checked only for i up to 4: if the total up to combo i already reaches the
                    ' weekly hours while the next combo is still enabled, every combo after i is
                    ' disabled.
                    If i + 1 < 6 Then
                        If Me.ClassPeriodCombos(i + 1).Enabled = True Then
                            If total >= Val(Me.ClassWeeklyHoursCombo.Text) Then
                                For k = i + 1 To 6
                                    Me.ClassPeriodCombos(k).Enabled = False
                                Next
                                Exit For
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Typed text can push the total past the weekly hours. In that case the message is shown
        ' and the changed combo is cleared, and clearing its selection can raise its change events
        ' and run this rebuild again.
        If total > Val(Me.ClassWeeklyHoursCombo.Text) Then
            MsgBox("haftalık ders sayısını aştınız")
            Me.ClassPeriodCombos(index).SelectedIndex = -1
        End If

        ' The summary is rebuilt from scratch: enabled combos in order, joined with "+", with no
        ' "+" after the last enabled one.
        Me.ClassScheduleSummaryBox.Text = ""
        For i = 0 To 6
            If Me.ClassPeriodCombos(i).Enabled = True Then
                If i + 1 < 7 Then
                    If Me.ClassPeriodCombos(i + 1).Enabled = True Then
                        Me.ClassScheduleSummaryBox.Text = Me.ClassScheduleSummaryBox.Text & Me.ClassPeriodCombos(i).Text & "+"
                    End If
                    If Me.ClassPeriodCombos(i + 1).Enabled = False Then
                        Me.ClassScheduleSummaryBox.Text = Me.ClassScheduleSummaryBox.Text & Me.ClassPeriodCombos(i).Text
                    End If
                End If
                ' Combo 6 has no successor to test, so its text is appended on its own.
                If i + 1 = 7 Then
                    Me.ClassScheduleSummaryBox.Text = Me.ClassScheduleSummaryBox.Text & Me.ClassPeriodCombos(i).Text
                End If
            End If
        Next
        ' Records the 1-based position of the combo that changed.
        Me.ExtraValue1.Text = index + 1
    End Sub
    ''' <summary>
    ''' Same body as the TextChanged handler, run on SelectedIndexChanged instead, so both a pick
    ''' from the list and typed text rebuild the chain; a change to one handler's rules has to be
    ''' made in both to keep them in step.
    ''' </summary>
    Private Sub OnClassPeriodRecalculated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassPeriodCombos.SelectedIndexChanged
        Dim index As System.Int16 = Me.ClassPeriodCombos.GetIndex(sender)
        Dim i As Integer

        Dim total As System.Int16
        Dim j As Integer
        Dim sum As Integer
        Dim k As Integer

        ' As in the TextChanged handler, later combos are cleared and disabled first.
        For i = index + 1 To 6
            Me.ClassPeriodCombos(i).SelectedIndex = -1
            Me.ClassPeriodCombos(i).Enabled = False
        Next

        For i = 0 To index
            If Me.ClassPeriodCombos(i).Enabled = True Then
                total = total + Val(Me.ClassPeriodCombos(i).Text)
                If i + 1 < 7 Then
                    If Me.ClassPeriodCombos(i + 1).Enabled = False Then
                        If total < Val(Me.ClassWeeklyHoursCombo.Text) Then
                            Me.ClassPeriodCombos(i + 1).Items.Clear()
                            sum = 0
                            For j = 0 To i
                                sum = sum + Val(Me.ClassPeriodCombos(j).Text)
                            Next
                            For j = 1 To (Val(Me.ClassWeeklyHoursCombo.Text) - sum)
                                If j > _maxHoursPerDay Or j > Val(Me.ClassPeriodCombos(i).Text) Then Exit For
                                Me.ClassPeriodCombos(i + 1).Items.Add(Str(j))
                            Next
                            Me.ClassPeriodCombos(i + 1).Enabled = True
                            Exit For
                        End If
                    End If
                    If i + 1 < 6 Then
                        If Me.ClassPeriodCombos(i + 1).Enabled = True Then
                            If total >= Val(Me.ClassWeeklyHoursCombo.Text) Then
                                For k = i + 1 To 6
                                    Me.ClassPeriodCombos(k).Enabled = False
                                Next
                                Exit For
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Over the limit, the changed combo is cleared, and this can raise its change events again
        ' and rerun the rebuild.
        If total > Val(Me.ClassWeeklyHoursCombo.Text) Then
            MsgBox("haftalık ders sayısını aştınız")
            Me.ClassPeriodCombos(index).SelectedIndex = -1
        End If

        Me.ClassScheduleSummaryBox.Text = ""
        For i = 0 To 6
            If Me.ClassPeriodCombos(i).Enabled = True Then
                If i + 1 < 7 Then
                    If Me.ClassPeriodCombos(i + 1).Enabled = True Then
                        Me.ClassScheduleSummaryBox.Text = Me.ClassScheduleSummaryBox.Text & Me.ClassPeriodCombos(i).Text & "+"
                    End If
                    If Me.ClassPeriodCombos(i + 1).Enabled = False Then
                        Me.ClassScheduleSummaryBox.Text = Me.ClassScheduleSummaryBox.Text & Me.ClassPeriodCombos(i).Text
                    End If
                End If
                If i + 1 = 7 Then
                    Me.ClassScheduleSummaryBox.Text = Me.ClassScheduleSummaryBox.Text & Me.ClassPeriodCombos(i).Text
                End If
            End If
        Next
        Me.ExtraValue1.Text = index + 1
    End Sub
    ''' <summary>
    ''' Restarts the whole chain when the weekly hours change, after checking that all groups
    ''' together still fit in Week.Count.
    ''' </summary>
    Private Sub OnLessonListSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassWeeklyHoursCombo.TextChanged
        Dim index As System.Int16 = 0

        ' Any new weekly value discards the whole chain, so every combo is disabled and cleared
        ' before the fit check.
        For index = 0 To 6
            Me.ClassPeriodCombos(index).Enabled = False
            Me.ClassPeriodCombos(index).SelectedIndex = -1
        Next
        Dim total As System.Int32
        ' With a list item selected, that group's stored hours are left out, since the new value
        ' replaces them. Example: groups of 4, 3 and 2 hours with the second selected give total
        ' 6, so a new value of 5 needs Count of at least 11.
        If Me.AssignmentList2.SelectedItems.Count = 0 OrElse Me.AssignmentList2.SelectedItems(0).Index = -1 Then
            total = 0
            ' The sum runs over all CourseCount entries of ScheduleData.Courses; with no courses
            ' it stays 0.
            For index = 0 To ScheduleData.Plan.CourseCount - 1
                total = total + ScheduleData.Courses(index).Starts(0)
            Next
        Else
            total = 0
            For index = 0 To ScheduleData.Plan.CourseCount - 1
                If Not Me.AssignmentList2.SelectedItems(0).Index = index Then total = total + ScheduleData.Courses(index).Starts(0)
            Next
        End If
        ' Val of an empty box is 0, so clearing the hours compares only the other groups with
        ' Count and, if that passes, leaves every combo disabled.
        If (total + Val(Me.ClassWeeklyHoursCombo.Text)) <= ScheduleData.Week.Count Then

            ' Only a positive hour count opens the first combo; zero or non-numeric text keeps
            ' every combo disabled.
            If Val(Me.ClassWeeklyHoursCombo.Text) > 0 Then
                Me.ClassPeriodCombos(0).Enabled = True
            Else
                For index = 0 To 6
                    Me.ClassPeriodCombos(index).Enabled = False
                Next
                Me.ExtraValue1.Text = 0
            End If
            ' The first combo is refilled each time, so sizes from an earlier weekly value never
            ' remain.
            Me.ClassPeriodCombos(0).Items.Clear()

            For index = 1 To Val(Me.ClassWeeklyHoursCombo.Text)
                ' The first block is capped at 2 here, not at _maxHoursPerDay. Example: weekly 1
                ' offers only "1", while weekly 5 offers "1" and "2".
                If index > 2 Then Exit For
                ' CStr gives items without the leading space that Str puts on the later combos'
                ' items.
                Me.ClassPeriodCombos(0).Items.Add(CStr(index))
            Next
            ' ExtraValue1 takes whatever text the first combo shows after its items were replaced.
            Me.ExtraValue1.Text = Me.ClassPeriodCombos(0).Text
        Else
            ' When the fit check fails, every combo stays disabled and the first combo's items are
            ' left as they were.
            MsgBox("Haftalık toplam ders sayısı aşıldı.")
        End If
    End Sub
    ''' <summary>
    ''' List-selection version of the TextChanged handler. Other groups' hours are summed only when
    ''' more than one list item is selected; with zero or one selected, total stays 0 and only this
    ''' class's hours are compared with Count.
    ''' </summary>
    Private Sub OnLessonListMultiSelect(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassWeeklyHoursCombo.SelectedIndexChanged

        ' Same full reset as the TextChanged handler.
        For index As System.Int16 = 0 To 6
            Me.ClassPeriodCombos(index).Enabled = False
            Me.ClassPeriodCombos(index).SelectedIndex = -1
        Next
        Dim total As System.Int32
        If Me.AssignmentList2.SelectedItems.Count > 1 Then
            ' With several items selected, only the first selected item's group is left out of the
            ' sum.
            If Me.AssignmentList2.SelectedItems(0).Index = -1 Then
                total = 0
                For i As System.Int16 = 0 To ScheduleData.Plan.CourseCount - 1
                    total = total + ScheduleData.Courses(i).Starts(0)
                Next
            Else
                total = 0
                For i As System.Int16 = 0 To ScheduleData.Plan.CourseCount - 1
                    If Not Me.AssignmentList2.SelectedItems(0).Index = i Then total = total + ScheduleData.Courses(i).Starts(0)
                Next
            End If
        End If

        ' A weekly value of 0 or empty text adds nothing, so the check reduces to total against
        ' Count.
        If (total + Val(Me.ClassWeeklyHoursCombo.Text)) <= ScheduleData.Week.Count Then
            If Val(Me.ClassWeeklyHoursCombo.Text) > 0 Then
                Me.ClassPeriodCombos(0).Enabled = True
            Else
                For i As System.Int16 = 0 To 6
                    Me.ClassPeriodCombos(i).Enabled = False
                Next
                Me.ExtraValue1.Text = 0
            End If
            Me.ClassPeriodCombos(0).Items.Clear()

            For i As System.Int16 = 1 To Val(Me.ClassWeeklyHoursCombo.Text)
                ' Same cap of 2 as the TextChanged handler, written as a stop at 3.
                If Not i < 3 Then Exit For
                Me.ClassPeriodCombos(0).Items.Add(CStr(i))
            Next
            Me.ExtraValue1.Text = Me.ClassPeriodCombos(0).Text
        Else
            MsgBox("Haftalık toplam ders sayısı aşıldı.")
        End If
    End Sub
    ''' <summary>
    ''' Same cascade as the class-period handlers, applied to the CategorySelectors array with
    ''' ClassCountComboBox as the limit. The "+"-joined result goes to Group1SummaryBox, and the
    ''' changed position goes to ElectiveHours.
    ''' </summary>
    Private Sub OnTeacherPeriodChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CategorySelectors.TextChanged
        Dim index As System.Int16 = Me.CategorySelectors.GetIndex(sender)
        Dim i As Integer
        Dim total As System.Int16
        Dim j As Integer
        Dim sum As Integer
        Dim k As Integer

        For i = index + 1 To 6
            Me.CategorySelectors(i).SelectedIndex = -1
            Me.CategorySelectors(i).Enabled = False
        Next

        For i = 0 To index

            If Me.CategorySelectors(i).Enabled = True Then
                total = total + Val(Me.CategorySelectors(i).Text)
                If i + 1 < 7 Then
                    If Me.CategorySelectors(i + 1).Enabled = False Then
                        ' Opens the next selector only while the total is below the value in
                        ' ClassCountComboBox.
                        If total < Val(Me.ClassCountComboBox.Text) Then
                            Me.CategorySelectors(i + 1).Items.Clear()
                            sum = 0
                            For j = 0 To i
                                sum = sum + Val(Me.CategorySelectors(j).Text)
                            Next
                            For j = 1 To (Val(Me.ClassCountComboBox.Text) - sum)
                                ' Offered sizes stop at _maxHoursPerDay and at the current
                                ' selector's value, as in the class chain.
                                If j > _maxHoursPerDay Or j > Val(Me.CategorySelectors(i).Text) Then Exit For
                                Me.CategorySelectors(i + 1).Items.Add(Str(j))
                            Next
                            Me.CategorySelectors(i + 1).Enabled = True
                            Exit For
                        End If
                    End If
                    If i + 1 < 6 Then
                        If Me.CategorySelectors(i + 1).Enabled = True Then
                            ' Reaching the limit before the changed selector disables every
                            ' selector after i.
                            If total >= Val(Me.ClassCountComboBox.Text) Then
                                For k = i + 1 To 6
                                    Me.CategorySelectors(k).Enabled = False
                                Next
                                Exit For
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Over the limit, the changed selector is cleared, and this can raise its TextChanged
        ' again.
        If total > Val(Me.ClassCountComboBox.Text) Then
            MsgBox("haftalık ders sayısını aştınız")
            Me.CategorySelectors(index).SelectedIndex = -1
        End If

        Me.Group1SummaryBox.Text = ""
        For i = 0 To 6
            If Me.CategorySelectors(i).Enabled = True Then
                If i + 1 < 7 Then
                    If Me.CategorySelectors(i + 1).Enabled = True Then
                        Me.Group1SummaryBox.Text = Me.Group1SummaryBox.Text & Me.CategorySelectors(i).Text & "+"
                    End If
                    If Me.CategorySelectors(i + 1).Enabled = False Then
                        Me.Group1SummaryBox.Text = Me.Group1SummaryBox.Text & Me.CategorySelectors(i).Text
                    End If
                End If
                If i + 1 = 7 Then
                    Me.Group1SummaryBox.Text = Me.Group1SummaryBox.Text & Me.CategorySelectors(i).Text
                End If
            End If
        Next
        ' Stores the 1-based position of the selector that changed.
        Me.ElectiveHours.Text = index + 1
    End Sub

    ''' <summary>
    ''' Frees a slot in section sectionIndex by moving a matching placement in another section to a
    ''' different slot there, then puts teacherIndex's lesson into the freed slot. Sections are
    ''' tried in order, and in each only the first qualifying placement is tried. If no target slot
    ''' works for it, the search moves to the next section.
    ''' </summary>
    Public Function TryRelocateClassHour(ByVal sectionIndex As Integer, ByVal teacherIndex As Integer, ByVal lessonId As Integer) As Boolean
        TryRelocateClassHour = False

        Dim oldSlot As Integer
        Dim newSlot As Integer
        Dim partner As Integer
        Dim oldTeacher As Integer
        Dim otherSection As Integer
        Dim newTeacher As Integer

        Dim slot As Integer
        Dim blockLength As System.Int16
        Dim candidate As Integer

        ' The requested section itself is skipped; only placements in other sections are moved.
        For otherSection = 0 To ScheduleData.Plan.BranchCount - 1
            If otherSection = sectionIndex Then Continue For

            For slot = 0 To ScheduleData.Week.Count - 1

                ' A slot qualifies when it is marked, its Counts value equals the assignment's
                ' Row, and its Labels value equals the Subject of the Teachers entry that the
                ' assignment's Hours points to.
                If Not ScheduleData.Branches(otherSection).Marks(slot) = True Then Continue For
                If Not ScheduleData.Branches(otherSection).Counts(slot) = ScheduleData.Assignments(teacherIndex).Row Then Continue For

                If Not ScheduleData.Branches(otherSection).Labels(slot) = ScheduleData.Teachers(ScheduleData.Assignments(teacherIndex).Hours).Subject Then Continue For

                ' Keys holds the block length at the slot; it picks the Case below.
                blockLength = ScheduleData.Branches(otherSection).Keys(slot)

                ' A two-hour block is taken only at its starting slot and only when neither of its
                ' two slots is locked; its Offsets value is kept in partner and written back with
                ' the moved block.
                If ScheduleData.Branches(otherSection).Keys(slot) = 2 Then
                    If ScheduleData.Branches(otherSection).BlockStarts(slot) Then
                        If Not ScheduleData.Branches(otherSection).Locks(slot) Then
                            If Not ScheduleData.Branches(otherSection).Locks(slot + 1) Then

                                oldSlot = slot
                                oldTeacher = ScheduleData.Branches(otherSection).Weights(slot)
                                partner = ScheduleData.Branches(otherSection).Offsets(slot)
                                GoTo lkj_128

                            End If
                        End If
                    End If
                Else
                    ' Any other length is taken when its slot is unlocked and IsSlotAvailable
                    ' accepts it in the other section.
                    If Not ScheduleData.Branches(otherSection).Locks(slot) Then
                        If IsSlotAvailable(slot, slot, otherSection, "boşlukları_doldur2_case2_tybn", oldTeacher, "Şubenin bu saati uygun değil.") Then
                            oldSlot = slot
                            oldTeacher = ScheduleData.Branches(otherSection).Weights(slot)
                            GoTo lkj_128
                        End If
                    End If
                End If
            Next
            ' No qualifying slot in this section, so the next section is tried without reaching
            ' the move code.
            Continue For

lkj_128:
            ' Only lengths 1 and 2 have cases; for any other Keys value nothing is moved and the
            ' next section is tried.
            Select Case blockLength
                Case 2

                    ' Stops at Count - 2 so that candidate + 1 is still a valid slot.
                    For candidate = 0 To ScheduleData.Week.Count - 2
                        ' The target pair must be available in the other section for the moved
                        ' lesson's teacher, and teacherIndex must pass CheckTeacherConflict across
                        ' both slots.
                        If IsSlotAvailable(candidate, candidate + 1, otherSection, "boslukları_doldur2_case2_ghza", oldTeacher, "Şubenin bu saati uygun değil.") Then
                            If CheckTeacherConflict(candidate, candidate + 1, teacherIndex, "boslukları_doldur2_case2_üüzx", "Öğretmenin bu saati uygun değil.") Then
                                newSlot = candidate
                                newTeacher = ScheduleData.Branches(otherSection).Weights(candidate)

                                ' Neither target slot may be locked in teacherIndex's assignment.
                                If ScheduleData.Assignments(teacherIndex).Locks(newSlot) = False Then
                                    If ScheduleData.Assignments(teacherIndex).Locks(newSlot + 1) = False Then
                                        ' All checks come before the first ResetSlot, so no cell
                                        ' is changed until the whole move has passed them.
                                        If IsSlotAvailable(oldSlot, oldSlot + 1, sectionIndex, "boslukları_doldur2_case2_jksw", teacherIndex, "Şubenin bu saati uygun değil.") Then
                                            ' eğer eski şubenin yeni şubenin yerine atılmak istenen zaman dilimlerini almasına engel başka bir
                                            ' şubenin yoksa buraya girer.
                                            ResetSlot(oldSlot, otherSection, oldTeacher, "şubenin_başka_yerine_yerleştirelebildimi_case1", False)
                                            ' Order of writes: the old pair is cleared, then the
                                            ' moved block is written at newSlot, then the freed
                                            ' pair goes to teacherIndex with lessonId. The last
                                            ' ResetSlot argument is False on the first slot and
                                            ' True on the second.
                                            ResetSlot(oldSlot + 1, otherSection, oldTeacher, "şubenin_başka_yerine_yerleştirelebildimi_case1", True)

                                            ' The moved block keeps its teacher and partner value;
                                            ' True and False mark the first and second slot of the
                                            ' two-hour block.
                                            AppState(newSlot, otherSection, oldTeacher, 2, True, ScheduleData.Branches(otherSection).Aliases(newSlot), "boşlukları_doldur2_case2_cvfp", partner)
                                            AppState(newSlot + 1, otherSection, oldTeacher, 2, False, ScheduleData.Branches(otherSection).Aliases(newSlot + 1), "boşlukları_doldur2_case2_sdşp", partner)

                                            ' The requested section receives the freed pair with
                                            ' the other section's Aliases at those slots.
                                            AppState(oldSlot, sectionIndex, teacherIndex, 2, True, ScheduleData.Branches(otherSection).Aliases(oldSlot), "boşlukları_doldur2_case2_dfçö", lessonId)
                                            AppState(oldSlot + 1, sectionIndex, teacherIndex, 2, False, ScheduleData.Branches(otherSection).Aliases(oldSlot + 1), "boşlukları_doldur2_case2_ttmm", lessonId)
                                            TryRelocateClassHour = True
                                            ' Jumps past both loops to return True.
                                            GoTo çıkış
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                ' Case 1 moves a single hour, and the requested section is then given a two-slot
                ' block at oldSlot and oldSlot + 1, written with oldTeacher and partner.
                Case 1

                    ' A single hour can land on any slot, so candidates run to Count - 1.
                    For candidate = 0 To ScheduleData.Week.Count - 1
                        ' The target must be available in the other section for the moved teacher
                        ' and must pass CheckTeacherConflict for teacherIndex.
                        If IsSlotAvailable(candidate, candidate, otherSection, "boslukları_doldur2_case2_yypp", oldTeacher, "Şubenin bu saati uygun değil.") Then
                            If CheckTeacherConflict(candidate, candidate, teacherIndex, "boslukları_doldur2_case2_xxpp", "Öğretmenin bu saati uygun değil.") Then
                                newSlot = candidate
                                newTeacher = ScheduleData.Branches(otherSection).Weights(candidate)
                                If ScheduleData.Assignments(teacherIndex).Locks(newSlot) = False Then
                                    ' Checks the requested section at oldSlot and the slot after
                                    ' it for oldTeacher.
                                    If IsSlotAvailable(oldSlot, oldSlot + 1, sectionIndex, "boslukları_doldur2_case2_rrcv", oldTeacher, "Şubenin bu saati uygun değil.") Then
                                        ' A single ResetSlot call with True, then the hour is
                                        ' written at newSlot as length 1 in the other section.
                                        ResetSlot(oldSlot, otherSection, oldTeacher, "boşlukları_doldur2_case2_eeww", True)
                                        AppState(newSlot, otherSection, oldTeacher, 1, True, ScheduleData.Branches(otherSection).Aliases(newSlot), "boşlukları_doldur2_case2_ffgk", partner)
                                        ' Both writes into sectionIndex use oldTeacher and
                                        ' partner, with sectionIndex's own Aliases.
                                        AppState(oldSlot, sectionIndex, oldTeacher, 2, True, ScheduleData.Branches(sectionIndex).Aliases(oldSlot), "boşlukları_doldur2_case2_ggkl", partner)
                                        AppState(oldSlot + 1, sectionIndex, oldTeacher, 2, False, ScheduleData.Branches(sectionIndex).Aliases(oldSlot + 1), "boşlukları_doldur2_case2_hfbm", partner)
                                        TryRelocateClassHour = True
                                        GoTo çıkış
                                    End If
                                End If
                            End If
                        End If
                    Next
            End Select
        Next
çıkış:

        ' Holds False unless a move completed.
        Return TryRelocateClassHour
    End Function

    ''' <summary>
    ''' Swaps within one section: finds a single-hour slot held by another teacher where
    ''' teacherIndex has no conflict. It moves that teacher's hour to a slot the teacher and section
    ''' can take, and gives the original slot to teacherIndex. Returns True after the first such
    ''' move, otherwise False.
    ''' </summary>
    Public Function TryResolveTeacherConflict(ByVal teacherIndex As Integer, ByVal sectionIndex As Integer, ByVal lessonId As Integer) As Boolean
        TryResolveTeacherConflict = False

        ' Passed to CheckTeacherConflict as its message argument.
        Dim message As String = "lkj_258"

        Dim slot As Integer
        Dim freeSlot As Integer
        Dim newSlot As Integer
        Dim otherTeacher As Integer

        For slot = 0 To ScheduleData.Week.Count - 1
            ' Only single-hour cells not already held by teacherIndex are candidates for swapping.
            If ScheduleData.Branches(sectionIndex).Keys(slot) = 1 Then
                If Not ScheduleData.Branches(sectionIndex).Weights(slot) = teacherIndex Then
                    ' teacherIndex must pass the conflict check at this slot before the current
                    ' teacher is asked to move.
                    If CheckTeacherConflict(slot, slot, teacherIndex, "jfjga_89?", message) Then
                        otherTeacher = ScheduleData.Branches(sectionIndex).Weights(slot)
                        For freeSlot = 0 To ScheduleData.Week.Count - 1
                            ' freeSlot runs over the whole week, and the first slot where
                            ' otherTeacher passes CheckTeacherConflict and the section accepts it
                            ' is used.
                            If CheckTeacherConflict(freeSlot, freeSlot, otherTeacher, "jhdf_54", message) Then
                                If IsSlotAvailable(freeSlot, freeSlot, sectionIndex, "nn.pp.ss", otherTeacher, True) Then
                                    newSlot = freeSlot

                                    ' The old cell is cleared before both new cells are written.
                                    ResetSlot(slot, sectionIndex, otherTeacher, "klop***", False)

                                    ' The displaced teacher goes to freeSlot and teacherIndex
                                    ' takes slot; both writes use the same fixed text for alias
                                    ' and tag and pass lessonId as the code.
                                    AppState(freeSlot, sectionIndex, otherTeacher, 1, True, "boşlukları_doldur_case1_WWWWW_teachers", "boşlukları_doldur_case1_WWWWW_teachers", lessonId)
                                    AppState(slot, sectionIndex, teacherIndex, 1, True, "boşlukları_doldur_case1_WWWWW_teachers", "boşlukları_doldur_case1_WWWWW_teachers", lessonId)
                                    TryResolveTeacherConflict = True
                                    GoTo ırpt
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next
ırpt:
        ' False when no pair of slot and free slot passed every check.
        Return TryResolveTeacherConflict
    End Function
    ''' <summary>
    ''' Like TryRelocateClassHour but limited to single-hour placements: a matching unlocked hour in
    ''' another section is moved to a free slot in that section, and its old slot goes to
    ''' teacherIndex with lessonId. The moved hour keeps its teacher and Steps code. The function
    ''' ends at the brk label, so its result is the last value assigned to its name.
    ''' </summary>
    Public Function TryMoveLessonToFreeSlot(ByVal teacherIndex As Integer, ByVal sectionIndex As Integer, ByVal lessonId As Integer) As Boolean

        TryMoveLessonToFreeSlot = False
        Dim candidate As Integer
        Dim otherTeacher As Integer
        Dim lessonTeacher As Integer
        Dim newSlot As Integer
        Dim otherSection As Integer
        Dim slot As Integer
        Dim otherCode As Integer
        Dim oldSlot As Integer
        Dim lessonCode As Integer

        For otherSection = 0 To ScheduleData.Plan.BranchCount - 1
            If otherSection = sectionIndex Then Continue For

            For slot = 0 To ScheduleData.Week.Count - 1

                ' Qualifies as in TryRelocateClassHour, with the extra rule that Keys must be 1,
                ' so two-hour blocks are never picked here.
                If Not ScheduleData.Branches(otherSection).Marks(slot) = True Then Continue For
                If Not ScheduleData.Branches(otherSection).Counts(slot) = ScheduleData.Assignments(teacherIndex).Row Then Continue For
                If Not ScheduleData.Branches(otherSection).Labels(slot) = ScheduleData.Teachers(ScheduleData.Assignments(teacherIndex).Hours).Subject Then Continue For
                If Not ScheduleData.Branches(otherSection).Keys(slot) = 1 Then Continue For

                ' A locked matching hour is skipped, and the scan goes on to later slots.
                If Not ScheduleData.Branches(otherSection).Locks(slot) Then

                    oldSlot = slot
                    lessonTeacher = ScheduleData.Branches(otherSection).Weights(slot)
                    ' Steps at the old slot is kept so the moved hour is written back with the
                    ' same code.
                    lessonCode = ScheduleData.Branches(otherSection).Steps(slot)

                    GoTo adf_23
                End If
            Next
            ' Reached only when no unlocked single hour matched in this section.
            Continue For
adf_23:

            ' The first candidate that passes every check wins; if none passes, the outer loop
            ' goes on to the next section.
            For candidate = 0 To ScheduleData.Week.Count - 1

                If IsSlotAvailable(candidate, candidate, otherSection, "boşlukları_doldur_case1_aaaaaaa", lessonTeacher, "Şubenin bu saati uygun değil.") Then
                    ' The conflict check is made for teacherIndex at the candidate slot, and the
                    ' lock check below reads teacherIndex's assignment at that slot.
                    If CheckTeacherConflict(candidate, candidate, teacherIndex, "bosluklar_doldur_case1", "Öğretmenin bu saati uygun değil.") Then

                        newSlot = candidate
                        otherTeacher = ScheduleData.Branches(otherSection).Weights(candidate)
                        otherCode = ScheduleData.Branches(otherSection).Steps(candidate)
                        If ScheduleData.Assignments(teacherIndex).Locks(newSlot) = False Then
                            ' The requested section must accept teacherIndex at the old slot.
                            If IsSlotAvailable(oldSlot, oldSlot, sectionIndex, "boşlukları_doldur_case1", teacherIndex, "Şubenin bu saati uygun değil.") Then
                                ' The old cell is cleared, the hour is rewritten at newSlot in the
                                ' other section, and then oldSlot is filled in the requested
                                ' section.
                                ResetSlot(oldSlot, otherSection, lessonTeacher, "boşlukları_doldur_case1_222222222", True)
                                AppState(newSlot, otherSection, lessonTeacher, 1, True, ScheduleData.Branches(otherSection).Aliases(newSlot), "boşlukları_doldur_case1_11111", lessonCode)

                                AppState(oldSlot, sectionIndex, teacherIndex, 1, True, ScheduleData.Branches(sectionIndex).Aliases(oldSlot), "boşlukları_doldur_case1_3333333", lessonId)

                                TryMoveLessonToFreeSlot = True
                                GoTo brk
                            End If
                        End If
                    End If
                End If
            Next
        Next
brk:
    End Function

    ''' <summary>
    ''' Moves a matching placement that starts a block in another section, of length 1 or 2, to new
    ''' slots in that section. It then writes one hour at the old slot into the requested section,
    ''' using the moved lesson's teacher and Steps code. Returns True after the first completed
    ''' move.
    ''' </summary>
    Public Function TryRescheduleBlockedLesson(ByVal teacherIndex As Integer, ByVal sectionIndex As Integer, ByVal lessonId As Integer) As Boolean

        TryRescheduleBlockedLesson = False

        Dim lessonCode As Integer
        Dim newSlot As Integer
        Dim otherSection As Integer
        Dim otherCode As Integer
        Dim lessonTeacher As Integer
        Dim oldSlot As Integer

        Dim otherTeacher As Integer
        Dim blockLength As System.Int16
        Dim slot As Integer
        Dim candidate As Integer


        For otherSection = 0 To ScheduleData.Plan.BranchCount - 1
            If otherSection = sectionIndex Then Continue For

            For slot = 0 To ScheduleData.Week.Count - 1

                If Not ScheduleData.Branches(otherSection).Marks(slot) = True Then Continue For
                If Not ScheduleData.Branches(otherSection).Counts(slot) = ScheduleData.Assignments(teacherIndex).Row Then Continue For
                If Not ScheduleData.Branches(otherSection).Labels(slot) = ScheduleData.Teachers(ScheduleData.Assignments(teacherIndex).Hours).Subject Then Continue For

                blockLength = ScheduleData.Branches(otherSection).Keys(slot)

                ' There is no Keys filter here: any unlocked slot flagged in BlockStarts is taken,
                ' and its Keys value picks the case.
                If ScheduleData.Branches(otherSection).BlockStarts(slot) Then
                    If Not ScheduleData.Branches(otherSection).Locks(slot) Then
                        oldSlot = slot
                        lessonTeacher = ScheduleData.Branches(otherSection).Weights(slot)
                        lessonCode = ScheduleData.Branches(otherSection).Steps(slot)
                        GoTo klm
                    End If
                End If
            Next
            Continue For
klm:
            ' Keys values other than 1 or 2 move nothing, and the search goes on to the next
            ' section.
            Select Case blockLength
                Case 1

                    For candidate = 0 To ScheduleData.Week.Count - 1
                        If IsSlotAvailable(candidate, candidate, otherSection, "boşlukları_doldur2_case1_uyt", lessonTeacher, "Şubenin bu saati uygun değil.") Then
                            If CheckTeacherConflict(candidate, candidate, teacherIndex, "boslukları_doldur2_case1_bvc", "Öğretmenin bu saati uygun değil.") Then
                                newSlot = candidate
                                otherTeacher = ScheduleData.Branches(otherSection).Weights(candidate)
                                otherCode = ScheduleData.Branches(otherSection).Steps(candidate)

                                If ScheduleData.Assignments(teacherIndex).Locks(newSlot) = False Then
                                    If IsSlotAvailable(oldSlot, oldSlot, sectionIndex, "boşlukları_doldur2_case1_gfd", lessonTeacher, "Şubenin bu saati uygun değil.") Then

                                        ResetSlot(oldSlot, otherSection, lessonTeacher, "boşlukları_doldur2_case1_lkj", True)

                                        AppState(newSlot, otherSection, lessonTeacher, 1, True, ScheduleData.Branches(otherSection).Aliases(newSlot), "boşlukları_doldur2_case1_tre", lessonCode)

                                        ' The requested section gets the old slot with
                                        ' lessonTeacher and lessonCode, not teacherIndex and
                                        ' lessonId.
                                        AppState(oldSlot, sectionIndex, lessonTeacher, 1, True, ScheduleData.Branches(sectionIndex).Aliases(oldSlot), "boşlukları_doldur2_case1_mnbv", lessonCode)

                                        TryRescheduleBlockedLesson = True
                                        GoTo dsa
                                    End If
                                End If
                            End If
                        End If
                    Next
                ' A two-hour block needs both target slots available in the other section.
                Case 2

                    ' Stops at Count - 2 so that candidate + 1 is a valid slot.
                    For candidate = 0 To ScheduleData.Week.Count - 2
                        If IsSlotAvailable(candidate, candidate + 1, otherSection, "boşlukları_doldur2_case1_dsa", lessonTeacher, "Şubenin bu saati uygun değil.") Then
                            ' The second target slot is also checked on its own.
                            If IsSlotAvailable(candidate + 1, candidate + 1, otherSection, "boşlukları_doldur2_case1_şlk", lessonTeacher, "Şubenin bu saati uygun değil.") Then
                                If CheckTeacherConflict(candidate, candidate + 1, teacherIndex, "boslukları_doldur2_case1_jhy", "Öğretmenin bu saati uygun değil.") Then
                                    newSlot = candidate
                                    otherTeacher = ScheduleData.Branches(otherSection).Weights(candidate)
                                    otherCode = ScheduleData.Branches(otherSection).Steps(candidate)
                                    ' Only the first target slot's lock is read from
                                    ' teacherIndex's assignment.
                                    If ScheduleData.Assignments(teacherIndex).Locks(newSlot) = False Then

                                        ' Only the old starting slot is checked in the requested
                                        ' section, since one hour is written there.
                                        If IsSlotAvailable(oldSlot, oldSlot, sectionIndex, "boşlukları_doldur2_case1_loe", lessonTeacher, "Şubenin bu saati uygun değil.") Then

                                            ' Both old slots are cleared and the block is
                                            ' rewritten at newSlot and newSlot + 1, with True and
                                            ' False marking its start; then one hour goes to the
                                            ' requested section at oldSlot.
                                            ResetSlot(oldSlot, otherSection, lessonTeacher, "boşlukları_doldur2_case1_ghop", False)
                                            ResetSlot(oldSlot + 1, otherSection, lessonTeacher, "boşlukları_doldur2_case1_ccqq", True)

                                            AppState(newSlot, otherSection, lessonTeacher, 2, True, ScheduleData.Branches(otherSection).Aliases(newSlot), "boşlukları_doldur2_case1_llzz", lessonCode)
                                            AppState(newSlot + 1, otherSection, lessonTeacher, 2, False, ScheduleData.Branches(otherSection).Aliases(newSlot + 1), "boşlukları_doldur2_case1_olza", lessonCode)

                                            AppState(oldSlot, sectionIndex, lessonTeacher, 1, True, ScheduleData.Branches(sectionIndex).Aliases(oldSlot), "boşlukları_doldur2_case1_ghpğ", lessonCode)

                                            TryRescheduleBlockedLesson = True
                                            GoTo dsa
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
            End Select
        Next
dsa:
    End Function

    ''' <summary>
    ''' Swaps two single-hour cells inside another section so that a slot held by an assignment
    ''' sharing teacherIndex's Hours value is freed for teacherIndex in the requested section. The
    ''' first cell is the first marked single-hour slot whose assignment has the same Hours value.
    ''' The second is any marked single-hour slot whose assignment has a different one.
    ''' </summary>
    Public Function TryReorganiseLessons(ByVal teacherIndex As Integer, ByVal sectionIndex As Integer, ByVal lessonId As Integer) As Boolean
        TryReorganiseLessons = False
        Dim firstSlot As Integer
        Dim secondSlot As Integer
        Dim firstCode As Integer
        Dim firstTeacher As Integer
        Dim secondTeacher As Integer
        Dim secondCode As Integer
        Dim otherSection As Integer
        Dim slot As Integer
        Dim candidate As Integer
        Dim caller As String = "re_organise_case1"
        For otherSection = 0 To ScheduleData.Plan.BranchCount - 1
            If otherSection = sectionIndex Then Continue For

            For slot = 0 To ScheduleData.Week.Count - 1
                If Not ScheduleData.Branches(otherSection).Marks(slot) = True Then Continue For
                ' Weights at the slot is used as an index into Assignments, and that assignment's
                ' Hours is compared with teacherIndex's.
                If Not ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(slot)).Hours = ScheduleData.Assignments(teacherIndex).Hours Then Continue For
                If Not ScheduleData.Branches(otherSection).Keys(slot) = 1 Then Continue For

                firstSlot = slot
                firstTeacher = ScheduleData.Branches(otherSection).Weights(slot)
                firstCode = ScheduleData.Branches(otherSection).Steps(slot)
                GoTo klmn
            Next
            ' No first cell in this section, so the next section is tried.
            Continue For

klmn:
            For candidate = 0 To ScheduleData.Week.Count - 1
                If Not ScheduleData.Branches(otherSection).Marks(candidate) = True Then Continue For
                ' Skipping equal Hours values keeps the second cell apart from the first, so
                ' secondSlot never equals firstSlot.
                If ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(candidate)).Hours = ScheduleData.Assignments(teacherIndex).Hours Then Continue For
                If Not ScheduleData.Branches(otherSection).Keys(candidate) = 1 Then Continue For

                secondSlot = candidate
                secondTeacher = ScheduleData.Branches(otherSection).Weights(candidate)
                secondCode = ScheduleData.Branches(otherSection).Steps(candidate)

                ' The first cell's lesson will move to secondSlot, and the check there is made for
                ' teacherIndex, whose assignment shares the Hours value with firstTeacher's.
                ' Example: with firstSlot 3 and secondSlot 7, teacherIndex must pass at 7 and
                ' secondTeacher at 3.
                If CheckTeacherConflict(secondSlot, secondSlot, teacherIndex, caller, "Öğretmenin bu saati uygun değil.") Then
                    If CheckTeacherConflict(firstSlot, firstSlot, secondTeacher, caller, "Öğretmenin bu saati uygun değil.") Then

                        ' The requested section must accept teacherIndex at firstSlot.
                        If IsSlotAvailable(firstSlot, firstSlot, sectionIndex, caller & "_qqqqqqqqq", teacherIndex, "Şubenin bu saati uygun değil.") Then

                            ' Both cells are cleared before the swapped lessons are written, and
                            ' each lesson keeps its own Steps code.
                            ResetSlot(firstSlot, otherSection, firstTeacher, "re_organise_case1_cvb", True)

                            ResetSlot(secondSlot, otherSection, secondTeacher, "re_organise_case1_asd", True)

                            AppState(secondSlot, otherSection, firstTeacher, 1, True, ScheduleData.Branches(otherSection).Aliases(secondSlot), "re_organise_case1_zxc", firstCode)

                            AppState(firstSlot, otherSection, secondTeacher, 1, True, ScheduleData.Branches(otherSection).Aliases(firstSlot), "re_organise_case1_fgh", secondCode)
                            ' teacherIndex takes firstSlot in the requested section with lessonId,
                            ' using the other section's Aliases at that slot.
                            AppState(firstSlot, sectionIndex, teacherIndex, 1, True, ScheduleData.Branches(otherSection).Aliases(firstSlot), "re_organise_case1_fgh", lessonId)
                            TryReorganiseLessons = True
                            GoTo rt
                        End If
                    End If
                End If
            Next
        Next
rt:
    End Function
End Class
