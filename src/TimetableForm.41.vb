Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The main menu's Open item. The open dialog starts in the sample data folder that ships
    ''' beside the program and holds a blank data file.
    ''' </summary>
    Private Sub OpenMenuClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem02.Click
        OpenSchedule(System.IO.Path.Combine(Application.StartupPath, "Örnek Veri Dosyaları"))
    End Sub
End Class
