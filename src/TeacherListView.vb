''' <summary>
''' Teacher list window (Views.TeacherList). TimetableForm.LoadTeacherReport fills the grid and
''' the labels, places them and shows the window; it holds no code of its own.
''' </summary>
Public Class TeacherListView

End Class
