Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents DiffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator85 As ToolStripSeparator
    Friend WithEvents ToolStripStatusLabelKick As ToolStripStatusLabel
    Friend WithEvents HexEditorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BranchesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SwitchToToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MergeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator86 As ToolStripSeparator
    Friend WithEvents StudioToKickConversionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator87 As ToolStripSeparator
    Friend WithEvents ToolStripSeparatorKick As ToolStripSeparator
    Friend WithEvents ConvertToKickAssemblerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BuyMeACoffeeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsbtnDebug As ToolStripButton
    Friend WithEvents ToolStripSeparator88 As ToolStripSeparator
    Friend WithEvents CreateFileFromToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CombineFilesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator89 As ToolStripSeparator
    Friend WithEvents CreateListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreateHashTableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabelDebugger As ToolStripStatusLabel
    Friend WithEvents tsbtnZoomIn As ToolStripButton
    Friend WithEvents tsbtnZoomOut As ToolStripButton
    Friend WithEvents ToolStripSeparator90 As ToolStripSeparator
    Friend WithEvents OpenOutputFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator91 As ToolStripSeparator
    Friend WithEvents ProjectBrowserToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
End Class
