Option Strict Off
Option Explicit On
''' <summary>
''' Forgot-password page of the sign-in service, opened from LoginForm ("Parolamı unuttum!"). The
''' page does the work; closing the window brings LoginForm back.
''' </summary>
Friend Class Form_Şİfremi_Unuttum
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub Form_Şİfremi_Unuttum_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        LoginForm.DefaultInstance.Show()
    End Sub
End Class
