' Click and checkbox handlers of the timetable form that switch availability slots for the
' selected teacher or branch, and that repaint the matching buttons. Slots are a flat index laid
' out in groups of ten, and slot i is always painted on button i + 1. The block handlers switch
' ten consecutive slots, and the slot handlers switch one position across five groups at stride
' MaxLoad. Every toggle uses one rule: if any slot in its set is on, all are turned off; otherwise
' all are turned on. New values go through UpdateTeacherField or UpdateBranchField, and the
' colours (yellow for on, blue for off) are painted directly, while the two checkbox handlers
' redraw every entry button from the branch data.
Option Strict Off
Option Explicit On
Partial Friend Class TimetableForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Rebuilds the caption and colour of every entry button from the selected branch when
	''' OptionCheckBox4 changes. The caption depends on both option boxes: both checked gives name,
	''' line break, label; only box 4 gives the name; only box 3 gives the label; neither leaves it
	''' blank. The colour ignores the boxes and follows Active alone.
	''' </summary>
	Private Sub RefreshEntryText(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionCheckBox4.CheckedChanged
		' With no entry selected, Branches cannot be indexed, so the buttons keep whatever they
		' last showed.
		If BranchComboBox2.SelectedIndex = -1 Then Exit Sub
		Dim kk As Short
		' Slot kk is drawn on button kk + 1 because the button array starts at 1. SlotButtons must
		' therefore hold items 1 through Week.Count.
		For kk = 0 To ScheduleData.Week.Count - 1
			' Clearing first means an unmarked slot, or a marked slot with both boxes unchecked,
			' ends with no caption instead of a stale one from the previous redraw.
			SlotButtons.Item(kk + 1).Text = ""
			' Marks decides only whether any caption is shown, and Active alone drives the colour
			' below, so a slot can be yellow with no text.
			If ScheduleData.Branches(BranchComboBox2.SelectedIndex).Marks(kk) Then
				' The three conditions exclude each other, so at most one assignment runs per
				' slot. Example: box 4 checked, box 3 unchecked, slot 2 marked → button 3 shows
				' Names(2) only.
				If OptionCheckBox4.Checked = True And OptionCheckBox3.Checked = True Then
					' vbCrLf puts the name and the label on separate lines of the button.
					SlotButtons.Item(kk + 1).Text = ScheduleData.Branches(BranchComboBox2.SelectedIndex).Names(kk) & vbCrLf & ScheduleData.Branches(BranchComboBox2.SelectedIndex).Labels(kk)
				End If
				If OptionCheckBox4.Checked = True And OptionCheckBox3.Checked = False Then
					SlotButtons.Item(kk + 1).Text = ScheduleData.Branches(BranchComboBox2.SelectedIndex).Names(kk)
				End If
				If OptionCheckBox4.Checked = False And OptionCheckBox3.Checked = True Then
					SlotButtons.Item(kk + 1).Text = ScheduleData.Branches(BranchComboBox2.SelectedIndex).Labels(kk)
				End If
			End If
			
			' In the QBColor palette 14 is yellow and 1 is blue, and FromOle turns that value into
			' a Color. The toggle handlers below use the same pair for on and off, so a redraw and
			' a toggle paint alike.
			If (ScheduleData.Branches(BranchComboBox2.SelectedIndex).Active(kk)) Then
				SlotButtons.Item(kk + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Else
				SlotButtons.Item(kk + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			End If
		Next kk
	End Sub
	
	''' <summary>
	''' Runs the same full redraw when OptionCheckBox3 changes, so a change to either box refreshes
	''' the captions and colours from the current state of both boxes.
	''' </summary>
	Private Sub RefreshEntryTextAndColor(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionCheckBox3.CheckedChanged
		' Same guard as above: with no branch selected, nothing is redrawn.
		If BranchComboBox2.SelectedIndex = -1 Then Exit Sub
		Dim ij As Short
		' The range follows Week.Count, not the fixed indices 10 to 49 that the toggle handlers
		' below address.
		For ij = 0 To ScheduleData.Week.Count - 1
			SlotButtons.Item(ij + 1).Text = ""
			If ScheduleData.Branches(BranchComboBox2.SelectedIndex).Marks(ij) Then
				If OptionCheckBox4.Checked = True And OptionCheckBox3.Checked = True Then
					SlotButtons.Item(ij + 1).Text = ScheduleData.Branches(BranchComboBox2.SelectedIndex).Names(ij) & vbCrLf & ScheduleData.Branches(BranchComboBox2.SelectedIndex).Labels(ij)
				End If
				If OptionCheckBox4.Checked = True And OptionCheckBox3.Checked = False Then
					SlotButtons.Item(ij + 1).Text = ScheduleData.Branches(BranchComboBox2.SelectedIndex).Names(ij)
				End If
				If OptionCheckBox4.Checked = False And OptionCheckBox3.Checked = True Then
					SlotButtons.Item(ij + 1).Text = ScheduleData.Branches(BranchComboBox2.SelectedIndex).Labels(ij)
				End If
			End If
			
			If (ScheduleData.Branches(BranchComboBox2.SelectedIndex).Active(ij)) Then
				SlotButtons.Item(ij + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Else
				SlotButtons.Item(ij + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			End If
		Next ij
	End Sub
	
	Private Sub EmptyHandler(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles agv.ClientSizeChanged
		
	End Sub
	
	''' <summary>
	''' Switches teacher slots 10 to 19 as one set and repaints buttons 11 to 20. Example: only
	''' Flags(15) set → d becomes True → all ten are passed as False and painted blue; a second
	''' click then finds none set and turns all ten on.
	''' </summary>
	Private Sub ShowGroupFirstBlock(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apu.Click
		' With no teacher selected there is no Teachers entry to read, so the click is ignored.
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		' MaxLoad is overwritten with 10 on every click although this method never reads it; the
		' slot handlers below use that value as their stride.
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		' Exit For stops at the first set flag, because d only records whether any flag is set,
		' not how many.
		For k = 0 To 9
			If ScheduleData.Teachers(selected).Flags(k + 10) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 9
				' The new value goes through UpdateTeacherField with the teacher's Subject and the
				' slot index, and Flags is only read here. The colour on the next line is painted
				' whatever that call does.
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(10 + kk), False)
				' Slot 10 + kk sits on button 11 + kk, the same one-based offset used throughout.
				ButtonGroup.Item(11 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 9
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(10 + kk), True)
				ButtonGroup.Item(11 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Same toggle for teacher slots 20 to 29 on buttons 21 to 30. Example: Flags 20 through 29 all
	''' False → d stays False → each is passed as True and painted yellow.
	''' </summary>
	Private Sub ShowGroupSecondBlock(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apv.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 9
			If ScheduleData.Teachers(selected).Flags(k + 20) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 9
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(20 + kk), False)
				ButtonGroup.Item(21 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 9
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(20 + kk), True)
				ButtonGroup.Item(21 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Same toggle for teacher slots 30 to 39 on buttons 31 to 40.
	''' </summary>
	Private Sub ShowGroupThirdBlock(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apw.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 9
			If ScheduleData.Teachers(selected).Flags(k + 30) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 9
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(30 + kk), False)
				ButtonGroup.Item(31 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 9
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(30 + kk), True)
				ButtonGroup.Item(31 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Same toggle for teacher slots 40 to 49 on buttons 41 to 50. These are the highest indices
	''' any handler here uses, so Flags needs at least 50 entries and ButtonGroup items up to 50.
	''' </summary>
	Private Sub ShowGroupFourthBlock(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apx.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 9
			If ScheduleData.Teachers(selected).Flags(k + 40) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 9
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(40 + kk), False)
				ButtonGroup.Item(41 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 9
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(40 + kk), True)
				ButtonGroup.Item(41 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Class-side counterpart of the block switch. It reads Branches w, writes through
	''' UpdateBranchField on c, and colours SlotButtons. It covers slots 10 to 19, on buttons 11 to
	''' 20, with the same rule that any set slot clears the block.
	''' </summary>
	Private Sub ShowEntryFirstBlock(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apz.Click
		' The guard checks the branch combo box because Branches is indexed by its selection, not
		' by the teacher selection.
		If BranchComboBox2.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		' As in the teacher handlers, MaxLoad is reset to 10 here but not read.
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = BranchComboBox2.SelectedIndex
		For k = 0 To 9
			' Active is the array RefreshEntryText colours by. The colours painted below match a
			' later redraw only if UpdateBranchField stores the new value there.
			If ScheduleData.Branches(selected).Active(k + 10) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 9
				' Title is the first argument here, where the teacher handlers pass Subject.
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(10 + kk), False)
				SlotButtons.Item(11 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 9
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(10 + kk), True)
				SlotButtons.Item(11 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Same toggle for branch slots 20 to 29 on SlotButtons 21 to 30. Example: only Active(27) set
	''' → all ten are passed as False and painted blue.
	''' </summary>
	Private Sub ShowEntrySecondBlock(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles aqa.Click
		If BranchComboBox2.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = BranchComboBox2.SelectedIndex
		For k = 0 To 9
			If ScheduleData.Branches(selected).Active(k + 20) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 9
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(20 + kk), False)
				SlotButtons.Item(21 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 9
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(20 + kk), True)
				SlotButtons.Item(21 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Same toggle for branch slots 30 to 39 on SlotButtons 31 to 40.
	''' </summary>
	Private Sub ShowEntryThirdBlock(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles aqb.Click
		If BranchComboBox2.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = BranchComboBox2.SelectedIndex
		For k = 0 To 9
			If ScheduleData.Branches(selected).Active(k + 30) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 9
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(30 + kk), False)
				SlotButtons.Item(31 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 9
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(30 + kk), True)
				SlotButtons.Item(31 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Same toggle for branch slots 40 to 49 on SlotButtons 41 to 50, so Active needs at least 50
	''' entries and SlotButtons items up to 50, whatever Week.Count is.
	''' </summary>
	Private Sub ShowEntryFourthBlock(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles aqc.Click
		If BranchComboBox2.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = BranchComboBox2.SelectedIndex
		For k = 0 To 9
			If ScheduleData.Branches(selected).Active(k + 40) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 9
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(40 + kk), False)
				SlotButtons.Item(41 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 9
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(40 + kk), True)
				SlotButtons.Item(41 + kk).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Switches one position across five groups instead of a run: index k * MaxLoad + s for k 0 to
	''' 4. With MaxLoad 10 and s = 0 the slots are 0, 10, 20, 30, 40 and the buttons 1, 11, 21, 31,
	''' 41, with the same any-set-clears rule across those five.
	''' </summary>
	Private Sub ShowGroupSlot0(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apl.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		' Here MaxLoad is the stride, so setting it just before the loops keeps any other stored
		' value from shifting the indices; with 10, the largest index is 40 + s.
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 4
			If ScheduleData.Teachers(selected).Flags(k * ScheduleData.Plan.MaxLoad + 0) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 0), False)
				' Button kk * 10 + 1 pairs with slot kk * 10 + 0, the usual offset of one.
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 0), True)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Position 1: slots 1, 11, 21, 31, 41 on buttons 2, 12, 22, 32, 42.
	''' </summary>
	Private Sub ShowGroupSlot1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apm.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 4
			' Example: only Flags(31) set → d becomes True at k = 3 → all five are passed as False
			' and painted blue.
			If ScheduleData.Teachers(selected).Flags(k * ScheduleData.Plan.MaxLoad + 1) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 1), False)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 2).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 1), True)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 2).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Position 2: slots 2, 12, 22, 32, 42 on buttons 3, 13, 23, 33, 43.
	''' </summary>
	Private Sub ShowGroupSlot2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apn.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 4
			If ScheduleData.Teachers(selected).Flags(k * ScheduleData.Plan.MaxLoad + 2) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 2), False)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 3).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 2), True)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 3).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Position 3: slots 3, 13, 23, 33, 43 on buttons 4, 14, 24, 34, 44.
	''' </summary>
	Private Sub ShowGroupSlot3(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apo.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 4
			If ScheduleData.Teachers(selected).Flags(k * ScheduleData.Plan.MaxLoad + 3) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 3), False)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 4).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 3), True)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 4).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Position 4: slots 4, 14, 24, 34, 44 on buttons 5, 15, 25, 35, 45.
	''' </summary>
	Private Sub ShowGroupSlot4(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles app.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 4
			If ScheduleData.Teachers(selected).Flags(k * ScheduleData.Plan.MaxLoad + 4) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 4), False)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 5).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 4), True)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 5).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Position 5: slots 5, 15, 25, 35, 45 on buttons 6, 16, 26, 36, 46.
	''' </summary>
	Private Sub ShowGroupSlot5(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apq.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 4
			If ScheduleData.Teachers(selected).Flags(k * ScheduleData.Plan.MaxLoad + 5) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 5), False)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 6).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 5), True)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 6).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Position 6: slots 6, 16, 26, 36, 46 on buttons 7, 17, 27, 37, 47.
	''' </summary>
	Private Sub ShowGroupSlot6(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles apr.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 4
			If ScheduleData.Teachers(selected).Flags(k * ScheduleData.Plan.MaxLoad + 6) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 6), False)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 7).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 6), True)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 7).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Position 7: slots 7, 17, 27, 37, 47 on buttons 8, 18, 28, 38, 48.
	''' </summary>
	Private Sub ShowGroupSlot7(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles aps.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 4
			If ScheduleData.Teachers(selected).Flags(k * ScheduleData.Plan.MaxLoad + 7) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 7), False)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 8).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 7), True)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 8).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Position 8: slots 8, 18, 28, 38, 48 on buttons 9, 19, 29, 39, 49.
	''' </summary>
	Private Sub ShowGroupSlot8(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles aqx.Click
		If TeacherComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = TeacherComboBox.SelectedIndex
		For k = 0 To 4
			If ScheduleData.Teachers(selected).Flags(k * ScheduleData.Plan.MaxLoad + 8) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 8), False)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 9).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateTeacherField(ScheduleData.Teachers(selected).Subject, CShort(kk * ScheduleData.Plan.MaxLoad + 8), True)
				ButtonGroup.Item(kk * ScheduleData.Plan.MaxLoad + 9).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Branch form of the position toggle for position 1: Active indices 1, 11, 21, 31, 41 go to
	''' UpdateBranchField with the branch Title, and SlotButtons 2, 12, 22, 32, 42 are repainted.
	''' </summary>
	Private Sub ShowEntrySlot1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles aqe.Click
		If BranchComboBox2.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = BranchComboBox2.SelectedIndex
		For k = 0 To 4
			' The stride depends on MaxLoad being 10, as in the teacher position handlers; Active
			' is only read here.
			If ScheduleData.Branches(selected).Active(k * ScheduleData.Plan.MaxLoad + 1) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(kk * ScheduleData.Plan.MaxLoad + 1), False)
				SlotButtons.Item(kk * ScheduleData.Plan.MaxLoad + 2).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(kk * ScheduleData.Plan.MaxLoad + 1), True)
				SlotButtons.Item(kk * ScheduleData.Plan.MaxLoad + 2).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
	''' <summary>
	''' Position 2 for branches: Active 2, 12, 22, 32, 42 on SlotButtons 3, 13, 23, 33, 43. Example:
	''' none set → d stays False → all five are passed as True and painted yellow.
	''' </summary>
	Private Sub ShowEntrySlot2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles aqf.Click
		If BranchComboBox2.SelectedIndex = -1 Then
			Exit Sub
		End If
		Dim d As Boolean
		d = False
		ScheduleData.Plan.MaxLoad = 10
		Dim k As Short
		Dim selected As Short = BranchComboBox2.SelectedIndex
		For k = 0 To 4
			If ScheduleData.Branches(selected).Active(k * ScheduleData.Plan.MaxLoad + 2) = True Then
				d = True
				Exit For
			End If
		Next k
		Dim kk As Short
		If d Then
			For kk = 0 To 4
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(kk * ScheduleData.Plan.MaxLoad + 2), False)
				SlotButtons.Item(kk * ScheduleData.Plan.MaxLoad + 3).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
			Next kk
		Else
			For kk = 0 To 4
				UpdateBranchField(ScheduleData.Branches(selected).Title, CShort(kk * ScheduleData.Plan.MaxLoad + 2), True)
				SlotButtons.Item(kk * ScheduleData.Plan.MaxLoad + 3).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
			Next kk
		End If
	End Sub
	
End Class
