Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    Friend WithEvents SaveProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SampleProgramsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RecentProjectsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GenerateBASICLoaderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateSYSCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CharacterEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScreenEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpriteEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScreenCalculatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MemoryViewerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeystrokeMacrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsProject As System.Windows.Forms.ToolStrip
    Friend WithEvents CommentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UncommentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MakeUppercaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MakeowercaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvertCaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CapitaliseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FoldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseLabelsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToggleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextBookmarkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousBookmarkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveBookmarksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToMemoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AndRunToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
