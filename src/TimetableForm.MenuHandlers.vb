Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The main menu's Open item. The open dialog starts in the sample data folder that ships
    ''' beside the program and holds a blank data file.
    ''' </summary>
    Private Sub OpenMenuClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem02.Click
        OpenSchedule(System.IO.Path.Combine(Application.StartupPath, "Örnek Veri Dosyaları"))
    End Sub

    ''' <summary>
    ''' The menu items of the windows no page opens. Each shows its window over the main window;
    ''' what it shows comes from the open data file, as its own Load code reads it.
    ''' </summary>
    Private Sub ReportBeforeMenuClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem03.Click
        My.Forms.report_before.Show()
    End Sub

    ''' <summary>
    ''' The report after a distribution: CheckConflicts fills form_report_after from the
    ''' distribution in memory and shows it, as the distribution loop does when it is asked to.
    ''' </summary>
    Private Sub ReportAfterMenuClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem04.Click
        CheckConflicts(True)
    End Sub

    Private Sub TeacherCardMenuClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem05.Click
        teacher_card.Instance.Show()
    End Sub

    Private Sub StressMenuClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem06.Click
        My.Forms.Stress.Show()
    End Sub

    Private Sub LessonAssignMenuClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem07.Click
        ders_ata.Instance.Show()
    End Sub

    Private Sub LanguageMenuClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem08.Click
        My.Forms.frm_language.Show()
    End Sub
End Class
