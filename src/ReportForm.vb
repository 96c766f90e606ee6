''' <summary>
''' Message window (My.Forms.ReportForm). TimetableForm.ShowMessage puts the text into
''' ReportTextBox and shows the window modally; it holds no code of its own.
''' </summary>
Public Class ReportForm

End Class
