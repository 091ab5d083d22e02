Partial Class frmDebugger
    Inherits System.Windows.Forms.Form

    Friend WithEvents fctbSource As FastColoredTextBoxNS.FastColoredTextBox
    Friend WithEvents txtRegisters As TextBox
    Friend WithEvents MenuStripMain As MenuStrip
    Friend WithEvents ProgramToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LoadToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkUpdate As CheckBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents SetPCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents AddWatchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblStatus As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents RegistersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BreakpointsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents DisableAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteAllToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents EnableAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents WatchListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddWatchToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ClearToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents RunToAddressToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsBtnLoad As ToolStripButton
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tsBtnRun As ToolStripButton
    Friend WithEvents tsBtnStop As ToolStripButton
    Friend WithEvents tsBtnStep As ToolStripButton
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents tsBtnAddWatch As ToolStripButton
    Friend WithEvents tsBtnAddBreakpoint As ToolStripButton
    Friend WithEvents DebugToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RunProgramToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StopProgramToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StepProgramToolStripMenuItem As ToolStripMenuItem
End Class
