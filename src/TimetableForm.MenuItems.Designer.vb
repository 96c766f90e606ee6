Partial Class TimetableForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FifthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabel4 As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents ListColumnHeader As System.Windows.Forms.ColumnHeader
End Class
