''' <summary>
''' Shows the shared timetable form instance when OK is clicked.
''' </summary>
Public Class frm_language

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        TimetableForm.Instance.Show()
    End Sub
End Class
