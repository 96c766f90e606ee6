<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_report_after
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
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.TeacherList = New System.Windows.Forms.ListView()
        Me.TeacherOrderColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DescriptionColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.BranchList = New System.Windows.Forms.ListView()
        Me.BranchOrderColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.BranchColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DayColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.HourColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LessonColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ButtonPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ShowAllCheckBox = New System.Windows.Forms.CheckBox()
        Me.FindBetterButton = New System.Windows.Forms.Button()
        Me.BranchInfoLabel = New System.Windows.Forms.Label()
        Me.TeacherInfoLabel = New System.Windows.Forms.Label()
        Me.SelectionHintLabel = New System.Windows.Forms.Label()
        Me.MainLayoutPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.Brown
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CloseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CloseButton.ForeColor = System.Drawing.Color.Yellow
        Me.CloseButton.Location = New System.Drawing.Point(1085, 7)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(7)
        Me.CloseButton.Name = "kapat_button_report_after"
        Me.CloseButton.Size = New System.Drawing.Size(257, 123)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = "Kapat"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.ColumnCount = 2
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.Controls.Add(Me.TeacherList, 0, 3)
        Me.MainLayoutPanel.Controls.Add(Me.BranchList, 0, 1)
        Me.MainLayoutPanel.Controls.Add(Me.ButtonPanel, 0, 5)
        Me.MainLayoutPanel.Controls.Add(Me.BranchInfoLabel, 0, 0)
        Me.MainLayoutPanel.Controls.Add(Me.TeacherInfoLabel, 0, 2)
        Me.MainLayoutPanel.Controls.Add(Me.SelectionHintLabel, 0, 4)
        Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainLayoutPanel.Margin = New System.Windows.Forms.Padding(7)
        Me.MainLayoutPanel.Name = "TableLayoutPanel3"
        Me.MainLayoutPanel.RowCount = 6
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.MainLayoutPanel.Size = New System.Drawing.Size(1363, 1084)
        Me.MainLayoutPanel.TabIndex = 1
        '
        'TeacherList
        '
        Me.TeacherList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TeacherOrderColumn, Me.DescriptionColumn})
        Me.MainLayoutPanel.SetColumnSpan(Me.TeacherList, 2)
        Me.TeacherList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TeacherList.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TeacherList.ForeColor = System.Drawing.Color.Crimson
        Me.TeacherList.FullRowSelect = True
        Me.TeacherList.HideSelection = False
        Me.TeacherList.Location = New System.Drawing.Point(7, 399)
        Me.TeacherList.Margin = New System.Windows.Forms.Padding(7)
        Me.TeacherList.Name = "listview_report_after_ogretmenler"
        Me.TeacherList.Size = New System.Drawing.Size(1349, 453)
        Me.TeacherList.TabIndex = 2
        Me.TeacherList.UseCompatibleStateImageBehavior = False
        Me.TeacherList.View = System.Windows.Forms.View.Details
        '
        'TeacherOrderColumn
        '
        Me.TeacherOrderColumn.Text = "Sıra"
        Me.TeacherOrderColumn.Width = 36
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.Text = "Açıklama"
        Me.DescriptionColumn.Width = 512
        '
        'BranchList
        '
        Me.BranchList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.BranchOrderColumn, Me.BranchColumn, Me.DayColumn, Me.HourColumn, Me.LessonColumn})
        Me.MainLayoutPanel.SetColumnSpan(Me.BranchList, 2)
        Me.BranchList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BranchList.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BranchList.ForeColor = System.Drawing.Color.Crimson
        Me.BranchList.FullRowSelect = True
        Me.BranchList.HideSelection = False
        Me.BranchList.Location = New System.Drawing.Point(7, 63)
        Me.BranchList.Margin = New System.Windows.Forms.Padding(7)
        Me.BranchList.Name = "listview_report_after_subeler"
        Me.BranchList.Size = New System.Drawing.Size(1349, 266)
        Me.BranchList.TabIndex = 0
        Me.BranchList.UseCompatibleStateImageBehavior = False
        Me.BranchList.View = System.Windows.Forms.View.Details
        '
        'BranchOrderColumn
        '
        Me.BranchOrderColumn.Text = "Sıra"
        Me.BranchOrderColumn.Width = 36
        '
        'BranchColumn
        '
        Me.BranchColumn.Text = "Şube"
        Me.BranchColumn.Width = 96
        '
        'DayColumn
        '
        Me.DayColumn.Text = "Gün"
        Me.DayColumn.Width = 110
        '
        'HourColumn
        '
        Me.HourColumn.Text = "Saat"
        Me.HourColumn.Width = 55
        '
        'LessonColumn
        '
        Me.LessonColumn.Text = "Ders"
        Me.LessonColumn.Width = 200
        '
        'ButtonPanel
        '
        Me.ButtonPanel.ColumnCount = 3
        Me.MainLayoutPanel.SetColumnSpan(Me.ButtonPanel, 2)
        Me.ButtonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.ButtonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.ButtonPanel.Controls.Add(Me.ShowAllCheckBox, 0, 0)
        Me.ButtonPanel.Controls.Add(Me.FindBetterButton, 1, 0)
        Me.ButtonPanel.Controls.Add(Me.CloseButton, 2, 0)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPanel.Location = New System.Drawing.Point(7, 940)
        Me.ButtonPanel.Margin = New System.Windows.Forms.Padding(7)
        Me.ButtonPanel.Name = "TableLayoutPanel1"
        Me.ButtonPanel.RowCount = 1
        Me.ButtonPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonPanel.Size = New System.Drawing.Size(1349, 137)
        Me.ButtonPanel.TabIndex = 3
        '
        'ShowAllCheckBox
        '
        Me.ShowAllCheckBox.AutoSize = True
        Me.ShowAllCheckBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShowAllCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ShowAllCheckBox.Location = New System.Drawing.Point(7, 7)
        Me.ShowAllCheckBox.Margin = New System.Windows.Forms.Padding(7)
        Me.ShowAllCheckBox.Name = "Report_CheckBox_Tumunu_Goster"
        Me.ShowAllCheckBox.Size = New System.Drawing.Size(390, 123)
        Me.ShowAllCheckBox.TabIndex = 0
        Me.ShowAllCheckBox.Text = "Tümünü Göster"
        Me.ShowAllCheckBox.UseVisualStyleBackColor = True
        '
        'FindBetterButton
        '
        Me.FindBetterButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.FindBetterButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FindBetterButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FindBetterButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FindBetterButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FindBetterButton.Image = Global.ALNENOR.My.Resources.Resources.r
        Me.FindBetterButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FindBetterButton.Location = New System.Drawing.Point(411, 7)
        Me.FindBetterButton.Margin = New System.Windows.Forms.Padding(7)
        Me.FindBetterButton.Name = "Report_Button_Daha_Iyi_Bir_Program_Ara"
        Me.FindBetterButton.Size = New System.Drawing.Size(660, 123)
        Me.FindBetterButton.TabIndex = 1
        Me.FindBetterButton.Text = "Daha İyi Bir Program Ara"
        Me.FindBetterButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FindBetterButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.FindBetterButton.UseVisualStyleBackColor = False
        '
        'BranchInfoLabel
        '
        Me.BranchInfoLabel.AutoSize = True
        Me.MainLayoutPanel.SetColumnSpan(Me.BranchInfoLabel, 2)
        Me.BranchInfoLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BranchInfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BranchInfoLabel.ForeColor = System.Drawing.Color.ForestGreen
        Me.BranchInfoLabel.Location = New System.Drawing.Point(7, 0)
        Me.BranchInfoLabel.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.BranchInfoLabel.Name = "Label1"
        Me.BranchInfoLabel.Size = New System.Drawing.Size(1349, 56)
        Me.BranchInfoLabel.TabIndex = 4
        Me.BranchInfoLabel.Text = "Şubelerdeki günlük 2'den fazla dersler burada listelenmektedir."
        Me.BranchInfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TeacherInfoLabel
        '
        Me.TeacherInfoLabel.AutoSize = True
        Me.MainLayoutPanel.SetColumnSpan(Me.TeacherInfoLabel, 2)
        Me.TeacherInfoLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TeacherInfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TeacherInfoLabel.ForeColor = System.Drawing.Color.SaddleBrown
        Me.TeacherInfoLabel.Location = New System.Drawing.Point(7, 336)
        Me.TeacherInfoLabel.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.TeacherInfoLabel.Name = "Label2"
        Me.TeacherInfoLabel.Size = New System.Drawing.Size(1349, 56)
        Me.TeacherInfoLabel.TabIndex = 5
        Me.TeacherInfoLabel.Text = "Öğretmenlerdeki günlük 2'den fazla dersler burada listelenmektedir."
        Me.TeacherInfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SelectionHintLabel
        '
        Me.SelectionHintLabel.AutoSize = True
        Me.MainLayoutPanel.SetColumnSpan(Me.SelectionHintLabel, 2)
        Me.SelectionHintLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectionHintLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SelectionHintLabel.ForeColor = System.Drawing.Color.Green
        Me.SelectionHintLabel.Location = New System.Drawing.Point(7, 859)
        Me.SelectionHintLabel.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.SelectionHintLabel.Name = "Label3"
        Me.SelectionHintLabel.Size = New System.Drawing.Size(1349, 74)
        Me.SelectionHintLabel.TabIndex = 6
        Me.SelectionHintLabel.Text = "Oluşan ders yığılmalarını görmek için listelerden bir öğe seçin."
        '
        'form_report_after
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(14.0!, 29.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(1363, 1084)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(7)
        Me.Name = "form_report_after"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dağıtım Sonrası Rapor"
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.MainLayoutPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BranchList As System.Windows.Forms.ListView
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents BranchOrderColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents BranchColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ShowAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TeacherList As System.Windows.Forms.ListView
    Friend WithEvents TeacherOrderColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescriptionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DayColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents HourColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents LessonColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FindBetterButton As System.Windows.Forms.Button
    Friend WithEvents BranchInfoLabel As System.Windows.Forms.Label
    Friend WithEvents TeacherInfoLabel As System.Windows.Forms.Label
    Friend WithEvents SelectionHintLabel As System.Windows.Forms.Label
End Class
