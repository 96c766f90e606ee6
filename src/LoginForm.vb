Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class LoginForm
    Inherits System.Windows.Forms.Form

    Public IsReady As Boolean

#Region "Upgrade Support "
    ''' <summary>
    ''' Backs DefaultInstance and holds the form it hands out until that form is disposed or
    ''' replaced.
    ''' </summary>
    Private Shared vb6FormDefInstance As LoginForm
    ''' <summary>
    ''' True only while DefaultInstance's getter is constructing a new form, so the constructor
    ''' knows to register itself as the default instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        MyBase.New()
        ' Only the first instance can become the default; later calls to New leave the stored
        ' instance untouched.
        If vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                vb6FormDefInstance = Me
            Else
                ' Outside DefaultInstance, a form becomes the default only when its type declares
                ' the assembly entry point; any exception from that reflection lookup is
                ' swallowed, and the form is simply not registered.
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

    Public Shared Property DefaultInstance() As LoginForm
        Get
            ' A disposed form can't be shown again, so a closed default is replaced with a fresh
            ' one on the next access instead of being returned.
            If vb6FormDefInstance Is Nothing OrElse vb6FormDefInstance.IsDisposed Then
                ' The flag is set around New so the constructor's first branch stores the new
                ' form; after the call the field already holds it, and the getter returns it.
                m_InitializingDefInstance = True
                vb6FormDefInstance = New LoginForm
                m_InitializingDefInstance = False
            End If
            DefaultInstance = vb6FormDefInstance
        End Get
        Set(ByVal value As LoginForm)
            ' Assigning Nothing makes the next Get build a new form.
            vb6FormDefInstance = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' End stops the whole program at once, not just this form.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton.Click
        End
    End Sub

    Private Sub cmdLogLogin_Click(ByVal a As Boolean)
        a = False
        MyBase.Show()
        ' Reading Document.Title needs VersionBrowser to have loaded a page; if it throws,
        ' OkButton_Click's outer handler catches the exception.
        Dim serverVersion As String = VersionBrowser.Document.Title
        Dim currentVersion As String = Application.ProductVersion
        If serverVersion.Contains(currentVersion) Then
        Else
            Dim answer As Object = MsgBox("Yeni güncelleme mevcut. Şimdi indirmek ister misiniz?", MsgBoxStyle.YesNo)
            ' Under Option Strict Off, answer is an Object, so it is compared with
            ' MsgBoxResult.Yes by late-bound conversion.
            If answer = MsgBoxResult.Yes Then
                a = True
                ' Shell does not wait for the updater (False, -1), so End runs at once and the
                ' updater keeps running on its own.
                Shell(Application.StartupPath & "\ALNENOR_Update.exe", AppWinStyle.NormalNoFocus, False, -1)
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks both boxes, locks the controls, runs the version check, then submits the credentials
    ''' through the page in LoginBrowser and reads the result from that page's title.
    ''' </summary>
    Private Sub OkButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkButton.Click
        Dim upd As Boolean
        Try

            ' An empty box stops here before any control is disabled, so nothing needs to be
            ' re-enabled.
            If Me.UserNameBox.Text = "" Then
                MsgBox("Hay aksi! Kullanıcı adımı girmedim.")
                UserNameBox.Focus()
                Exit Sub
            End If
            If Me.PasswordBox.Text = "" Then
                MsgBox("Hay aksi! Parolamı girmedim.")
                PasswordBox.Focus()
                Exit Sub
            End If
            ' These six controls stay disabled while the page works, and every failure path below
            ' re-enables the same six.
            OkButton.Enabled = False
            OkButton.Text = "Giriş Yapılıyor..."
            ForgotPasswordLabel.Enabled = False
            RegisterLabel.Enabled = False
            UserNameBox.Enabled = False
            PasswordBox.Enabled = False
            cmdLogLogin_Click(upd)
            If upd = True Then
                Exit Sub
            End If
            If Not My.Computer.Network.IsAvailable Then
                MsgBox("Bağlantı bulunamadı. Internet'e bağlı değilsiniz.")
                OkButton.Enabled = True
                OkButton.Text = "OK"
                ForgotPasswordLabel.Enabled = True
                RegisterLabel.Enabled = True
                UserNameBox.Enabled = True
                PasswordBox.Enabled = True
            Else
                Dim i As Long
                Try
                    ' The page must contain elements with the ids txtUserName, txtPassword and
                    ' cmdOK; a missing one makes the call chain throw, and the inner Catch handles
                    ' it.
                    LoginBrowser.Document.GetElementById("txtUserName").InnerText = UserNameBox.Text
                    LoginBrowser.Document.GetElementById("txtPassword").InnerText = PasswordBox.Text
                    LoginBrowser.Document.GetElementById("cmdOK").InvokeMember("Click")
                    ' Polls up to ten million times and pumps messages with DoEvents so the
                    ' browser can load the reply. It stops early once the title becomes one of the
                    ' three known answers.
                    For i = 1 To 10000000
                        Application.DoEvents()
                        If LoginBrowser.Document.Title = "NO" Or LoginBrowser.Document.Title = "OK" Or LoginBrowser.Document.Title = "NOO" Then
                            Exit For
                        End If
                    Next i
                    ' If the loop runs out without a known title, Case Else treats it as no reply
                    ' from the server.
                    Select Case LoginBrowser.Document.Title
                        Case "OK"
                            ' On OK, the typed user name and password are stored in
                            ' ScheduleData.ContactCache before the timetable form opens.
                            ScheduleData.ContactCache.Teacher = UserNameBox.Text
                            ScheduleData.ContactCache.Room = PasswordBox.Text
                            Me.Hide()
                            TimetableForm.Instance.Show()
                        Case "NO"
                            MsgBox("Kullanıcı bulunamadı.")
                            OkButton.Enabled = True
                            OkButton.Text = "OK"
                            ForgotPasswordLabel.Enabled = True
                            RegisterLabel.Enabled = True
                            UserNameBox.Enabled = True
                            PasswordBox.Enabled = True
                        Case "NOO"
                            MsgBox("Bu bilgisayarda, bu kullanıcıyla giriş yapılamaz.")
                            OkButton.Enabled = True
                            OkButton.Text = "OK"
                            ForgotPasswordLabel.Enabled = True
                            RegisterLabel.Enabled = True
                            UserNameBox.Enabled = True
                            PasswordBox.Enabled = True
                        Case Else
                            MsgBox("Sunucu yanıt vermedi!")
                            OkButton.Enabled = True
                            OkButton.Text = "OK"
                            ForgotPasswordLabel.Enabled = True
                            RegisterLabel.Enabled = True
                            UserNameBox.Enabled = True
                            PasswordBox.Enabled = True
                    End Select
                    ' Clearing the title makes the next attempt's loop wait for a fresh answer
                    ' instead of seeing this one.
                    LoginBrowser.Document.Title = ""
                Catch exx As Exception
                    MsgBox("Sunucu yanıt vermedi!" & exx.Message.ToString)
                    OkButton.Enabled = True
                    OkButton.Text = "OK"
                    ForgotPasswordLabel.Enabled = True
                    RegisterLabel.Enabled = True
                    UserNameBox.Enabled = True
                    PasswordBox.Enabled = True
                End Try
            End If
        Catch ex As Exception
            MsgBox("Bağlantı sağlanamadı. OK'yi tıklayarak tekrar deneyiniz.")
            OkButton.Enabled = True
            OkButton.Text = "OK"
            ForgotPasswordLabel.Enabled = True
            RegisterLabel.Enabled = True
            UserNameBox.Enabled = True
            PasswordBox.Enabled = True
            ' Reloads MainBrowser after an unexpected failure, so a retry starts from a fresh
            ' page.
            MainBrowser.Refresh()
        End Try
    End Sub

    Private Sub LoginForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Opens a new registration form and hides this one instead of closing it.
    ''' </summary>
    Private Sub RegisterLabel_Click(sender As Object, e As EventArgs) Handles RegisterLabel.Click

        Dim frm As New ALNENOR.Form_Add_User
        frm.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Opens the password-recovery form and hides this one, the same way registration does.
    ''' </summary>
    Private Sub ForgotPasswordLabel_Click(sender As Object, e As EventArgs) Handles ForgotPasswordLabel.Click

        Dim frm As New ALNENOR.Form_Şİfremi_Unuttum
        frm.Show()
        Me.Hide()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

        LoginBrowser.Document.GetElementById("txtPassword").InnerText = "ngh"
    End Sub

    Private Sub LoginForm_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged

    End Sub

    ''' <summary>
    ''' Selects all the text when the box gets focus, so typing replaces it; this also happens after
    ''' the validation above calls Focus.
    ''' </summary>
    Private Sub UserNameBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles UserNameBox.GotFocus

        UserNameBox.SelectionStart = 0
        UserNameBox.SelectionLength = UserNameBox.TextLength

    End Sub
    ''' <summary>
    ''' Same whole-text selection for the password box, so a retyped password replaces the old one.
    ''' </summary>
    Private Sub PasswordBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles PasswordBox.GotFocus

        PasswordBox.SelectionStart = 0
        PasswordBox.SelectionLength = PasswordBox.TextLength

    End Sub
End Class
