Partial Class LessonAssignForm
#Region "Windows Form Designer generated code "
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
		Me.HintToolTip = New System.Windows.Forms.ToolTip(components)
		Me.DeleteAllButton = New System.Windows.Forms.Button
		Me.AssignButton = New System.Windows.Forms.Button
		Me.CloseButton = New System.Windows.Forms.Button
		Me.AssignmentGroupBox = New System.Windows.Forms.GroupBox
		Me.SecondTextBox = New System.Windows.Forms.TextBox
		Me.FirstTextBox = New System.Windows.Forms.TextBox
		Me.SlotComboBox = New System.Windows.Forms.ComboBox
		Me.DayComboBox = New System.Windows.Forms.ComboBox
		Me.LessonComboBox = New System.Windows.Forms.ComboBox
		Me.TeacherComboBox = New System.Windows.Forms.ComboBox
		Me.HourLabel = New System.Windows.Forms.Label
		Me.BranchLabel = New System.Windows.Forms.Label
		Me.SlotLabel = New System.Windows.Forms.Label
		Me.DayLabel = New System.Windows.Forms.Label
		Me.LessonLabel = New System.Windows.Forms.Label
		Me.TeacherLabel = New System.Windows.Forms.Label
		Me.AssignmentGroupBox.SuspendLayout()
		Me.SuspendLayout()
		Me.DeleteAllButton.BackColor = System.Drawing.SystemColors.Control
		Me.DeleteAllButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.DeleteAllButton.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.DeleteAllButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.DeleteAllButton.Location = New System.Drawing.Point(8, 304)
		Me.DeleteAllButton.Name = "Command3"
		Me.DeleteAllButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.DeleteAllButton.Size = New System.Drawing.Size(491, 33)
		Me.DeleteAllButton.TabIndex = 15
		Me.DeleteAllButton.Text = "Sabit Atanmış Bütün Saatleri Sil"
		Me.DeleteAllButton.UseVisualStyleBackColor = False
		Me.AssignButton.BackColor = System.Drawing.SystemColors.Control
		Me.AssignButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.AssignButton.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.AssignButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AssignButton.Location = New System.Drawing.Point(8, 272)
		Me.AssignButton.Name = "Command2"
		Me.AssignButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AssignButton.Size = New System.Drawing.Size(372, 25)
		Me.AssignButton.TabIndex = 14
		Me.AssignButton.Text = "Dersi Ata"
		Me.AssignButton.UseVisualStyleBackColor = False
		Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
		Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CloseButton.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CloseButton.Location = New System.Drawing.Point(386, 273)
		Me.CloseButton.Name = "Command1"
		Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CloseButton.Size = New System.Drawing.Size(113, 25)
		Me.CloseButton.TabIndex = 9
		Me.CloseButton.Text = "Kapat"
		Me.CloseButton.UseVisualStyleBackColor = False
		Me.AssignmentGroupBox.BackColor = System.Drawing.SystemColors.Control
		Me.AssignmentGroupBox.Controls.Add(Me.SecondTextBox)
		Me.AssignmentGroupBox.Controls.Add(Me.FirstTextBox)
		Me.AssignmentGroupBox.Controls.Add(Me.SlotComboBox)
		Me.AssignmentGroupBox.Controls.Add(Me.DayComboBox)
		Me.AssignmentGroupBox.Controls.Add(Me.LessonComboBox)
		Me.AssignmentGroupBox.Controls.Add(Me.TeacherComboBox)
		Me.AssignmentGroupBox.Controls.Add(Me.HourLabel)
		Me.AssignmentGroupBox.Controls.Add(Me.BranchLabel)
		Me.AssignmentGroupBox.Controls.Add(Me.SlotLabel)
		Me.AssignmentGroupBox.Controls.Add(Me.DayLabel)
		Me.AssignmentGroupBox.Controls.Add(Me.LessonLabel)
		Me.AssignmentGroupBox.Controls.Add(Me.TeacherLabel)
		Me.AssignmentGroupBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.AssignmentGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AssignmentGroupBox.Location = New System.Drawing.Point(8, 8)
		Me.AssignmentGroupBox.Name = "Frame1"
		Me.AssignmentGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AssignmentGroupBox.Size = New System.Drawing.Size(497, 257)
		Me.AssignmentGroupBox.TabIndex = 0
		Me.AssignmentGroupBox.TabStop = False
		Me.AssignmentGroupBox.Text = "Ders Ata"
		Me.SecondTextBox.AcceptsReturn = True
		Me.SecondTextBox.BackColor = System.Drawing.SystemColors.Window
		Me.SecondTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.SecondTextBox.Enabled = False
		Me.SecondTextBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.SecondTextBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SecondTextBox.Location = New System.Drawing.Point(112, 131)
		Me.SecondTextBox.MaxLength = 0
		Me.SecondTextBox.Name = "Text2"
		Me.SecondTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SecondTextBox.Size = New System.Drawing.Size(379, 26)
		Me.SecondTextBox.TabIndex = 13
		Me.FirstTextBox.AcceptsReturn = True
		Me.FirstTextBox.BackColor = System.Drawing.SystemColors.Window
		Me.FirstTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.FirstTextBox.Enabled = False
		Me.FirstTextBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.FirstTextBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FirstTextBox.Location = New System.Drawing.Point(112, 197)
		Me.FirstTextBox.MaxLength = 0
		Me.FirstTextBox.Name = "Text1"
		Me.FirstTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FirstTextBox.Size = New System.Drawing.Size(379, 26)
		Me.FirstTextBox.TabIndex = 11
		Me.SlotComboBox.BackColor = System.Drawing.SystemColors.Window
		Me.SlotComboBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.SlotComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.SlotComboBox.Enabled = False
		Me.SlotComboBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.SlotComboBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SlotComboBox.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6"})
		Me.SlotComboBox.Location = New System.Drawing.Point(112, 164)
		Me.SlotComboBox.Name = "Combo4"
		Me.SlotComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SlotComboBox.Size = New System.Drawing.Size(379, 26)
		Me.SlotComboBox.TabIndex = 6
		Me.DayComboBox.BackColor = System.Drawing.SystemColors.Window
		Me.DayComboBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.DayComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.DayComboBox.Enabled = False
		Me.DayComboBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.DayComboBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.DayComboBox.Items.AddRange(New Object() {"Pazartesi", "Salı", "Çarşamba", "Perşembe", "Cuma"})
		Me.DayComboBox.Location = New System.Drawing.Point(112, 98)
		Me.DayComboBox.Name = "Combo3"
		Me.DayComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.DayComboBox.Size = New System.Drawing.Size(379, 26)
		Me.DayComboBox.TabIndex = 5
		Me.LessonComboBox.BackColor = System.Drawing.SystemColors.Window
		Me.LessonComboBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.LessonComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.LessonComboBox.Enabled = False
		Me.LessonComboBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.LessonComboBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LessonComboBox.Location = New System.Drawing.Point(112, 65)
		Me.LessonComboBox.Name = "Combo2"
		Me.LessonComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LessonComboBox.Size = New System.Drawing.Size(379, 26)
		Me.LessonComboBox.TabIndex = 4
		Me.TeacherComboBox.BackColor = System.Drawing.SystemColors.Window
		Me.TeacherComboBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.TeacherComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.TeacherComboBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.TeacherComboBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TeacherComboBox.Location = New System.Drawing.Point(112, 32)
		Me.TeacherComboBox.Name = "Combo1"
		Me.TeacherComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TeacherComboBox.Size = New System.Drawing.Size(379, 26)
		Me.TeacherComboBox.TabIndex = 3
		Me.HourLabel.BackColor = System.Drawing.SystemColors.Control
		Me.HourLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.HourLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.HourLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.HourLabel.Location = New System.Drawing.Point(8, 136)
		Me.HourLabel.Name = "Label6"
		Me.HourLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HourLabel.Size = New System.Drawing.Size(97, 25)
		Me.HourLabel.TabIndex = 12
		Me.HourLabel.Text = "Saat:"
		Me.BranchLabel.BackColor = System.Drawing.SystemColors.Control
		Me.BranchLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BranchLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.BranchLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BranchLabel.Location = New System.Drawing.Point(8, 200)
		Me.BranchLabel.Name = "Label5"
		Me.BranchLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BranchLabel.Size = New System.Drawing.Size(97, 25)
		Me.BranchLabel.TabIndex = 10
		Me.BranchLabel.Text = "Şube:"
		Me.SlotLabel.BackColor = System.Drawing.SystemColors.Control
		Me.SlotLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.SlotLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.SlotLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SlotLabel.Location = New System.Drawing.Point(8, 168)
		Me.SlotLabel.Name = "Label4"
		Me.SlotLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SlotLabel.Size = New System.Drawing.Size(97, 25)
		Me.SlotLabel.TabIndex = 8
		Me.SlotLabel.Text = "Dilim:"
		Me.DayLabel.BackColor = System.Drawing.SystemColors.Control
		Me.DayLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.DayLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.DayLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.DayLabel.Location = New System.Drawing.Point(8, 104)
		Me.DayLabel.Name = "Label3"
		Me.DayLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.DayLabel.Size = New System.Drawing.Size(97, 25)
		Me.DayLabel.TabIndex = 7
		Me.DayLabel.Text = "Gün:"
		Me.LessonLabel.BackColor = System.Drawing.SystemColors.Control
		Me.LessonLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.LessonLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.LessonLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LessonLabel.Location = New System.Drawing.Point(8, 72)
		Me.LessonLabel.Name = "Label2"
		Me.LessonLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LessonLabel.Size = New System.Drawing.Size(97, 25)
		Me.LessonLabel.TabIndex = 2
		Me.LessonLabel.Text = "Ders:"
		Me.TeacherLabel.BackColor = System.Drawing.SystemColors.Control
		Me.TeacherLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.TeacherLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
		Me.TeacherLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TeacherLabel.Location = New System.Drawing.Point(8, 40)
		Me.TeacherLabel.Name = "Label1"
		Me.TeacherLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TeacherLabel.Size = New System.Drawing.Size(97, 25)
		Me.TeacherLabel.TabIndex = 1
		Me.TeacherLabel.Text = "Öğretmen:"
		Me.AcceptButton = Me.AssignButton
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.CloseButton
		Me.ClientSize = New System.Drawing.Size(517, 345)
		Me.Controls.Add(Me.DeleteAllButton)
		Me.Controls.Add(Me.AssignButton)
		Me.Controls.Add(Me.CloseButton)
		Me.Controls.Add(Me.AssignmentGroupBox)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ders_ata_auto"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.Text = "Ders Ata"
		Me.AssignmentGroupBox.ResumeLayout(False)
		Me.AssignmentGroupBox.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Public HintToolTip As System.Windows.Forms.ToolTip
	Public WithEvents DeleteAllButton As System.Windows.Forms.Button
	Public WithEvents AssignButton As System.Windows.Forms.Button
	Public WithEvents CloseButton As System.Windows.Forms.Button
	Public WithEvents SecondTextBox As System.Windows.Forms.TextBox
	Public WithEvents FirstTextBox As System.Windows.Forms.TextBox
	Public WithEvents SlotComboBox As System.Windows.Forms.ComboBox
	Public WithEvents DayComboBox As System.Windows.Forms.ComboBox
	Public WithEvents LessonComboBox As System.Windows.Forms.ComboBox
	Public WithEvents TeacherComboBox As System.Windows.Forms.ComboBox
	Public WithEvents HourLabel As System.Windows.Forms.Label
	Public WithEvents BranchLabel As System.Windows.Forms.Label
	Public WithEvents SlotLabel As System.Windows.Forms.Label
	Public WithEvents DayLabel As System.Windows.Forms.Label
	Public WithEvents LessonLabel As System.Windows.Forms.Label
	Public WithEvents TeacherLabel As System.Windows.Forms.Label
	Public WithEvents AssignmentGroupBox As System.Windows.Forms.GroupBox
#End Region 
End Class
