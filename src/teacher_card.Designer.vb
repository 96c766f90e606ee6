Partial Class teacher_card
    Inherits System.Windows.Forms.Form

    'Form, varsayılan örnek kopyasının Dispose() gerçekleştirmesini geçersiz kıler.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Visual Basic form tasarımcısı tarafından gerekli.
    Private components As System.ComponentModel.IContainer
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents NameBox As System.Windows.Forms.TextBox
    Public WithEvents ShortNameBox As System.Windows.Forms.TextBox
    Public WithEvents AreaBox As System.Windows.Forms.TextBox
    Public WithEvents FourthValueBox As System.Windows.Forms.TextBox
    Public WithEvents FifthValueBox As System.Windows.Forms.TextBox
    Public WithEvents PhotoBox As System.Windows.Forms.PictureBox
    Public WithEvents FifthLabel As System.Windows.Forms.Label
    Public WithEvents FourthLabel As System.Windows.Forms.Label
    Public WithEvents AreaLabel As System.Windows.Forms.Label
    Public WithEvents ShortNameLabel As System.Windows.Forms.Label
    Public WithEvents NameLabel As System.Windows.Forms.Label
    Public WithEvents CardGroupBox As System.Windows.Forms.GroupBox
    'NOT: Aşağıdaki yordam Windows Form Tasarımcısı için gereklidir.
    'Windows Form Tasarımcısı kullanılarak değiştirilebilir.  
    'Kod düzenleyici kullanılarak değiştirilmeyin.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(teacher_card))
        Me.components = New System.ComponentModel.Container()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpToolTip.Active = True
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.CardGroupBox = New System.Windows.Forms.GroupBox()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.ShortNameBox = New System.Windows.Forms.TextBox()
        Me.AreaBox = New System.Windows.Forms.TextBox()
        Me.FourthValueBox = New System.Windows.Forms.TextBox()
        Me.FifthValueBox = New System.Windows.Forms.TextBox()
        Me.PhotoBox = New System.Windows.Forms.PictureBox()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.AreaLabel = New System.Windows.Forms.Label()
        Me.ShortNameLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Öğretmen Kartı"
        Me.ClientSize = New System.Drawing.Size(556, 287)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "teacher_card"
        Me.ExitButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.ExitButton
        Me.ExitButton.Text = "Command1"
        Me.ExitButton.Size = New System.Drawing.Size(81, 33)
        Me.ExitButton.Location = New System.Drawing.Point(240, 128)
        Me.ExitButton.TabIndex = 11
        Me.ExitButton.Visible = False
        Me.ExitButton.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButton.CausesValidation = True
        Me.ExitButton.Enabled = True
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.TabStop = True
        Me.ExitButton.Name = "Command1"
        Me.CardGroupBox.BackColor = System.Drawing.Color.FromARGB(255, 192, 192)
        Me.CardGroupBox.Text = "Öğretmen Kartı"
        Me.CardGroupBox.Size = New System.Drawing.Size(529, 257)
        Me.CardGroupBox.Location = New System.Drawing.Point(16, 16)
        Me.CardGroupBox.TabIndex = 0
        Me.CardGroupBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardGroupBox.Enabled = True
        Me.CardGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CardGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CardGroupBox.Visible = True
        Me.CardGroupBox.Name = "Frame1"
        Me.NameBox.AutoSize = False
        Me.NameBox.Enabled = False
        Me.NameBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.NameBox.ForeColor = System.Drawing.Color.FromARGB(0, 64, 64)
        Me.NameBox.Size = New System.Drawing.Size(145, 27)
        Me.NameBox.Location = New System.Drawing.Point(144, 160)
        Me.NameBox.TabIndex = 10
        Me.NameBox.AcceptsReturn = True
        Me.NameBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.NameBox.BackColor = System.Drawing.SystemColors.Window
        Me.NameBox.CausesValidation = True
        Me.NameBox.HideSelection = True
        Me.NameBox.ReadOnly = False
        Me.NameBox.MaxLength = 0
        Me.NameBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NameBox.MultiLine = False
        Me.NameBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NameBox.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.NameBox.TabStop = True
        Me.NameBox.Visible = True
        Me.NameBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NameBox.Name = "Text5"
        Me.ShortNameBox.AutoSize = False
        Me.ShortNameBox.Enabled = False
        Me.ShortNameBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ShortNameBox.ForeColor = System.Drawing.Color.FromARGB(0, 64, 64)
        Me.ShortNameBox.Size = New System.Drawing.Size(145, 27)
        Me.ShortNameBox.Location = New System.Drawing.Point(144, 126)
        Me.ShortNameBox.TabIndex = 9
        Me.ShortNameBox.AcceptsReturn = True
        Me.ShortNameBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ShortNameBox.BackColor = System.Drawing.SystemColors.Window
        Me.ShortNameBox.CausesValidation = True
        Me.ShortNameBox.HideSelection = True
        Me.ShortNameBox.ReadOnly = False
        Me.ShortNameBox.MaxLength = 0
        Me.ShortNameBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ShortNameBox.MultiLine = False
        Me.ShortNameBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShortNameBox.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ShortNameBox.TabStop = True
        Me.ShortNameBox.Visible = True
        Me.ShortNameBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ShortNameBox.Name = "Text4"
        Me.AreaBox.AutoSize = False
        Me.AreaBox.Enabled = False
        Me.AreaBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AreaBox.ForeColor = System.Drawing.Color.FromARGB(0, 64, 64)
        Me.AreaBox.Size = New System.Drawing.Size(145, 27)
        Me.AreaBox.Location = New System.Drawing.Point(144, 92)
        Me.AreaBox.TabIndex = 8
        Me.AreaBox.AcceptsReturn = True
        Me.AreaBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.AreaBox.BackColor = System.Drawing.SystemColors.Window
        Me.AreaBox.CausesValidation = True
        Me.AreaBox.HideSelection = True
        Me.AreaBox.ReadOnly = False
        Me.AreaBox.MaxLength = 0
        Me.AreaBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.AreaBox.MultiLine = False
        Me.AreaBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AreaBox.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.AreaBox.TabStop = True
        Me.AreaBox.Visible = True
        Me.AreaBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AreaBox.Name = "Text3"
        Me.FourthValueBox.AutoSize = False
        Me.FourthValueBox.Enabled = False
        Me.FourthValueBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FourthValueBox.ForeColor = System.Drawing.Color.FromARGB(0, 64, 64)
        Me.FourthValueBox.Size = New System.Drawing.Size(145, 27)
        Me.FourthValueBox.Location = New System.Drawing.Point(144, 56)
        Me.FourthValueBox.TabIndex = 7
        Me.FourthValueBox.AcceptsReturn = True
        Me.FourthValueBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.FourthValueBox.BackColor = System.Drawing.SystemColors.Window
        Me.FourthValueBox.CausesValidation = True
        Me.FourthValueBox.HideSelection = True
        Me.FourthValueBox.ReadOnly = False
        Me.FourthValueBox.MaxLength = 0
        Me.FourthValueBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FourthValueBox.MultiLine = False
        Me.FourthValueBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FourthValueBox.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FourthValueBox.TabStop = True
        Me.FourthValueBox.Visible = True
        Me.FourthValueBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FourthValueBox.Name = "Text2"
        Me.FifthValueBox.AutoSize = False
        Me.FifthValueBox.Enabled = False
        Me.FifthValueBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FifthValueBox.ForeColor = System.Drawing.Color.FromARGB(0, 64, 64)
        Me.FifthValueBox.Size = New System.Drawing.Size(145, 27)
        Me.FifthValueBox.Location = New System.Drawing.Point(144, 24)
        Me.FifthValueBox.TabIndex = 6
        Me.FifthValueBox.AcceptsReturn = True
        Me.FifthValueBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.FifthValueBox.BackColor = System.Drawing.SystemColors.Window
        Me.FifthValueBox.CausesValidation = True
        Me.FifthValueBox.HideSelection = True
        Me.FifthValueBox.ReadOnly = False
        Me.FifthValueBox.MaxLength = 0
        Me.FifthValueBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FifthValueBox.MultiLine = False
        Me.FifthValueBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FifthValueBox.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FifthValueBox.TabStop = True
        Me.FifthValueBox.Visible = True
        Me.FifthValueBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FifthValueBox.Name = "Text1"
        Me.PhotoBox.Size = New System.Drawing.Size(209, 225)
        Me.PhotoBox.Location = New System.Drawing.Point(304, 16)
        Me.PhotoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoBox.Enabled = True
        Me.PhotoBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PhotoBox.Visible = True
        Me.PhotoBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PhotoBox.Name = "Image1"
        Me.FifthLabel.Text = "Label5"
        Me.FifthLabel.Font = New System.Drawing.Font("Eras Light ITC", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FifthLabel.Size = New System.Drawing.Size(129, 25)
        Me.FifthLabel.Location = New System.Drawing.Point(8, 168)
        Me.FifthLabel.TabIndex = 5
        Me.FifthLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.FifthLabel.BackColor = System.Drawing.SystemColors.Control
        Me.FifthLabel.Enabled = True
        Me.FifthLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FifthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FifthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FifthLabel.UseMnemonic = True
        Me.FifthLabel.Visible = True
        Me.FifthLabel.AutoSize = False
        Me.FifthLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FifthLabel.Name = "Label5"
        Me.FourthLabel.Text = "Label4"
        Me.FourthLabel.Font = New System.Drawing.Font("Eras Light ITC", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FourthLabel.Size = New System.Drawing.Size(129, 25)
        Me.FourthLabel.Location = New System.Drawing.Point(8, 132)
        Me.FourthLabel.TabIndex = 4
        Me.FourthLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.FourthLabel.BackColor = System.Drawing.SystemColors.Control
        Me.FourthLabel.Enabled = True
        Me.FourthLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FourthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FourthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FourthLabel.UseMnemonic = True
        Me.FourthLabel.Visible = True
        Me.FourthLabel.AutoSize = False
        Me.FourthLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FourthLabel.Name = "Label4"
        Me.AreaLabel.Text = "Alanı:"
        Me.AreaLabel.Font = New System.Drawing.Font("Eras Light ITC", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AreaLabel.Size = New System.Drawing.Size(129, 25)
        Me.AreaLabel.Location = New System.Drawing.Point(8, 96)
        Me.AreaLabel.TabIndex = 3
        Me.AreaLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.AreaLabel.BackColor = System.Drawing.SystemColors.Control
        Me.AreaLabel.Enabled = True
        Me.AreaLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.AreaLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AreaLabel.UseMnemonic = True
        Me.AreaLabel.Visible = True
        Me.AreaLabel.AutoSize = False
        Me.AreaLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AreaLabel.Name = "Label3"
        Me.ShortNameLabel.Text = "Kısa Adı"
        Me.ShortNameLabel.Font = New System.Drawing.Font("Eras Light ITC", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShortNameLabel.Size = New System.Drawing.Size(129, 25)
        Me.ShortNameLabel.Location = New System.Drawing.Point(8, 60)
        Me.ShortNameLabel.TabIndex = 2
        Me.ShortNameLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ShortNameLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ShortNameLabel.Enabled = True
        Me.ShortNameLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ShortNameLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ShortNameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShortNameLabel.UseMnemonic = True
        Me.ShortNameLabel.Visible = True
        Me.ShortNameLabel.AutoSize = False
        Me.ShortNameLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ShortNameLabel.Name = "Label2"
        Me.NameLabel.Text = "Adı Soyadı:"
        Me.NameLabel.Font = New System.Drawing.Font("Eras Light ITC", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.Size = New System.Drawing.Size(129, 25)
        Me.NameLabel.Location = New System.Drawing.Point(8, 24)
        Me.NameLabel.TabIndex = 1
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.NameLabel.BackColor = System.Drawing.SystemColors.Control
        Me.NameLabel.Enabled = True
        Me.NameLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NameLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NameLabel.UseMnemonic = True
        Me.NameLabel.Visible = True
        Me.NameLabel.AutoSize = False
        Me.NameLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NameLabel.Name = "Label1"
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.CardGroupBox)
        Me.CardGroupBox.Controls.Add(Me.NameBox)
        Me.CardGroupBox.Controls.Add(Me.ShortNameBox)
        Me.CardGroupBox.Controls.Add(Me.AreaBox)
        Me.CardGroupBox.Controls.Add(Me.FourthValueBox)
        Me.CardGroupBox.Controls.Add(Me.FifthValueBox)
        Me.CardGroupBox.Controls.Add(Me.PhotoBox)
        Me.CardGroupBox.Controls.Add(Me.FifthLabel)
        Me.CardGroupBox.Controls.Add(Me.FourthLabel)
        Me.CardGroupBox.Controls.Add(Me.AreaLabel)
        Me.CardGroupBox.Controls.Add(Me.ShortNameLabel)
        Me.CardGroupBox.Controls.Add(Me.NameLabel)
    End Sub
End Class
