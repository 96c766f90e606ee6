Option Strict Off
Option Explicit On
''' <summary>
''' Sign-up page of the sign-in service, opened from LoginForm ("Üye olmak istiyorum!"). The
''' page does the work; closing the window brings LoginForm back.
''' </summary>
Friend Class Form_Add_User
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub Form_Add_User_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        LoginForm.DefaultInstance.Show()
    End Sub
End Class
