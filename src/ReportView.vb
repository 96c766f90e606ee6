''' <summary>
''' Timetable report window (Views.DefInstance). TimetableForm fills the grid and the labels,
''' places them and shows the window modally; it only keeps the window within the screen.
''' </summary>
Public Class ReportView

    ''' <summary>The callers size the window to its grid, which may be larger than the screen: it
    ''' opens within the screen's working area.</summary>
    Private Sub ReportView_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Bounds = Rectangle.Intersect(Bounds, Screen.FromControl(Me).WorkingArea)
    End Sub
End Class
