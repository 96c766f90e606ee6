<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportView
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
        Me.HeaderLabel1 = New System.Windows.Forms.Label()
        Me.HeaderLabel2 = New System.Windows.Forms.Label()
        Me.SchoolLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.BranchLabel = New System.Windows.Forms.Label()
        Me.ScheduleGrid = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.SignatureLabel = New System.Windows.Forms.Label()
        CType(Me.ScheduleGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderLabel1
        '
        Me.HeaderLabel1.AutoSize = True
        Me.HeaderLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.HeaderLabel1.Location = New System.Drawing.Point(340, 4)
        Me.HeaderLabel1.Name = "HeaderLabel1"
        Me.HeaderLabel1.Size = New System.Drawing.Size(31, 15)
        Me.HeaderLabel1.TabIndex = 0
        Me.HeaderLabel1.Text = "T.C."
        '
        'HeaderLabel2
        '
        Me.HeaderLabel2.AutoSize = True
        Me.HeaderLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.HeaderLabel2.Location = New System.Drawing.Point(270, 21)
        Me.HeaderLabel2.Name = "HeaderLabel2"
        Me.HeaderLabel2.Size = New System.Drawing.Size(170, 15)
        Me.HeaderLabel2.TabIndex = 1
        Me.HeaderLabel2.Text = "MİLLİ EĞİTİM BAKANLIĞI"
        '
        'SchoolLabel
        '
        Me.SchoolLabel.AutoSize = True
        Me.SchoolLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SchoolLabel.Location = New System.Drawing.Point(340, 38)
        Me.SchoolLabel.Name = "SchoolLabel"
        Me.SchoolLabel.Size = New System.Drawing.Size(0, 15)
        Me.SchoolLabel.TabIndex = 2
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(340, 55)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(0, 15)
        Me.TitleLabel.TabIndex = 3
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Location = New System.Drawing.Point(340, 72)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(0, 13)
        Me.InfoLabel.TabIndex = 4
        '
        'BranchLabel
        '
        Me.BranchLabel.AutoSize = True
        Me.BranchLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BranchLabel.Location = New System.Drawing.Point(25, 88)
        Me.BranchLabel.Name = "BranchLabel"
        Me.BranchLabel.Size = New System.Drawing.Size(0, 15)
        Me.BranchLabel.TabIndex = 5
        '
        'ScheduleGrid
        '
        Me.ScheduleGrid.Location = New System.Drawing.Point(25, 107)
        Me.ScheduleGrid.Name = "ScheduleGrid"
        Me.ScheduleGrid.Size = New System.Drawing.Size(650, 433)
        Me.ScheduleGrid.TabIndex = 6
        Me.ScheduleGrid.TabStop = False
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FooterLabel.Location = New System.Drawing.Point(560, 560)
        Me.FooterLabel.Name = "FooterLabel"
        Me.FooterLabel.Size = New System.Drawing.Size(0, 15)
        Me.FooterLabel.TabIndex = 7
        '
        'SignatureLabel
        '
        Me.SignatureLabel.AutoSize = True
        Me.SignatureLabel.Location = New System.Drawing.Point(560, 575)
        Me.SignatureLabel.Name = "SignatureLabel"
        Me.SignatureLabel.Size = New System.Drawing.Size(68, 13)
        Me.SignatureLabel.TabIndex = 8
        Me.SignatureLabel.Text = "Okul Müdürü"
        '
        'ReportView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(700, 610)
        Me.Controls.Add(Me.HeaderLabel1)
        Me.Controls.Add(Me.HeaderLabel2)
        Me.Controls.Add(Me.SchoolLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.BranchLabel)
        Me.Controls.Add(Me.ScheduleGrid)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.SignatureLabel)
        Me.Name = "ReportView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ders Programı"
        CType(Me.ScheduleGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderLabel1 As System.Windows.Forms.Label
    Friend WithEvents HeaderLabel2 As System.Windows.Forms.Label
    Friend WithEvents SchoolLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents BranchLabel As System.Windows.Forms.Label
    Friend WithEvents ScheduleGrid As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents SignatureLabel As System.Windows.Forms.Label
End Class
