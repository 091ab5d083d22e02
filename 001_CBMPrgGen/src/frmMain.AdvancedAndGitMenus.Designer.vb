Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStripMain As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripSeparator76 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddCommentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabelToolTips As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataGeneratorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator77 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CleanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator78 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToTopOfScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToTopOfFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToBottomOfScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToEndOfFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommentBlockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator79 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddProjectInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AdvancedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UncompressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenCommandLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsCboTarget As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SEQFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsbtnImportSEQ As ToolStripButton
    Friend WithEvents tsbtnGenerateProject As ToolStripButton
    Friend WithEvents tsbtnGenerateAndGoProject As ToolStripButton
    Friend WithEvents StringFormatterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator81 As ToolStripSeparator
    Friend WithEvents GitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator83 As ToolStripSeparator
    Friend WithEvents CommitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator84 As ToolStripSeparator
    Friend WithEvents ShowLogToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowStatusToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator82 As ToolStripSeparator
    Friend WithEvents ManageIgnoreListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabelGit As ToolStripStatusLabel
End Class
