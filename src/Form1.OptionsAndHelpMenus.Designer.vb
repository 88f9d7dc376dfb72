Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuReynoldsNumber As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuConstantLift As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuWing As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSeperatorOptions2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuKarmanTsien As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSurfaceCondtions As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTopLevelOptions As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTechSupport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRegister As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSeparatorHelp As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTopLevelHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents Scale_Adjust_Bar As System.Windows.Forms.HScrollBar
    Public WithEvents Alpha_Adjust_Bar As System.Windows.Forms.VScrollBar
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
