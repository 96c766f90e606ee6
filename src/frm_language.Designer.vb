<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_language
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LanguageGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TurkishCheck As System.Windows.Forms.CheckBox
    Friend WithEvents KurdishCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EnglishCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LanguageGroup = New System.Windows.Forms.GroupBox()
        Me.EnglishCheck = New System.Windows.Forms.CheckBox()
        Me.KurdishCheck = New System.Windows.Forms.CheckBox()
        Me.TurkishCheck = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.LanguageGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'LanguageGroup
        '
        Me.LanguageGroup.Controls.Add(Me.EnglishCheck)
        Me.LanguageGroup.Controls.Add(Me.KurdishCheck)
        Me.LanguageGroup.Controls.Add(Me.TurkishCheck)
        Me.LanguageGroup.Location = New System.Drawing.Point(16, 16)
        Me.LanguageGroup.Name = "GroupBox1"
        Me.LanguageGroup.Size = New System.Drawing.Size(240, 184)
        Me.LanguageGroup.TabIndex = 0
        Me.LanguageGroup.TabStop = False
        Me.LanguageGroup.Text = "Dil Seçimi"
        '
        'EnglishCheck
        '
        Me.EnglishCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EnglishCheck.Location = New System.Drawing.Point(16, 133)
        Me.EnglishCheck.Name = "CheckBox3"
        Me.EnglishCheck.Size = New System.Drawing.Size(208, 24)
        Me.EnglishCheck.TabIndex = 2
        Me.EnglishCheck.Text = "English"
        '
        'KurdishCheck
        '
        Me.KurdishCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KurdishCheck.Location = New System.Drawing.Point(16, 85)
        Me.KurdishCheck.Name = "CheckBox2"
        Me.KurdishCheck.Size = New System.Drawing.Size(208, 24)
        Me.KurdishCheck.TabIndex = 1
        Me.KurdishCheck.Text = "Kurdi"
        '
        'TurkishCheck
        '
        Me.TurkishCheck.Checked = True
        Me.TurkishCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TurkishCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TurkishCheck.Location = New System.Drawing.Point(16, 37)
        Me.TurkishCheck.Name = "CheckBox1"
        Me.TurkishCheck.Size = New System.Drawing.Size(208, 24)
        Me.TurkishCheck.TabIndex = 0
        Me.TurkishCheck.Text = "Türkçe"
        '
        'OkButton
        '
        Me.OkButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.OkButton.Location = New System.Drawing.Point(0, 224)
        Me.OkButton.Name = "Button1"
        Me.OkButton.Size = New System.Drawing.Size(272, 32)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "Tamam"
        '
        'frm_language
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(272, 256)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.LanguageGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_language"
        Me.Text = "Bridarix Schedule Maker"
        Me.LanguageGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
