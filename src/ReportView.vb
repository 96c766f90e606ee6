''' <summary>
''' Timetable report window (Views.DefInstance). TimetableForm fills the grid and the labels,
''' places them and shows the window modally; it holds no code of its own.
''' </summary>
Public Class ReportView

End Class
