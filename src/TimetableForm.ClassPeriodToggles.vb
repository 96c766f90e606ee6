' Handles two groups of events on the timetable form: period buttons that switch one period on or
' off for the chosen class on all five weekdays, and key and focus events for the twenty
' four-character entry boxes. A period handler needs a class chosen in BranchComboBox2. It forces
' Plan.MaxLoad to 10, reads that class's Active flags in ScheduleData, writes the whole period
' column back through UpdateBranchField and repaints the matching SlotButtons. The entry boxes
' form a chain. A KeyPress on a full box moves focus to the next box, and GotFocus selects that
' box's text so that new typing replaces it.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds one Boolean per slot. Flags stays Nothing until Initialize runs, so reading it before
    ''' then has no array to index.
    ''' </summary>
    Public Structure FlagTable
        Dim Flags As Boolean()

        ''' <summary>
        ''' ReDim without Preserve gives 50 elements, indexes 0 to 49, all False, and drops any
        ''' earlier contents, so calling it again clears every flag.
        ''' </summary>
        Public Sub Initialize()
            ReDim Me.Flags(49)
        End Sub
    End Structure

    ''' <summary>
    ''' A Short value with two Boolean marks per slot. As a Structure it is copied on assignment, so
    ''' a change made to a copy does not reach an element stored in an array.
    ''' </summary>
    Private Structure SlotState
        Dim Value As Short
        Dim IsMarked As Boolean
        Dim IsLocked As Boolean
    End Structure
    ''' <summary>
    ''' Three Short fields declared on one line with colon separators; all are 0 in a new instance.
    ''' </summary>
    Private Structure Position : Dim Row As Short : Dim Column As Short : Dim Offset As Short : End Structure

    ''' <summary>
    ''' Toggles period 3 for the chosen class on all five weekdays at once. A flag sits at dayIndex
    ''' * MaxLoad + 3, so with 10 periods a day the flags are 3, 13, 23, 33 and 43.
    ''' </summary>
    Private Sub RefreshSlotColors3(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodButton3.Click
        ' A SelectedIndex of -1 means no class is chosen, so there is no Branches row to read or
        ' update.
        If Me.BranchComboBox2.SelectedIndex = -1 Then Exit Sub
        ' Becomes True if period 3 is set on at least one day. One set day is enough to make the
        ' click clear the whole column, so a week with mixed days ends up all off, not all on.
        Dim found As Boolean = False
        ' Every handler writes 10 to MaxLoad before computing any index. The flag table
        ' (Flags(49), i.e. 5 days x 10 periods) only fits that value, and code elsewhere that
        ' reads MaxLoad sees 10 after any click.
        ScheduleData.Plan.MaxLoad = 10 : Dim branchIndex As Int16 : branchIndex = Me.BranchComboBox2.SelectedIndex
        Dim dayIndex As Int16
        ' Exit For stops at the first day whose flag is set, so at most five flags are read and
        ' the later days are not checked.
        For dayIndex = 0 To 4 : With ScheduleData.Branches(branchIndex)
            If .Active(dayIndex * ScheduleData.Plan.MaxLoad + 3) Then found = True : Exit For
        End With : Next
        ' Cleared case: each day's flag is written as the text False, which is what CStr gives for
        ' a Boolean. Each button is painted QBColor(1), blue in the classic 16-colour palette.
        If found Then
            For dayIndex = 0 To 4
                ' The button index is one above the flag index. For day 2 the flag is 2 * 10 + 3 =
                ' 23 and the button painted is SlotButtons(24).
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 3, CStr(False)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 4).BackColor = ColorTranslator.FromOle(QBColor(1))
            Next
        Else
            ' Set case: no day had the flag, so all five are written as True and painted
            ' QBColor(14), light yellow in the same palette.
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 3, CStr(True)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 4).BackColor = ColorTranslator.FromOle(QBColor(14))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as period 3 but for period 4. The flags are 4, 14, 24, 34 and 44, and the
    ''' buttons painted are 5, 15, 25, 35 and 45.
    ''' </summary>
    Private Sub RefreshSlotColors4(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodButton4.Click
        ' Returns before MaxLoad is touched, so with no class chosen the click changes neither
        ' data nor colours.
        If Me.BranchComboBox2.SelectedIndex = -1 Then Exit Sub
        Dim found As Boolean = False
        ScheduleData.Plan.MaxLoad = 10 : Dim branchIndex As Int16 : branchIndex = Me.BranchComboBox2.SelectedIndex
        Dim dayIndex As Int16
        For dayIndex = 0 To 4 : With ScheduleData.Branches(branchIndex)
            If .Active(dayIndex * ScheduleData.Plan.MaxLoad + 4) Then found = True : Exit For
        End With : Next
        ' If period 4 is set on any day the whole column is cleared, otherwise it is set, so after
        ' a click all five days always agree.
        If found Then
            For dayIndex = 0 To 4
                ' UpdateBranchField receives the class Title, the flag index and the new state as
                ' text. The button recolour follows in the same statement, once per day.
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 4, CStr(False)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 5).BackColor = ColorTranslator.FromOle(QBColor(1))
            Next
        Else
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 4, CStr(True)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 5).BackColor = ColorTranslator.FromOle(QBColor(14))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Period 5 toggle. The flags are 5, 15, 25, 35 and 45, and the buttons painted are 6, 16, 26,
    ''' 36 and 46.
    ''' </summary>
    Private Sub RefreshSlotColors5(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodButton5.Click
        If Me.BranchComboBox2.SelectedIndex = -1 Then Exit Sub
        Dim found As Boolean = False
        ScheduleData.Plan.MaxLoad = 10 : Dim branchIndex As Int16 : branchIndex = Me.BranchComboBox2.SelectedIndex
        Dim dayIndex As Int16
        For dayIndex = 0 To 4 : With ScheduleData.Branches(branchIndex)
            If .Active(dayIndex * ScheduleData.Plan.MaxLoad + 5) Then found = True : Exit For
        End With : Next
        ' A single set day among the five is enough to choose the clearing branch.
        If found Then
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 5, CStr(False)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 6).BackColor = ColorTranslator.FromOle(QBColor(1))
            Next
        Else
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 5, CStr(True)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 6).BackColor = ColorTranslator.FromOle(QBColor(14))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Period 6 toggle. The flags are 6, 16, 26, 36 and 46, and the buttons painted are 7, 17, 27,
    ''' 37 and 47.
    ''' </summary>
    Private Sub RefreshSlotColors6(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodButton6.Click
        If Me.BranchComboBox2.SelectedIndex = -1 Then Exit Sub
        Dim found As Boolean = False
        ScheduleData.Plan.MaxLoad = 10 : Dim branchIndex As Int16 : branchIndex = Me.BranchComboBox2.SelectedIndex
        Dim dayIndex As Int16
        For dayIndex = 0 To 4 : With ScheduleData.Branches(branchIndex)
            If .Active(dayIndex * ScheduleData.Plan.MaxLoad + 6) Then found = True : Exit For
        End With : Next
        If found Then
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 6, CStr(False)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 7).BackColor = ColorTranslator.FromOle(QBColor(1))
            Next
        Else
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 6, CStr(True)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 7).BackColor = ColorTranslator.FromOle(QBColor(14))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Period 7 toggle. The flags are 7, 17, 27, 37 and 47, and the buttons painted are 8, 18, 28,
    ''' 38 and 48.
    ''' </summary>
    Private Sub RefreshSlotColors7(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodButton7.Click
        If Me.BranchComboBox2.SelectedIndex = -1 Then Exit Sub
        Dim found As Boolean = False
        ScheduleData.Plan.MaxLoad = 10 : Dim branchIndex As Int16 : branchIndex = Me.BranchComboBox2.SelectedIndex
        Dim dayIndex As Int16
        For dayIndex = 0 To 4 : With ScheduleData.Branches(branchIndex)
            If .Active(dayIndex * ScheduleData.Plan.MaxLoad + 7) Then found = True : Exit For
        End With : Next
        If found Then
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 7, CStr(False)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 8).BackColor = ColorTranslator.FromOle(QBColor(1))
            Next
        Else
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 7, CStr(True)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 8).BackColor = ColorTranslator.FromOle(QBColor(14))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Period 8 toggle. The flags are 8, 18, 28, 38 and 48, and the buttons painted are 9, 19, 29,
    ''' 39 and 49.
    ''' </summary>
    Private Sub RefreshSlotColors8(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodButton8.Click
        If Me.BranchComboBox2.SelectedIndex = -1 Then Exit Sub
        Dim found As Boolean = False
        ScheduleData.Plan.MaxLoad = 10 : Dim branchIndex As Int16 : branchIndex = Me.BranchComboBox2.SelectedIndex
        Dim dayIndex As Int16
        For dayIndex = 0 To 4 : With ScheduleData.Branches(branchIndex)
            If .Active(dayIndex * ScheduleData.Plan.MaxLoad + 8) Then found = True : Exit For
        End With : Next
        If found Then
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 8, CStr(False)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 9).BackColor = ColorTranslator.FromOle(QBColor(1))
            Next
        Else
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 8, CStr(True)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 9).BackColor = ColorTranslator.FromOle(QBColor(14))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Period 9 toggle. The flags are 9, 19, 29, 39 and 49, and the buttons painted are 10, 20, 30,
    ''' 40 and 50. Day 4's flag, 49, is the highest index a 5 x 10 table holds.
    ''' </summary>
    Private Sub RefreshSlotColors9(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodButton9.Click
        If Me.BranchComboBox2.SelectedIndex = -1 Then Exit Sub
        Dim found As Boolean = False
        ' MaxLoad is the stride between days in every index below. With any other value the
        ' positions would shift; for example, MaxLoad 8 would put day 4's period 9 flag at 41
        ' instead of 49.
        ScheduleData.Plan.MaxLoad = 10 : Dim branchIndex As Int16 : branchIndex = Me.BranchComboBox2.SelectedIndex
        Dim dayIndex As Int16
        For dayIndex = 0 To 4 : With ScheduleData.Branches(branchIndex)
            If .Active(dayIndex * ScheduleData.Plan.MaxLoad + 9) Then found = True : Exit For
        End With : Next
        If found Then
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 9, CStr(False)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 10).BackColor = ColorTranslator.FromOle(QBColor(1))
            Next
        Else
            For dayIndex = 0 To 4
                UpdateBranchField(ScheduleData.Branches(branchIndex).Title, dayIndex * ScheduleData.Plan.MaxLoad + 9, CStr(True)) : Me.SlotButtons(dayIndex * ScheduleData.Plan.MaxLoad + 10).BackColor = ColorTranslator.FromOle(QBColor(14))
            Next
        End If
    End Sub

    Private Sub HandleLoad(ByVal sender As Object, e As System.EventArgs) Handles LoadTrigger.CausesValidationChanged

    End Sub
    ''' <summary>
    ''' KeyPress is raised before the typed character reaches Text. A length of 4 therefore means
    ''' the box was already full, and that keystroke moves focus on to EntryMask20.
    ''' </summary>
    Private Sub AdvanceFromSegment1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask01.KeyPress
        If Len(Me.EntryMask01.Text) = 4 Then Me.EntryMask20.Focus()
    End Sub
    ''' <summary>
    ''' Typing order is EntryMask01, then EntryMask20, then 02, 03 and on up to 19. The segment
    ''' numbers in the handler names follow that order, not the control names.
    ''' </summary>
    Private Sub AdvanceFromSegment2(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask20.KeyPress
        If Len(Me.EntryMask20.Text) = 4 Then Me.EntryMask02.Focus()
    End Sub
    ''' <summary>
    ''' The same rule holds all along the chain: focus moves when a key is pressed in a box that
    ''' already holds four characters.
    ''' </summary>
    Private Sub AdvanceFromSegment3(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask02.KeyPress
        If Len(Me.EntryMask02.Text) = 4 Then Me.EntryMask03.Focus()
    End Sub
    Private Sub AdvanceFromSegment4(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask03.KeyPress
        If Len(Me.EntryMask03.Text) = 4 Then Me.EntryMask04.Focus()
    End Sub
    Private Sub AdvanceFromSegment5(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask04.KeyPress
        If Len(Me.EntryMask04.Text) = 4 Then Me.EntryMask05.Focus()
    End Sub
    Private Sub AdvanceFromSegment6(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask05.KeyPress
        If Len(Me.EntryMask05.Text) = 4 Then Me.EntryMask06.Focus()
    End Sub
    Private Sub AdvanceFromSegment7(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask06.KeyPress
        If Len(Me.EntryMask06.Text) = 4 Then Me.EntryMask07.Focus()
    End Sub
    Private Sub AdvanceFromSegment8(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask07.KeyPress
        If Len(Me.EntryMask07.Text) = 4 Then Me.EntryMask08.Focus()
    End Sub
    Private Sub AdvanceFromSegment9(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask08.KeyPress
        If Len(Me.EntryMask08.Text) = 4 Then Me.EntryMask09.Focus()
    End Sub
    Private Sub AdvanceFromSegment10(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask09.KeyPress
        If Len(Me.EntryMask09.Text) = 4 Then Me.EntryMask10.Focus()
    End Sub
    ''' <summary>
    ''' Len counts every character in Text, so any four characters in the box trigger the move,
    ''' whatever they are.
    ''' </summary>
    Private Sub AdvanceFromSegment11(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask10.KeyPress
        If Len(Me.EntryMask10.Text) = 4 Then Me.EntryMask11.Focus()
    End Sub
    Private Sub AdvanceFromSegment12(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask11.KeyPress
        If Len(Me.EntryMask11.Text) = 4 Then Me.EntryMask12.Focus()
    End Sub
    Private Sub AdvanceFromSegment13(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask12.KeyPress
        If Len(Me.EntryMask12.Text) = 4 Then Me.EntryMask13.Focus()
    End Sub
    Private Sub AdvanceFromSegment14(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask13.KeyPress
        If Len(Me.EntryMask13.Text) = 4 Then Me.EntryMask14.Focus()
    End Sub
    Private Sub AdvanceFromSegment15(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask14.KeyPress
        If Len(Me.EntryMask14.Text) = 4 Then Me.EntryMask15.Focus()
    End Sub
    Private Sub AdvanceFromSegment16(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask15.KeyPress
        If Len(Me.EntryMask15.Text) = 4 Then Me.EntryMask16.Focus()
    End Sub
    Private Sub AdvanceFromSegment17(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask16.KeyPress
        If Len(Me.EntryMask16.Text) = 4 Then Me.EntryMask17.Focus()
    End Sub
    Private Sub AdvanceFromSegment18(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask17.KeyPress
        If Len(Me.EntryMask17.Text) = 4 Then Me.EntryMask18.Focus()
    End Sub
    Private Sub AdvanceFromSegment19(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask18.KeyPress
        If Len(Me.EntryMask18.Text) = 4 Then Me.EntryMask19.Focus()
    End Sub
    ''' <summary>
    ''' EntryMask19 is last in the chain and this handler has an empty body, so a full final box
    ''' keeps focus.
    ''' </summary>
    Private Sub HandleSegment20KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles EntryMask19.KeyPress

    End Sub
    ''' <summary>
    ''' Selecting all the text on focus means the next keystroke replaces the box's contents.
    ''' Together with the four-character advance, typing again through a filled chain overwrites
    ''' each segment in turn.
    ''' </summary>
    Private Sub SelectSegment1Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask01.GotFocus
        Me.EntryMask01.SelectAll()
    End Sub


    ''' <summary>
    ''' Segment 10 in typing order is EntryMask09; each SelectSegment handler is named by its
    ''' position in the chain.
    ''' </summary>
    Private Sub SelectSegment10Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask09.GotFocus
        Me.EntryMask09.SelectAll()
    End Sub

    Private Sub SelectSegment11Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask10.GotFocus
        Me.EntryMask10.SelectAll()
    End Sub

    Private Sub SelectSegment12Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask11.GotFocus
        Me.EntryMask11.SelectAll()
    End Sub

    Private Sub SelectSegment13Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask12.GotFocus
        Me.EntryMask12.SelectAll()
    End Sub

    Private Sub SelectSegment14Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask13.GotFocus
        Me.EntryMask13.SelectAll()
    End Sub

    Private Sub SelectSegment15Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask14.GotFocus
        Me.EntryMask14.SelectAll()
    End Sub

    Private Sub SelectSegment16Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask15.GotFocus
        Me.EntryMask15.SelectAll()
    End Sub

    Private Sub SelectSegment17Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask16.GotFocus
        Me.EntryMask16.SelectAll()
    End Sub

    Private Sub SelectSegment18Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask17.GotFocus
        Me.EntryMask17.SelectAll()
    End Sub

    Private Sub SelectSegment19Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask18.GotFocus
        Me.EntryMask18.SelectAll()
    End Sub

    ''' <summary>
    ''' Segment 2 is EntryMask20, in line with the KeyPress chain where EntryMask01 hands focus to
    ''' EntryMask20.
    ''' </summary>
    Private Sub SelectSegment2Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask20.GotFocus
        Me.EntryMask20.SelectAll()
    End Sub

    ''' <summary>
    ''' Segment 20 is EntryMask19, the end of the chain, whose KeyPress moves focus nowhere.
    ''' </summary>
    Private Sub SelectSegment20Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask19.GotFocus
        Me.EntryMask19.SelectAll()
    End Sub
    ''' <summary>
    ''' Segment 3 is EntryMask02, reached from EntryMask20 when that box is full.
    ''' </summary>
    Private Sub SelectSegment3Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask02.GotFocus
        Me.EntryMask02.SelectAll()
    End Sub

    Private Sub SelectSegment4Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask03.GotFocus
        Me.EntryMask03.SelectAll()
    End Sub

    Private Sub SelectSegment5Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask04.GotFocus
        Me.EntryMask04.SelectAll()
    End Sub

    Private Sub SelectSegment6Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask05.GotFocus
        Me.EntryMask05.SelectAll()
    End Sub

    Private Sub SelectSegment7Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask06.GotFocus
        Me.EntryMask06.SelectAll()
    End Sub

    Private Sub SelectSegment8Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask07.GotFocus
        Me.EntryMask07.SelectAll()
    End Sub

    Private Sub SelectSegment9Text(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryMask08.GotFocus
        Me.EntryMask08.SelectAll()
    End Sub

End Class
