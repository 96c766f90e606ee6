''' <summary>
''' The two report windows TimetableForm fills and shows: DefInstance is the timetable report
''' (teachers, branches, one branch; TimetableForm.GridReports.vb) and TeacherList the teacher list
''' (TimetableForm.BranchEditing.vb). Each keeps one window and builds a new one when the old one has been
''' disposed, as LoginForm.DefaultInstance does.
''' </summary>
Friend Module Views
    Private m_DefInstance As ReportView
    Private m_TeacherList As TeacherListView

    Public ReadOnly Property DefInstance() As ReportView
        Get
            If m_DefInstance Is Nothing OrElse m_DefInstance.IsDisposed Then
                m_DefInstance = New ReportView
            End If
            DefInstance = m_DefInstance
        End Get
    End Property

    Public ReadOnly Property TeacherList() As TeacherListView
        Get
            If m_TeacherList Is Nothing OrElse m_TeacherList.IsDisposed Then
                m_TeacherList = New TeacherListView
            End If
            TeacherList = m_TeacherList
        End Get
    End Property
End Module
