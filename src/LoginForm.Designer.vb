Option Strict Off
Option Explicit On
Partial Class LoginForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoginForm))
        Me.HintTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.UserNameBox = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.PasswordBox = New System.Windows.Forms.TextBox()
        Me.UserNameLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.LabelGroup = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.LinksPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ForgotPasswordLabel = New System.Windows.Forms.Label()
        Me.RegisterLabel = New System.Windows.Forms.Label()
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.LogoBox = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.VersionBrowser = New System.Windows.Forms.WebBrowser()
        Me.LoginBrowser = New System.Windows.Forms.WebBrowser()
        Me.MainBrowser = New System.Windows.Forms.WebBrowser()
        CType(Me.LabelGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LinksPanel.SuspendLayout()
        Me.LayoutPanel.SuspendLayout()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UserNameBox
        '
        Me.UserNameBox.AcceptsReturn = True
        Me.UserNameBox.BackColor = System.Drawing.SystemColors.Window
        Me.UserNameBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserNameBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserNameBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.UserNameBox.Location = New System.Drawing.Point(526, 89)
        Me.UserNameBox.MaxLength = 0
        Me.UserNameBox.Name = "txtUserName"
        Me.UserNameBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UserNameBox.Size = New System.Drawing.Size(374, 49)
        Me.UserNameBox.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.SystemColors.Control
        Me.OkButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.OkButton.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkButton.Location = New System.Drawing.Point(157, 253)
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OkButton.Size = New System.Drawing.Size(363, 56)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.CancelButton.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Location = New System.Drawing.Point(526, 253)
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(374, 56)
        Me.CancelButton.TabIndex = 5
        Me.CancelButton.Text = "İptal"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'PasswordBox
        '
        Me.PasswordBox.AcceptsReturn = True
        Me.PasswordBox.BackColor = System.Drawing.SystemColors.Window
        Me.PasswordBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PasswordBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PasswordBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.PasswordBox.Location = New System.Drawing.Point(526, 158)
        Me.PasswordBox.MaxLength = 0
        Me.PasswordBox.Name = "txtPassword"
        Me.PasswordBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PasswordBox.Size = New System.Drawing.Size(374, 49)
        Me.PasswordBox.TabIndex = 3
        '
        'UserNameLabel
        '
        Me.UserNameLabel.BackColor = System.Drawing.SystemColors.Control
        Me.UserNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserNameLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserNameLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelGroup.SetIndex(Me.UserNameLabel, CType(0, Short))
        Me.UserNameLabel.Location = New System.Drawing.Point(157, 86)
        Me.UserNameLabel.Name = "_lblLabels_0"
        Me.UserNameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UserNameLabel.Size = New System.Drawing.Size(363, 69)
        Me.UserNameLabel.TabIndex = 0
        Me.UserNameLabel.Text = "Kullanıcı"
        Me.UserNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PasswordLabel
        '
        Me.PasswordLabel.BackColor = System.Drawing.SystemColors.Control
        Me.PasswordLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PasswordLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelGroup.SetIndex(Me.PasswordLabel, CType(1, Short))
        Me.PasswordLabel.Location = New System.Drawing.Point(157, 155)
        Me.PasswordLabel.Name = "_lblLabels_1"
        Me.PasswordLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PasswordLabel.Size = New System.Drawing.Size(363, 95)
        Me.PasswordLabel.TabIndex = 2
        Me.PasswordLabel.Text = "Parola"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinksPanel
        '
        Me.LayoutPanel.SetColumnSpan(Me.LinksPanel, 2)
        Me.LinksPanel.Controls.Add(Me.ForgotPasswordLabel)
        Me.LinksPanel.Controls.Add(Me.RegisterLabel)
        Me.LinksPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinksPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.LinksPanel.Location = New System.Drawing.Point(157, 339)
        Me.LinksPanel.Name = "FlowLayoutPanel1"
        Me.LinksPanel.Size = New System.Drawing.Size(743, 115)
        Me.LinksPanel.TabIndex = 6
        '
        'ForgotPasswordLabel
        '
        Me.ForgotPasswordLabel.AutoSize = True
        Me.ForgotPasswordLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForgotPasswordLabel.ForeColor = System.Drawing.Color.Red
        Me.ForgotPasswordLabel.Location = New System.Drawing.Point(3, 0)
        Me.ForgotPasswordLabel.Name = "Label1"
        Me.ForgotPasswordLabel.Size = New System.Drawing.Size(334, 43)
        Me.ForgotPasswordLabel.TabIndex = 0
        Me.ForgotPasswordLabel.Text = "Parolamı unuttum!"
        '
        'RegisterLabel
        '
        Me.RegisterLabel.AutoSize = True
        Me.RegisterLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegisterLabel.ForeColor = System.Drawing.Color.Olive
        Me.RegisterLabel.Location = New System.Drawing.Point(3, 43)
        Me.RegisterLabel.Name = "Label2"
        Me.RegisterLabel.Size = New System.Drawing.Size(380, 43)
        Me.RegisterLabel.TabIndex = 1
        Me.RegisterLabel.Text = "Üye olmak istiyorum!"
        '
        'LayoutPanel
        '
        Me.LayoutPanel.ColumnCount = 4
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 154.0!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.25373!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.74627!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 255.0!))
        Me.LayoutPanel.Controls.Add(Me.UserNameLabel, 1, 1)
        Me.LayoutPanel.Controls.Add(Me.UserNameBox, 2, 1)
        Me.LayoutPanel.Controls.Add(Me.CancelButton, 2, 3)
        Me.LayoutPanel.Controls.Add(Me.OkButton, 1, 3)
        Me.LayoutPanel.Controls.Add(Me.PasswordLabel, 1, 2)
        Me.LayoutPanel.Controls.Add(Me.PasswordBox, 2, 2)
        Me.LayoutPanel.Controls.Add(Me.LogoBox, 0, 1)
        Me.LayoutPanel.Controls.Add(Me.LinksPanel, 1, 4)
        Me.LayoutPanel.Controls.Add(Me.TitleLabel, 0, 0)
        Me.LayoutPanel.Controls.Add(Me.VersionBrowser, 0, 4)
        Me.LayoutPanel.Controls.Add(Me.LoginBrowser, 3, 4)
        Me.LayoutPanel.Controls.Add(Me.MainBrowser, 2, 5)
        Me.LayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.LayoutPanel.Name = "TableLayoutPanel1"
        Me.LayoutPanel.RowCount = 6
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 95.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 205.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1077.0!))
        Me.LayoutPanel.Size = New System.Drawing.Size(1159, 633)
        Me.LayoutPanel.TabIndex = 7
        '
        'LogoBox
        '
        Me.LogoBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.LogoBox.Location = New System.Drawing.Point(3, 89)
        Me.LogoBox.Name = "PictureBox1"
        Me.LayoutPanel.SetRowSpan(Me.LogoBox, 2)
        Me.LogoBox.Size = New System.Drawing.Size(139, 150)
        Me.LogoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoBox.TabIndex = 7
        Me.LogoBox.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.LayoutPanel.SetColumnSpan(Me.TitleLabel, 3)
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(3, 0)
        Me.TitleLabel.Name = "Label3"
        Me.TitleLabel.Size = New System.Drawing.Size(897, 86)
        Me.TitleLabel.TabIndex = 8
        Me.TitleLabel.Text = "Kullanıcı Girişi"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VersionBrowser
        '
        Me.VersionBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VersionBrowser.Location = New System.Drawing.Point(3, 339)
        Me.VersionBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.VersionBrowser.Name = "WebBrowser2"
        Me.VersionBrowser.Size = New System.Drawing.Size(148, 199)
        Me.VersionBrowser.TabIndex = 10
        Me.VersionBrowser.Url = New System.Uri("http://timetable-app.example/version.aspx", System.UriKind.Absolute)
        Me.VersionBrowser.Visible = False
        '
        'LoginBrowser
        '
        Me.LayoutPanel.SetColumnSpan(Me.LoginBrowser, 2)
        Me.LoginBrowser.Location = New System.Drawing.Point(3, 544)
        Me.LoginBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.LoginBrowser.Name = "WebBrowser11"
        Me.LoginBrowser.Size = New System.Drawing.Size(459, 198)
        Me.LoginBrowser.TabIndex = 9
        Me.LoginBrowser.Url = New System.Uri("https://timetable-app.example/Login.aspx", System.UriKind.Absolute)
        Me.LoginBrowser.Visible = False
        '
        'MainBrowser
        '
        Me.MainBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainBrowser.Location = New System.Drawing.Point(526, 544)
        Me.MainBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.MainBrowser.Name = "WebBrowser1"
        Me.MainBrowser.Size = New System.Drawing.Size(374, 1071)
        Me.MainBrowser.TabIndex = 11
        Me.MainBrowser.Url = New System.Uri("https://timetable-app.example/Login.aspx", System.UriKind.Absolute)
        Me.MainBrowser.Visible = False
        '
        'LoginForm
        '
        Me.AcceptButton = Me.OkButton
        Me.BackColor = System.Drawing.SystemColors.Control
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(1159, 492)
        Me.Controls.Add(Me.LayoutPanel)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(189, 232)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ALNENOR"
        CType(Me.LabelGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LinksPanel.ResumeLayout(False)
        Me.LinksPanel.PerformLayout()
        Me.LayoutPanel.ResumeLayout(False)
        Me.LayoutPanel.PerformLayout()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public HintTip As System.Windows.Forms.ToolTip
    Public WithEvents UserNameBox As System.Windows.Forms.TextBox
    Public WithEvents OkButton As System.Windows.Forms.Button
    Public Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Public WithEvents PasswordBox As System.Windows.Forms.TextBox
    Public WithEvents UserNameLabel As System.Windows.Forms.Label
    Public WithEvents PasswordLabel As System.Windows.Forms.Label
    Public WithEvents LabelGroup As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
#End Region
    Friend WithEvents LinksPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ForgotPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents RegisterLabel As System.Windows.Forms.Label
    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LogoBox As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents LoginBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents VersionBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents MainBrowser As System.Windows.Forms.WebBrowser
End Class
