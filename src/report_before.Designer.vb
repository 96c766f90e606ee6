<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class report_before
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
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ContentLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ResultList = New System.Windows.Forms.ListView()
        Me.NumberHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DescriptionHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.MainLayout.SuspendLayout()
        Me.ContentLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainLayout
        '
        Me.MainLayout.ColumnCount = 3
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 98.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.0!))
        Me.MainLayout.Controls.Add(Me.ContentLayout, 1, 1)
        Me.MainLayout.Controls.Add(Me.TitleLabel, 1, 0)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Name = "TableLayoutPanel1"
        Me.MainLayout.RowCount = 3
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 84.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 1.0!))
        Me.MainLayout.Size = New System.Drawing.Size(767, 330)
        Me.MainLayout.TabIndex = 0
        '
        'ContentLayout
        '
        Me.ContentLayout.ColumnCount = 2
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.4036!))
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.5964!))
        Me.ContentLayout.Controls.Add(Me.ResultList, 0, 0)
        Me.ContentLayout.Controls.Add(Me.StatusLabel, 0, 1)
        Me.ContentLayout.Controls.Add(Me.CloseButton, 1, 1)
        Me.ContentLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentLayout.Location = New System.Drawing.Point(10, 52)
        Me.ContentLayout.Name = "TableLayoutPanel2"
        Me.ContentLayout.RowCount = 2
        Me.ContentLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ContentLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.ContentLayout.Size = New System.Drawing.Size(745, 271)
        Me.ContentLayout.TabIndex = 0
        '
        'ResultList
        '
        Me.ResultList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NumberHeader, Me.DescriptionHeader})
        Me.ContentLayout.SetColumnSpan(Me.ResultList, 2)
        Me.ResultList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultList.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ResultList.FullRowSelect = True
        Me.ResultList.HideSelection = False
        Me.ResultList.Location = New System.Drawing.Point(3, 3)
        Me.ResultList.Name = "ListView_report_before"
        Me.ResultList.Size = New System.Drawing.Size(739, 233)
        Me.ResultList.TabIndex = 0
        Me.ResultList.UseCompatibleStateImageBehavior = False
        Me.ResultList.View = System.Windows.Forms.View.Details
        '
        'NumberHeader
        '
        Me.NumberHeader.Text = "No"
        Me.NumberHeader.Width = 32
        '
        'DescriptionHeader
        '
        Me.DescriptionHeader.Text = "Açıklama"
        Me.DescriptionHeader.Width = 700
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.DarkOrange
        Me.StatusLabel.Location = New System.Drawing.Point(3, 239)
        Me.StatusLabel.Name = "Label2"
        Me.StatusLabel.Size = New System.Drawing.Size(645, 32)
        Me.StatusLabel.TabIndex = 1
        Me.StatusLabel.Text = "Label2"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CloseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CloseButton.Location = New System.Drawing.Point(654, 242)
        Me.CloseButton.Name = "Button1"
        Me.CloseButton.Size = New System.Drawing.Size(88, 26)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "Kapat"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.DarkOrange
        Me.TitleLabel.Location = New System.Drawing.Point(10, 0)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(745, 49)
        Me.TitleLabel.TabIndex = 2
        Me.TitleLabel.Text = "Dağıtımı başlatmadan önce, dağıtıma engel olan  durumlara buradan bakılabilir."
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'report_before
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(767, 330)
        Me.Controls.Add(Me.MainLayout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "report_before"
        Me.ShowInTaskbar = False
        Me.Text = "Dağıtım Öncesi Rapor"
        Me.MainLayout.ResumeLayout(False)
        Me.MainLayout.PerformLayout()
        Me.ContentLayout.ResumeLayout(False)
        Me.ContentLayout.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ContentLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ResultList As System.Windows.Forms.ListView
    Friend WithEvents NumberHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescriptionHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
End Class
