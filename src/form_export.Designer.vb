<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_export
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ContentPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FormatPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.PdfRadioButton = New System.Windows.Forms.RadioButton()
        Me.ExcelRadioButton = New System.Windows.Forms.RadioButton()
        Me.BranchPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.BranchListBox = New System.Windows.Forms.CheckedListBox()
        Me.BranchSelectionPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.SelectAllBranchesRadioButton = New System.Windows.Forms.RadioButton()
        Me.DeselectAllBranchesRadioButton = New System.Windows.Forms.RadioButton()
        Me.TeacherPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.TeacherListBox = New System.Windows.Forms.CheckedListBox()
        Me.TeacherSelectionPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.SelectAllTeachersRadioButton = New System.Windows.Forms.RadioButton()
        Me.DeselectAllTeachersRadioButton = New System.Windows.Forms.RadioButton()
        Me.GeneralProgramPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.BranchGeneralProgramCheckBox = New System.Windows.Forms.CheckBox()
        Me.TeacherGeneralProgramCheckBox = New System.Windows.Forms.CheckBox()
        Me.ButtonPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.PromptLabel = New System.Windows.Forms.Label()
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.FormatPanel.SuspendLayout()
        Me.BranchPanel.SuspendLayout()
        Me.BranchSelectionPanel.SuspendLayout()
        Me.TeacherPanel.SuspendLayout()
        Me.TeacherSelectionPanel.SuspendLayout()
        Me.GeneralProgramPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.SystemColors.Control
        Me.MainPanel.ColumnCount = 3
        Me.MainPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 2.12766!))
        Me.MainPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 95.74467!))
        Me.MainPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 2.127659!))
        Me.MainPanel.Controls.Add(Me.ContentPanel, 1, 1)
        Me.MainPanel.Controls.Add(Me.ButtonPanel, 1, 2)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "TableLayoutPanel1"
        Me.MainPanel.RowCount = 4
        Me.MainPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 2.12766!))
        Me.MainPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 95.74468!))
        Me.MainPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.MainPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 2.12766!))
        Me.MainPanel.Size = New System.Drawing.Size(553, 476)
        Me.MainPanel.TabIndex = 0
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ContentPanel.ColumnCount = 2
        Me.MainPanel.SetColumnSpan(Me.ContentPanel, 2)
        Me.ContentPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ContentPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ContentPanel.Controls.Add(Me.FormatPanel, 0, 2)
        Me.ContentPanel.Controls.Add(Me.BranchPanel, 0, 0)
        Me.ContentPanel.Controls.Add(Me.TeacherPanel, 1, 0)
        Me.ContentPanel.Controls.Add(Me.GeneralProgramPanel, 0, 1)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(14, 12)
        Me.ContentPanel.Name = "TableLayoutPanel2"
        Me.ContentPanel.RowCount = 3
        Me.ContentPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ContentPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.ContentPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.ContentPanel.Size = New System.Drawing.Size(536, 403)
        Me.ContentPanel.TabIndex = 0
        '
        'FormatPanel
        '
        Me.FormatPanel.BackColor = System.Drawing.SystemColors.Control
        Me.FormatPanel.ColumnCount = 2
        Me.ContentPanel.SetColumnSpan(Me.FormatPanel, 2)
        Me.FormatPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FormatPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FormatPanel.Controls.Add(Me.PdfRadioButton, 0, 0)
        Me.FormatPanel.Controls.Add(Me.ExcelRadioButton, 1, 0)
        Me.FormatPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormatPanel.Location = New System.Drawing.Point(3, 342)
        Me.FormatPanel.Name = "TableLayoutPanel5"
        Me.FormatPanel.RowCount = 1
        Me.FormatPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FormatPanel.Size = New System.Drawing.Size(530, 58)
        Me.FormatPanel.TabIndex = 1
        '
        'PdfRadioButton
        '
        Me.PdfRadioButton.AutoSize = True
        Me.PdfRadioButton.Checked = True
        Me.PdfRadioButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PdfRadioButton.Image = My.Resources.Resources.aa
        Me.PdfRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.PdfRadioButton.Name = "RadioButton_PDF"
        Me.PdfRadioButton.Size = New System.Drawing.Size(259, 52)
        Me.PdfRadioButton.TabIndex = 0
        Me.PdfRadioButton.TabStop = True
        Me.PdfRadioButton.Text = "PDF"
        Me.PdfRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PdfRadioButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PdfRadioButton.UseVisualStyleBackColor = True
        '
        'ExcelRadioButton
        '
        Me.ExcelRadioButton.AutoSize = True
        Me.ExcelRadioButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExcelRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ExcelRadioButton.Image = My.Resources.Resources.i
        Me.ExcelRadioButton.Location = New System.Drawing.Point(268, 3)
        Me.ExcelRadioButton.Name = "RadioButton_Excel"
        Me.ExcelRadioButton.Size = New System.Drawing.Size(259, 52)
        Me.ExcelRadioButton.TabIndex = 1
        Me.ExcelRadioButton.Text = "Excel"
        Me.ExcelRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ExcelRadioButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ExcelRadioButton.UseVisualStyleBackColor = True
        '
        'BranchPanel
        '
        Me.BranchPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BranchPanel.ColumnCount = 1
        Me.BranchPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BranchPanel.Controls.Add(Me.BranchListBox, 0, 0)
        Me.BranchPanel.Controls.Add(Me.BranchSelectionPanel, 0, 1)
        Me.BranchPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BranchPanel.Location = New System.Drawing.Point(3, 3)
        Me.BranchPanel.Name = "TableLayoutPanel3"
        Me.BranchPanel.RowCount = 2
        Me.BranchPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BranchPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.BranchPanel.Size = New System.Drawing.Size(262, 233)
        Me.BranchPanel.TabIndex = 6
        '
        'BranchListBox
        '
        Me.BranchListBox.CheckOnClick = True
        Me.BranchListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BranchListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BranchListBox.FormattingEnabled = True
        Me.BranchListBox.Items.AddRange(New Object() {"Deniz", "Ozan", "Hakkari"})
        Me.BranchListBox.Location = New System.Drawing.Point(3, 3)
        Me.BranchListBox.MultiColumn = True
        Me.BranchListBox.Name = "CheckedListBox_subeler"
        Me.BranchListBox.Size = New System.Drawing.Size(256, 195)
        Me.BranchListBox.TabIndex = 2
        '
        'BranchSelectionPanel
        '
        Me.BranchSelectionPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BranchSelectionPanel.ColumnCount = 2
        Me.BranchSelectionPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BranchSelectionPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BranchSelectionPanel.Controls.Add(Me.SelectAllBranchesRadioButton, 0, 0)
        Me.BranchSelectionPanel.Controls.Add(Me.DeselectAllBranchesRadioButton, 1, 0)
        Me.BranchSelectionPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BranchSelectionPanel.Location = New System.Drawing.Point(3, 204)
        Me.BranchSelectionPanel.Name = "TableLayoutPanel8"
        Me.BranchSelectionPanel.RowCount = 1
        Me.BranchSelectionPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BranchSelectionPanel.Size = New System.Drawing.Size(256, 26)
        Me.BranchSelectionPanel.TabIndex = 3
        '
        'SelectAllBranchesRadioButton
        '
        Me.SelectAllBranchesRadioButton.AutoSize = True
        Me.SelectAllBranchesRadioButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectAllBranchesRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SelectAllBranchesRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.SelectAllBranchesRadioButton.Name = "RadioButton_tumunu_sec_a"
        Me.SelectAllBranchesRadioButton.Size = New System.Drawing.Size(122, 20)
        Me.SelectAllBranchesRadioButton.TabIndex = 0
        Me.SelectAllBranchesRadioButton.TabStop = True
        Me.SelectAllBranchesRadioButton.Text = "Tümünü Seç"
        Me.SelectAllBranchesRadioButton.UseVisualStyleBackColor = True
        '
        'DeselectAllBranchesRadioButton
        '
        Me.DeselectAllBranchesRadioButton.AutoSize = True
        Me.DeselectAllBranchesRadioButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeselectAllBranchesRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DeselectAllBranchesRadioButton.Location = New System.Drawing.Point(131, 3)
        Me.DeselectAllBranchesRadioButton.Name = "RadioButton_tumunu_kaldir_a"
        Me.DeselectAllBranchesRadioButton.Size = New System.Drawing.Size(122, 20)
        Me.DeselectAllBranchesRadioButton.TabIndex = 1
        Me.DeselectAllBranchesRadioButton.TabStop = True
        Me.DeselectAllBranchesRadioButton.Text = "Tümünü Kaldır"
        Me.DeselectAllBranchesRadioButton.UseVisualStyleBackColor = True
        '
        'TeacherPanel
        '
        Me.TeacherPanel.BackColor = System.Drawing.SystemColors.Control
        Me.TeacherPanel.ColumnCount = 1
        Me.TeacherPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TeacherPanel.Controls.Add(Me.TeacherListBox, 0, 0)
        Me.TeacherPanel.Controls.Add(Me.TeacherSelectionPanel, 0, 1)
        Me.TeacherPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TeacherPanel.Location = New System.Drawing.Point(271, 3)
        Me.TeacherPanel.Name = "TableLayoutPanel4"
        Me.TeacherPanel.RowCount = 2
        Me.TeacherPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TeacherPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TeacherPanel.Size = New System.Drawing.Size(262, 233)
        Me.TeacherPanel.TabIndex = 7
        '
        'TeacherListBox
        '
        Me.TeacherListBox.CheckOnClick = True
        Me.TeacherListBox.ColumnWidth = 256
        Me.TeacherListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TeacherListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TeacherListBox.FormattingEnabled = True
        Me.TeacherListBox.Items.AddRange(New Object() {"Hakkari", "Colemerg", "Deniz"})
        Me.TeacherListBox.Location = New System.Drawing.Point(3, 3)
        Me.TeacherListBox.MultiColumn = True
        Me.TeacherListBox.Name = "CheckedListBox_ogretmenler"
        Me.TeacherListBox.Size = New System.Drawing.Size(256, 195)
        Me.TeacherListBox.TabIndex = 2
        '
        'TeacherSelectionPanel
        '
        Me.TeacherSelectionPanel.BackColor = System.Drawing.SystemColors.Control
        Me.TeacherSelectionPanel.ColumnCount = 2
        Me.TeacherSelectionPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TeacherSelectionPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TeacherSelectionPanel.Controls.Add(Me.SelectAllTeachersRadioButton, 0, 0)
        Me.TeacherSelectionPanel.Controls.Add(Me.DeselectAllTeachersRadioButton, 1, 0)
        Me.TeacherSelectionPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TeacherSelectionPanel.Location = New System.Drawing.Point(3, 204)
        Me.TeacherSelectionPanel.Name = "TableLayoutPanel9"
        Me.TeacherSelectionPanel.RowCount = 1
        Me.TeacherSelectionPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TeacherSelectionPanel.Size = New System.Drawing.Size(256, 26)
        Me.TeacherSelectionPanel.TabIndex = 3
        '
        'SelectAllTeachersRadioButton
        '
        Me.SelectAllTeachersRadioButton.AutoSize = True
        Me.SelectAllTeachersRadioButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectAllTeachersRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SelectAllTeachersRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.SelectAllTeachersRadioButton.Name = "RadioButton_tumunu_sec_b"
        Me.SelectAllTeachersRadioButton.Size = New System.Drawing.Size(122, 20)
        Me.SelectAllTeachersRadioButton.TabIndex = 0
        Me.SelectAllTeachersRadioButton.TabStop = True
        Me.SelectAllTeachersRadioButton.Text = "Tümünü Seç"
        Me.SelectAllTeachersRadioButton.UseVisualStyleBackColor = True
        '
        'DeselectAllTeachersRadioButton
        '
        Me.DeselectAllTeachersRadioButton.AutoSize = True
        Me.DeselectAllTeachersRadioButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeselectAllTeachersRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DeselectAllTeachersRadioButton.Location = New System.Drawing.Point(131, 3)
        Me.DeselectAllTeachersRadioButton.Name = "RadioButton_tumunu_kaldir_b"
        Me.DeselectAllTeachersRadioButton.Size = New System.Drawing.Size(122, 20)
        Me.DeselectAllTeachersRadioButton.TabIndex = 1
        Me.DeselectAllTeachersRadioButton.TabStop = True
        Me.DeselectAllTeachersRadioButton.Text = "Tümünü Kaldır"
        Me.DeselectAllTeachersRadioButton.UseVisualStyleBackColor = True
        '
        'GeneralProgramPanel
        '
        Me.GeneralProgramPanel.BackColor = System.Drawing.SystemColors.Control
        Me.GeneralProgramPanel.ColumnCount = 2
        Me.ContentPanel.SetColumnSpan(Me.GeneralProgramPanel, 2)
        Me.GeneralProgramPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.GeneralProgramPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.GeneralProgramPanel.Controls.Add(Me.BranchGeneralProgramCheckBox, 0, 1)
        Me.GeneralProgramPanel.Controls.Add(Me.TeacherGeneralProgramCheckBox, 1, 1)
        Me.GeneralProgramPanel.Controls.Add(Me.PromptLabel, 0, 0)
        Me.GeneralProgramPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GeneralProgramPanel.Location = New System.Drawing.Point(3, 242)
        Me.GeneralProgramPanel.Name = "TableLayoutPanel7"
        Me.GeneralProgramPanel.RowCount = 2
        Me.GeneralProgramPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.GeneralProgramPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GeneralProgramPanel.Size = New System.Drawing.Size(530, 94)
        Me.GeneralProgramPanel.TabIndex = 8
        '
        'BranchGeneralProgramCheckBox
        '
        Me.BranchGeneralProgramCheckBox.AutoSize = True
        Me.BranchGeneralProgramCheckBox.Checked = True
        Me.BranchGeneralProgramCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BranchGeneralProgramCheckBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BranchGeneralProgramCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BranchGeneralProgramCheckBox.Location = New System.Drawing.Point(3, 48)
        Me.BranchGeneralProgramCheckBox.Name = "CheckBox_subeler_genel_programi"
        Me.BranchGeneralProgramCheckBox.Size = New System.Drawing.Size(259, 43)
        Me.BranchGeneralProgramCheckBox.TabIndex = 4
        Me.BranchGeneralProgramCheckBox.Text = "Şubeler Genel Programı"
        Me.BranchGeneralProgramCheckBox.UseVisualStyleBackColor = True
        '
        'TeacherGeneralProgramCheckBox
        '
        Me.TeacherGeneralProgramCheckBox.AutoSize = True
        Me.TeacherGeneralProgramCheckBox.Checked = True
        Me.TeacherGeneralProgramCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TeacherGeneralProgramCheckBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TeacherGeneralProgramCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TeacherGeneralProgramCheckBox.Location = New System.Drawing.Point(268, 48)
        Me.TeacherGeneralProgramCheckBox.Name = "CheckBox_ogretmenler_genel_programi"
        Me.TeacherGeneralProgramCheckBox.Size = New System.Drawing.Size(259, 43)
        Me.TeacherGeneralProgramCheckBox.TabIndex = 5
        Me.TeacherGeneralProgramCheckBox.Text = "Öğretmenler Genel Programı"
        Me.TeacherGeneralProgramCheckBox.UseVisualStyleBackColor = True
        '
        'ButtonPanel
        '
        Me.ButtonPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonPanel.ColumnCount = 2
        Me.ButtonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonPanel.Controls.Add(Me.CancelButton, 1, 0)
        Me.ButtonPanel.Controls.Add(Me.ExportButton, 0, 0)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPanel.Location = New System.Drawing.Point(14, 421)
        Me.ButtonPanel.Name = "TableLayoutPanel6"
        Me.ButtonPanel.RowCount = 1
        Me.ButtonPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonPanel.Size = New System.Drawing.Size(523, 42)
        Me.ButtonPanel.TabIndex = 2
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CancelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CancelButton.Location = New System.Drawing.Point(264, 3)
        Me.CancelButton.Name = "Button1"
        Me.CancelButton.Size = New System.Drawing.Size(256, 36)
        Me.CancelButton.TabIndex = 0
        Me.CancelButton.Text = "Vazgeç"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'ExportButton
        '
        Me.ExportButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ExportButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExportButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ExportButton.Location = New System.Drawing.Point(3, 3)
        Me.ExportButton.Name = "Button2"
        Me.ExportButton.Size = New System.Drawing.Size(255, 36)
        Me.ExportButton.TabIndex = 1
        Me.ExportButton.Text = "Dışa Aktar"
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'PromptLabel
        '
        Me.PromptLabel.AutoSize = True
        Me.GeneralProgramPanel.SetColumnSpan(Me.PromptLabel, 2)
        Me.PromptLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PromptLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PromptLabel.ForeColor = System.Drawing.Color.DarkOrange
        Me.PromptLabel.Location = New System.Drawing.Point(66, 11)
        Me.PromptLabel.Name = "Label1"
        Me.PromptLabel.Size = New System.Drawing.Size(78, 27)
        Me.PromptLabel.TabIndex = 6
        Me.PromptLabel.Text = "Hangi programların çıktısını almak istiyorsunuz?"
        '
        'form_export
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(553, 476)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainPanel)
        Me.Name = "form_export"
        Me.ShowInTaskbar = False
        Me.Text = "Export"
        Me.MainPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.FormatPanel.ResumeLayout(False)
        Me.FormatPanel.PerformLayout()
        Me.BranchPanel.ResumeLayout(False)
        Me.BranchSelectionPanel.ResumeLayout(False)
        Me.BranchSelectionPanel.PerformLayout()
        Me.TeacherPanel.ResumeLayout(False)
        Me.TeacherSelectionPanel.ResumeLayout(False)
        Me.TeacherSelectionPanel.PerformLayout()
        Me.GeneralProgramPanel.ResumeLayout(False)
        Me.GeneralProgramPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents BranchGeneralProgramCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TeacherGeneralProgramCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FormatPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PdfRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ExcelRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents BranchPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BranchListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents ButtonPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TeacherPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GeneralProgramPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BranchSelectionPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SelectAllBranchesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DeselectAllBranchesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TeacherSelectionPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SelectAllTeachersRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DeselectAllTeachersRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TeacherListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
End Class
