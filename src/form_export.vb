''' <summary>
''' Fills two checked lists when the form loads: branch titles and teacher subjects taken from
''' ScheduleData. Paired radio buttons check or uncheck every entry in one list. Export sets a
''' message on the wait_please form and shows it, but it reads no checked items itself. Cancel
''' closes the form.
''' </summary>
Public Class form_export

	Private Sub form_export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' On every load, all four radio buttons start unchecked, so none looks active. Their Click
		' handlers change the lists, and the CheckedChanged handlers do nothing.
		DeselectAllTeachersRadioButton.Checked = False
		SelectAllTeachersRadioButton.Checked = False

		DeselectAllBranchesRadioButton.Checked = False
		SelectAllBranchesRadioButton.Checked = False

		BranchListBox.Items.Clear()
		' Items are added in index order, so list position i matches Branches(i); a count of
		' zero leaves the list empty.
		For i As Int16 = 0 To ScheduleData.Plan.BranchCount - 1
			BranchListBox.Items.Add(ScheduleData.Branches(i).Title)
		Next

		TeacherListBox.Items.Clear()
		' This loop follows the branch list pattern, so position i holds Teachers(i).Subject and a
		' checked index maps straight back to the Teachers array.
		For i As Int16 = 0 To ScheduleData.Plan.TeacherCount - 1
			TeacherListBox.Items.Add(ScheduleData.Teachers(i).Subject)
		Next

	End Sub

	Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
		Close()
	End Sub

	Private Sub SelectAllBranchesRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllBranchesRadioButton.CheckedChanged

	End Sub

	Private Sub DeselectAllBranchesRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeselectAllBranchesRadioButton.CheckedChanged

	End Sub

	Private Sub SelectAllBranchesRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllBranchesRadioButton.Click

		' This runs on Click, not CheckedChanged, so clicking a radio button that is already
		' selected still sets every item again. An empty list makes the loop run zero times.
		For i As Integer = 0 To BranchListBox.Items.Count - 1
			BranchListBox.SetItemChecked(i, True)
		Next

	End Sub

	Private Sub DeselectAllBranchesRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeselectAllBranchesRadioButton.Click
        For i As Integer = 0 To BranchListBox.Items.Count - 1
            BranchListBox.SetItemChecked(i, False)
        Next
	End Sub

	Private Sub SelectAllTeachersRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllTeachersRadioButton.CheckedChanged

	End Sub

	Private Sub SelectAllTeachersRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllTeachersRadioButton.Click
        For i As Integer = 0 To TeacherListBox.Items.Count - 1
            TeacherListBox.SetItemChecked(i, True)
        Next

	End Sub

	Private Sub DeselectAllTeachersRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeselectAllTeachersRadioButton.Click
        For i As Integer = 0 To TeacherListBox.Items.Count - 1
            TeacherListBox.SetItemChecked(i, False)
        Next
	End Sub

	Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click

		' The label is set before the form is shown, so the message is there from the first paint.
		My.Forms.wait_please.WaitMessageLabel.Text = "Dışa Aktarılıyor. Lütfen bekleyiniz..."
		' Style 1 is the VB6 modal flag, so this call blocks until wait_please closes.
		Microsoft.VisualBasic.Compatibility.VB6.Support.ShowForm(My.Forms.wait_please, 1, Nothing)

    End Sub

End Class
