Option Strict Off
Option Explicit On
Partial Class Form_Şİfremi_Unuttum
#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PasswordBrowser = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'PasswordBrowser
        '
        Me.PasswordBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PasswordBrowser.Location = New System.Drawing.Point(0, 0)
        Me.PasswordBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.PasswordBrowser.Name = "WebBrowser1"
        Me.PasswordBrowser.Size = New System.Drawing.Size(800, 600)
        Me.PasswordBrowser.TabIndex = 0
        Me.PasswordBrowser.Url = New System.Uri("https://timetable-app.example/ForgotPassword.aspx", System.UriKind.Absolute)
        '
        'Form_Şİfremi_Unuttum
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.PasswordBrowser)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Şİfremi_Unuttum"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ALNENOR - Parolamı Unuttum"
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents PasswordBrowser As System.Windows.Forms.WebBrowser
End Class
