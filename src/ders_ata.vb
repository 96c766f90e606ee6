Partial Friend Class ders_ata
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        If vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                vb6FormDefInstance = Me
            Else
                ' Any failure here leaves the default instance unset.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared vb6FormDefInstance As ders_ata
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property Instance() As ders_ata
        Get
            ' A closed form is disposed, so a new one is built.
            If vb6FormDefInstance Is Nothing OrElse vb6FormDefInstance.IsDisposed Then
                ' The flag makes the constructor adopt this instance as the default one.
                m_InitializingDefInstance = True
                vb6FormDefInstance = New ders_ata
                m_InitializingDefInstance = False
            End If
            Instance = vb6FormDefInstance
        End Get
        Set(ByVal Value As ders_ata)
            vb6FormDefInstance = Value
        End Set
    End Property

#End Region

    Private Sub TeacherBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeacherBox.TextChanged

        LessonBox.Items.Clear()

        ' Teacher item n was loaded from Assignments(n), so this keeps the two lists aligned;
        ' the load order must not change.
        LessonBox.Items.Add(ScheduleData.Assignments(TeacherBox.SelectedIndex).Room)

        ' The list always holds exactly one lesson, so index 0 selects the chosen teacher's
        ' lesson.
        LessonBox.SelectedIndex = 0

    End Sub
    Private Sub TeacherBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeacherBox.SelectedIndexChanged

        LessonBox.Items.Clear()

        LessonBox.Items.Add(ScheduleData.Assignments(TeacherBox.SelectedIndex).Room)

        LessonBox.SelectedIndex = 0

    End Sub
    Private Sub ders_ata_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Object

        'Öğretmenleri TeacherBox'a doldur.
        For i = 0 To ScheduleData.Plan.AssignmentCount - 1
            ' Teachers are added in Assignments order from 0, which the lesson lookup relies on.
            TeacherBox.Items.Add(ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Subject)
        Next i
        'Gün listesini DayBox'a doldurur
        For i = 0 To ScheduleData.Week.Kind - 1
            DayBox.Items.Add(ScheduleData.Week.Names(i))
        Next i

    End Sub
End Class
