Partial Class ders_ata

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public Hints As System.Windows.Forms.ToolTip
    'NOTE: Das folgende Verfahren ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ders_ata))
        Me.components = New System.ComponentModel.Container()
        Me.Hints = New System.Windows.Forms.ToolTip(components)
        Me.Hints.Active = True
        Me.MainGroup = New System.Windows.Forms.GroupBox()
        Me.NotesBox = New System.Windows.Forms.ComboBox()
        Me.HourBox = New System.Windows.Forms.ComboBox()
        Me.DayBox = New System.Windows.Forms.ComboBox()
        Me.LessonBox = New System.Windows.Forms.ComboBox()
        Me.TeacherBox = New System.Windows.Forms.ComboBox()
        Me.HourLabel = New System.Windows.Forms.Label()
        Me.DayLabel = New System.Windows.Forms.Label()
        Me.LessonLabel = New System.Windows.Forms.Label()
        Me.TeacherLabel = New System.Windows.Forms.Label()
        Me.Text = "Ders Ata"
        Me.ClientSize = New System.Drawing.Size(1028, 570)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "ders_ata"
        Me.MainGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.MainGroup.Text = "Frame1"
        Me.MainGroup.Size = New System.Drawing.Size(969, 513)
        Me.MainGroup.Location = New System.Drawing.Point(24, 16)
        Me.MainGroup.TabIndex = 0
        Me.MainGroup.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainGroup.Enabled = True
        Me.MainGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MainGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainGroup.Visible = True
        Me.MainGroup.Name = "Frame1"
        Me.NotesBox.Size = New System.Drawing.Size(233, 21)
        Me.NotesBox.Location = New System.Drawing.Point(256, 168)
        Me.NotesBox.TabIndex = 9
        Me.NotesBox.Text = "Combo5"
        Me.NotesBox.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesBox.BackColor = System.Drawing.SystemColors.Window
        Me.NotesBox.CausesValidation = True
        Me.NotesBox.Enabled = True
        Me.NotesBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NotesBox.IntegralHeight = True
        Me.NotesBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.NotesBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NotesBox.Sorted = False
        Me.NotesBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.NotesBox.TabStop = True
        Me.NotesBox.Visible = True
        Me.NotesBox.Name = "Combo5"
        Me.HourBox.Size = New System.Drawing.Size(233, 21)
        Me.HourBox.Location = New System.Drawing.Point(256, 136)
        Me.HourBox.Items.AddRange(New Object(){"1", "2", "3", "4", "5", "6"})
        Me.HourBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HourBox.TabIndex = 6
        Me.HourBox.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HourBox.BackColor = System.Drawing.SystemColors.Window
        Me.HourBox.CausesValidation = True
        Me.HourBox.Enabled = True
        Me.HourBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HourBox.IntegralHeight = True
        Me.HourBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.HourBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HourBox.Sorted = False
        Me.HourBox.TabStop = True
        Me.HourBox.Visible = True
        Me.HourBox.Name = "Combo4"
        Me.DayBox.Size = New System.Drawing.Size(233, 21)
        Me.DayBox.Location = New System.Drawing.Point(256, 104)
        Me.DayBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DayBox.TabIndex = 5
        Me.DayBox.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DayBox.BackColor = System.Drawing.SystemColors.Window
        Me.DayBox.CausesValidation = True
        Me.DayBox.Enabled = True
        Me.DayBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DayBox.IntegralHeight = True
        Me.DayBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.DayBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DayBox.Sorted = False
        Me.DayBox.TabStop = True
        Me.DayBox.Visible = True
        Me.DayBox.Name = "Combo3"
        Me.LessonBox.Size = New System.Drawing.Size(233, 21)
        Me.LessonBox.Location = New System.Drawing.Point(256, 72)
        Me.LessonBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LessonBox.TabIndex = 4
        Me.LessonBox.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LessonBox.BackColor = System.Drawing.SystemColors.Window
        Me.LessonBox.CausesValidation = True
        Me.LessonBox.Enabled = True
        Me.LessonBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LessonBox.IntegralHeight = True
        Me.LessonBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LessonBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LessonBox.Sorted = False
        Me.LessonBox.TabStop = True
        Me.LessonBox.Visible = True
        Me.LessonBox.Name = "Combo2"
        Me.TeacherBox.Size = New System.Drawing.Size(233, 21)
        Me.TeacherBox.Location = New System.Drawing.Point(256, 40)
        Me.TeacherBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TeacherBox.TabIndex = 3
        Me.TeacherBox.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeacherBox.BackColor = System.Drawing.SystemColors.Window
        Me.TeacherBox.CausesValidation = True
        Me.TeacherBox.Enabled = True
        Me.TeacherBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TeacherBox.IntegralHeight = True
        Me.TeacherBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.TeacherBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TeacherBox.Sorted = False
        Me.TeacherBox.TabStop = True
        Me.TeacherBox.Visible = True
        Me.TeacherBox.Name = "Combo1"
        Me.HourLabel.Text = "Saat:"
        Me.HourLabel.Size = New System.Drawing.Size(225, 25)
        Me.HourLabel.Location = New System.Drawing.Point(16, 128)
        Me.HourLabel.TabIndex = 8
        Me.HourLabel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HourLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.HourLabel.BackColor = System.Drawing.SystemColors.Control
        Me.HourLabel.Enabled = True
        Me.HourLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HourLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HourLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HourLabel.UseMnemonic = True
        Me.HourLabel.Visible = True
        Me.HourLabel.AutoSize = False
        Me.HourLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HourLabel.Name = "Label4"
        Me.DayLabel.Text = "Gün:"
        Me.DayLabel.Size = New System.Drawing.Size(225, 17)
        Me.DayLabel.Location = New System.Drawing.Point(16, 96)
        Me.DayLabel.TabIndex = 7
        Me.DayLabel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DayLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.DayLabel.BackColor = System.Drawing.SystemColors.Control
        Me.DayLabel.Enabled = True
        Me.DayLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DayLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DayLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DayLabel.UseMnemonic = True
        Me.DayLabel.Visible = True
        Me.DayLabel.AutoSize = False
        Me.DayLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DayLabel.Name = "Label3"
        Me.LessonLabel.Text = "Ders:"
        Me.LessonLabel.Size = New System.Drawing.Size(225, 17)
        Me.LessonLabel.Location = New System.Drawing.Point(16, 64)
        Me.LessonLabel.TabIndex = 2
        Me.LessonLabel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LessonLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LessonLabel.BackColor = System.Drawing.SystemColors.Control
        Me.LessonLabel.Enabled = True
        Me.LessonLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LessonLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LessonLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LessonLabel.UseMnemonic = True
        Me.LessonLabel.Visible = True
        Me.LessonLabel.AutoSize = False
        Me.LessonLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LessonLabel.Name = "Label2"
        Me.TeacherLabel.Text = "Öğretmen:"
        Me.TeacherLabel.Size = New System.Drawing.Size(225, 17)
        Me.TeacherLabel.Location = New System.Drawing.Point(16, 40)
        Me.TeacherLabel.TabIndex = 1
        Me.TeacherLabel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeacherLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TeacherLabel.BackColor = System.Drawing.SystemColors.Control
        Me.TeacherLabel.Enabled = True
        Me.TeacherLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeacherLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TeacherLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TeacherLabel.UseMnemonic = True
        Me.TeacherLabel.Visible = True
        Me.TeacherLabel.AutoSize = False
        Me.TeacherLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TeacherLabel.Name = "Label1"
        Me.Controls.Add(MainGroup)
        Me.MainGroup.Controls.Add(NotesBox)
        Me.MainGroup.Controls.Add(HourBox)
        Me.MainGroup.Controls.Add(DayBox)
        Me.MainGroup.Controls.Add(LessonBox)
        Me.MainGroup.Controls.Add(TeacherBox)
        Me.MainGroup.Controls.Add(HourLabel)
        Me.MainGroup.Controls.Add(DayLabel)
        Me.MainGroup.Controls.Add(LessonLabel)
        Me.MainGroup.Controls.Add(TeacherLabel)
    End Sub
    Public WithEvents NotesBox As System.Windows.Forms.ComboBox
    Public WithEvents HourBox As System.Windows.Forms.ComboBox
    Public WithEvents DayBox As System.Windows.Forms.ComboBox
    Public WithEvents LessonBox As System.Windows.Forms.ComboBox
    Public WithEvents TeacherBox As System.Windows.Forms.ComboBox
    Public WithEvents HourLabel As System.Windows.Forms.Label
    Public WithEvents DayLabel As System.Windows.Forms.Label
    Public WithEvents LessonLabel As System.Windows.Forms.Label
    Public WithEvents TeacherLabel As System.Windows.Forms.Label
    Public WithEvents MainGroup As System.Windows.Forms.GroupBox
End Class
