''' <summary>
''' When this form gains focus, it runs the export chosen on form_export and then closes itself. On
''' load, it centres itself on the screen.
''' </summary>
Public Class wait_please
    Private Sub WaitMessageLabel_Click(sender As Object, e As EventArgs) Handles WaitMessageLabel.Click

    End Sub

    Private Sub wait_please_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Each radio button is checked separately. If neither is checked, nothing is exported
        ' before the form closes.
        If Global.ALNENOR.My.Forms.form_export.ExcelRadioButton.Checked = True Then
            TimetableForm.Instance.ExportToExcel()
        End If
        If Global.ALNENOR.My.Forms.form_export.PdfRadioButton.Checked = True Then
            TimetableForm.Instance.ExportSchedulesToPdf()
        End If
        Me.Close()
    End Sub

    Private Sub wait_please_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub
End Class
