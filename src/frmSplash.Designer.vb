Partial Class frmSplash
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If vb6FormInstance Is Nothing Then
			If m_InitializingDefaultInstance Then
				vb6FormInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						vb6FormInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents LogoBox As System.Windows.Forms.PictureBox
    Public WithEvents CopyrightLabel As System.Windows.Forms.Label
    Public WithEvents CompanyLabel As System.Windows.Forms.Label
    Public WithEvents WarningLabel As System.Windows.Forms.Label
    Public WithEvents VersionLabel As System.Windows.Forms.Label
    Public WithEvents PlatformLabel As System.Windows.Forms.Label
    Public WithEvents ProductNameLabel As System.Windows.Forms.Label
    Public WithEvents LicenseToLabel As System.Windows.Forms.Label
    Public WithEvents CompanyProductLabel As System.Windows.Forms.Label
    Public WithEvents MainGroupBox As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSplash))
		Me.components = New System.ComponentModel.Container()
		Me._toolTip = New System.Windows.Forms.ToolTip(components)
		Me._toolTip.Active = True
		Me.MainGroupBox = New System.Windows.Forms.GroupBox
		Me.LogoBox = New System.Windows.Forms.PictureBox
		Me.CopyrightLabel = New System.Windows.Forms.Label
		Me.CompanyLabel = New System.Windows.Forms.Label
		Me.WarningLabel = New System.Windows.Forms.Label
		Me.VersionLabel = New System.Windows.Forms.Label
		Me.PlatformLabel = New System.Windows.Forms.Label
		Me.ProductNameLabel = New System.Windows.Forms.Label
		Me.LicenseToLabel = New System.Windows.Forms.Label
		Me.CompanyProductLabel = New System.Windows.Forms.Label
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ClientSize = New System.Drawing.Size(492, 283)
        Me.Location = New System.Drawing.Point(17, 94)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmSplash"
        Me.MainGroupBox.Size = New System.Drawing.Size(472, 270)
        Me.MainGroupBox.Location = New System.Drawing.Point(10, 4)
        Me.MainGroupBox.TabIndex = 0
        Me.MainGroupBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.MainGroupBox.Enabled = True
        Me.MainGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MainGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainGroupBox.Visible = True
        Me.MainGroupBox.Name = "Frame1"
        Me.LogoBox.Size = New System.Drawing.Size(100, 100)
        Me.LogoBox.Location = New System.Drawing.Point(24, 53)
        Me.LogoBox.Image = CType(resources.GetObject("imgLogo.Image"), System.Drawing.Image)
        Me.LogoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoBox.Enabled = True
        Me.LogoBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LogoBox.Visible = True
        Me.LogoBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LogoBox.Name = "imgLogo"
        Me.CopyrightLabel.Text = "Örnek Kurum Ofisi"
        Me.CopyrightLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyrightLabel.Size = New System.Drawing.Size(305, 17)
        Me.CopyrightLabel.Location = New System.Drawing.Point(160, 196)
        Me.CopyrightLabel.TabIndex = 4
        Me.CopyrightLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CopyrightLabel.BackColor = System.Drawing.SystemColors.Control
        Me.CopyrightLabel.Enabled = True
        Me.CopyrightLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CopyrightLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CopyrightLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CopyrightLabel.UseMnemonic = True
        Me.CopyrightLabel.Visible = True
        Me.CopyrightLabel.AutoSize = False
        Me.CopyrightLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CopyrightLabel.Name = "lblCopyright"
        Me.CompanyLabel.Text = "Örnek Yazılım Ekibi"
        Me.CompanyLabel.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyLabel.Size = New System.Drawing.Size(305, 25)
        Me.CompanyLabel.Location = New System.Drawing.Point(160, 226)
        Me.CompanyLabel.TabIndex = 3
        Me.CompanyLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CompanyLabel.BackColor = System.Drawing.SystemColors.Control
        Me.CompanyLabel.Enabled = True
        Me.CompanyLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CompanyLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CompanyLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CompanyLabel.UseMnemonic = True
        Me.CompanyLabel.Visible = True
        Me.CompanyLabel.AutoSize = False
        Me.CompanyLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CompanyLabel.Name = "lblCompany"
        Me.WarningLabel.Text = "Warning"
        Me.WarningLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WarningLabel.Size = New System.Drawing.Size(457, 13)
        Me.WarningLabel.Location = New System.Drawing.Point(10, 244)
        Me.WarningLabel.TabIndex = 2
        Me.WarningLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.WarningLabel.BackColor = System.Drawing.SystemColors.Control
        Me.WarningLabel.Enabled = True
        Me.WarningLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WarningLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.WarningLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WarningLabel.UseMnemonic = True
        Me.WarningLabel.Visible = True
        Me.WarningLabel.AutoSize = False
        Me.WarningLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WarningLabel.Name = "lblWarning"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.VersionLabel.Text = "Version 1.0"
        Me.VersionLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.Size = New System.Drawing.Size(85, 19)
        Me.VersionLabel.Location = New System.Drawing.Point(372, 164)
        Me.VersionLabel.TabIndex = 5
        Me.VersionLabel.BackColor = System.Drawing.SystemColors.Control
        Me.VersionLabel.Enabled = True
        Me.VersionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VersionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.VersionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VersionLabel.UseMnemonic = True
        Me.VersionLabel.Visible = True
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.VersionLabel.Name = "lblVersion"
        Me.PlatformLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.PlatformLabel.Text = "Windows"
        Me.PlatformLabel.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlatformLabel.Size = New System.Drawing.Size(92, 24)
        Me.PlatformLabel.Location = New System.Drawing.Point(365, 140)
        Me.PlatformLabel.TabIndex = 6
        Me.PlatformLabel.BackColor = System.Drawing.SystemColors.Control
        Me.PlatformLabel.Enabled = True
        Me.PlatformLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PlatformLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PlatformLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PlatformLabel.UseMnemonic = True
        Me.PlatformLabel.Visible = True
        Me.PlatformLabel.AutoSize = True
        Me.PlatformLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PlatformLabel.Name = "lblPlatform"
        Me.ProductNameLabel.Text = "Bridarix Schedule"
        Me.ProductNameLabel.Font = New System.Drawing.Font("Arial", 32.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductNameLabel.Size = New System.Drawing.Size(306, 51)
        Me.ProductNameLabel.Location = New System.Drawing.Point(152, 76)
        Me.ProductNameLabel.TabIndex = 8
        Me.ProductNameLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ProductNameLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ProductNameLabel.Enabled = True
        Me.ProductNameLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ProductNameLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProductNameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProductNameLabel.UseMnemonic = True
        Me.ProductNameLabel.Visible = True
        Me.ProductNameLabel.AutoSize = True
        Me.ProductNameLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ProductNameLabel.Name = "lblProductName"
        Me.LicenseToLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LicenseToLabel.Text = "LicenseTo"
        Me.LicenseToLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenseToLabel.ForeColor = System.Drawing.SystemColors.Control
        Me.LicenseToLabel.Size = New System.Drawing.Size(457, 17)
        Me.LicenseToLabel.Location = New System.Drawing.Point(8, 16)
        Me.LicenseToLabel.TabIndex = 1
        Me.LicenseToLabel.BackColor = System.Drawing.SystemColors.Control
        Me.LicenseToLabel.Enabled = True
        Me.LicenseToLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LicenseToLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LicenseToLabel.UseMnemonic = True
        Me.LicenseToLabel.Visible = True
        Me.LicenseToLabel.AutoSize = False
        Me.LicenseToLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LicenseToLabel.Name = "lblLicenseTo"
        Me.CompanyProductLabel.Text = "Ilkokul-Ortaokul-Lise"
        Me.CompanyProductLabel.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyProductLabel.Size = New System.Drawing.Size(239, 29)
        Me.CompanyProductLabel.Location = New System.Drawing.Point(157, 47)
        Me.CompanyProductLabel.TabIndex = 7
        Me.CompanyProductLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CompanyProductLabel.BackColor = System.Drawing.SystemColors.Control
        Me.CompanyProductLabel.Enabled = True
        Me.CompanyProductLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CompanyProductLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CompanyProductLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CompanyProductLabel.UseMnemonic = True
        Me.CompanyProductLabel.Visible = True
        Me.CompanyProductLabel.AutoSize = True
        Me.CompanyProductLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CompanyProductLabel.Name = "lblCompanyProduct"
        Me.Controls.Add(MainGroupBox)
        Me.MainGroupBox.Controls.Add(LogoBox)
        Me.MainGroupBox.Controls.Add(CopyrightLabel)
        Me.MainGroupBox.Controls.Add(CompanyLabel)
        Me.MainGroupBox.Controls.Add(WarningLabel)
        Me.MainGroupBox.Controls.Add(VersionLabel)
        Me.MainGroupBox.Controls.Add(PlatformLabel)
        Me.MainGroupBox.Controls.Add(ProductNameLabel)
        Me.MainGroupBox.Controls.Add(LicenseToLabel)
        Me.MainGroupBox.Controls.Add(CompanyProductLabel)
    End Sub
#End Region 
End Class
