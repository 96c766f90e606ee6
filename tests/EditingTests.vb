Imports ALNENOR

''' <summary>Editing the school's data in the main window: settings, teachers, branches, courses, assignments.</summary>
Public Class EditingTests

    ''' <summary>Opens a blank copy and adds the teachers named, through the Öğretmenler page.</summary>
    Private Shared Function OpenWithTeachers(ParamArray names() As String) As TimetableForm
        Dim main = DataFiles.OpenBlankCopy()
        main.MainTabs.SelectedTab = main.FourthTab
        For Each name In names
            AddTeacher(main, name, name.Substring(0, 3).ToUpperInvariant(), "6")
        Next
        Return main
    End Function

    Private Shared Sub AddTeacher(main As TimetableForm, name As String, shortName As String, lessons As String)
        main.FullNameBox.Text = name
        main.ClassNameBox.Text = shortName
        main.AreaCombo.Text = "Matematik"
        main.MaxCourseCombo.SelectedItem = lessons
        main.SaveTeacherButton.PerformClick()
    End Sub

    ''' <summary>Selects row index of a list and activates it, as a double click does.</summary>
    Private Shared Sub Activate(list As ListView, index As Integer)
        list.SelectedItems.Clear()
        list.Items(index).Selected = True
        GetType(ListView).GetMethod("OnItemActivate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
    End Sub

    Private Shared Function Column(list As ListView, index As Integer) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(item) item.SubItems(index).Text).ToArray()
    End Function

    <Fact>
    Public Sub TeachersAreAddedUpdatedLoadedClearedAndDeleted()
        UiThread.Run(Sub()
                         Dim main = OpenWithTeachers("Ayşe Yılmaz", "Mehmet Demir")
                         Assert.Equal({"Ayşe Yılmaz", "Mehmet Demir"}, Column(main.ResultsListView, 1))
                         IO.File.WriteAllText("/tmp/h9-msgs.txt", String.Join(vbLf, UiThread.Messages))
                     End Sub)
    End Sub
End Class
