' Keeps one shared default teacher_card that Instance creates on demand, and makes a new one once
' the old one is disposed. The constructor records itself as that default when Instance is
' building it or when this form's type holds the program's entry point; it never replaces an
' existing default.
Partial Friend Class teacher_card
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            ' Instance sets this flag only around its own New call.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub
    'Varsayılan Form Örnek Kopyası genel değişkeni
    Private Shared m_vb6FormDefInstance As teacher_card
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property Instance() As teacher_card
        Get
            ' After Close disposes the form, the next read creates a fresh form.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New teacher_card
                m_InitializingDefInstance = False
            End If
            Instance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As teacher_card)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub ExitButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExitButton.Click
        Me.Close()
    End Sub

End Class
