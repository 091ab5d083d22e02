Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DockPanelSkin1 As WeifenLuo.WinFormsUI.Docking.DockPanelSkin = New WeifenLuo.WinFormsUI.Docking.DockPanelSkin()
        Dim AutoHideStripSkin1 As WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin = New WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin()
        Dim DockPanelGradient1 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient1 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripSkin1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin = New WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin()
        Dim DockPaneStripGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient()
        Dim TabGradient2 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient2 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient3 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripToolWindowGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient()
        Dim TabGradient4 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient5 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient3 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient6 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient7 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Me.ImageListProject = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelCaps = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelIns = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelWrap = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelLine = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelColumn = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelAutoLineNum = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelTarget = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelToolTips = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelGit = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelKick = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelDebugger = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbtnNewProject = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnOpenProject = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnAddNew = New System.Windows.Forms.ToolStripSplitButton()
        Me.AddNewItemToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddExistingItemToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnSaveAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnImportBinary = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnImportBASIC = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnImportSEQ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnCut = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnComment = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnUnComment = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnBookmark = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnNextBookmark = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPreviousBookmark = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRemoveBookmarks = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnIncreaseIndent = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDecreaseIndent = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator90 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator75 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnTODO = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnFindInFiles = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnDebug = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnGenerate = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnGenAndLaunch = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnGenerateP00 = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnGenerateProject = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnGenerateAndGoProject = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCancelBuild = New System.Windows.Forms.ToolStripButton()
        Me.tsCboTarget = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnGenerateBASICLoader = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnGenerateSYSCall = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnReformatCode = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRenumber = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnAutoLineNumber = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnSpriteEditor = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCharacterEditor = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnScreenEditor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnOptions = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnHelp = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripProject = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.IncludeInProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcludeFromBuildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddNewBASICFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ContextMenuStripItems = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DockPanel1 = New WeifenLuo.WinFormsUI.Docking.DockPanel()
        Me.tmrTODOScanner = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLabelVarScanner = New System.Windows.Forms.Timer(Me.components)
        Me.mnuProject = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewAssemblerProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewBASICProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecentProjectsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutputToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProjectExplorerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProjectInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SourceOverviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.StartPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PuzzleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.LinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.HomepageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.BugReportCommentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.DonateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutCBMPrgStudioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileNewProjectMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileNewAssemblerProjectMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileNewBASICProjectMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileOpenProjectMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProjectBrowserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileImportMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BinaryFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BASICFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEQFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.SampleProgramsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BASICProgramsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssemblyProgramsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecentProjectsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileExitMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToTopOfScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToTopOfFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToBottomOfScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToEndOfFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddTODOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator76 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddCommentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommentBlockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddProjectInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertCodeSnippetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddMacroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.AdvancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UncompressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UncommentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.MakeUppercaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakeowercaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvertCaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CapitaliseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.IndentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutdentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator72 = New System.Windows.Forms.ToolStripSeparator()
        Me.FoldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator88 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateFileFromToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateHashTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.RegionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapseLabelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.BookmarksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToggleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextBookmarkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousBookmarkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveBookmarksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindInFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReformatCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewOutputMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewProjectExplorerMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewProjectInfoMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSourceOverviewMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewStartPageMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddExistingItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator59 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator87 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorKick = New System.Windows.Forms.ToolStripSeparator()
        Me.ConvertToKickAssemblerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenContainingFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenCommandLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenOutputFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator91 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyFullPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToMemoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator70 = New System.Windows.Forms.ToolStripSeparator()
        Me.AndRunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildToFileMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToMemoryToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator71 = New System.Windows.Forms.ToolStripSeparator()
        Me.AndRunToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.CleanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.BuildEventsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebuggerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.DisableAllBreakpointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteAllBreakpointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenDebuggerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenDebugger65816ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateBASICLoaderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateSYSCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGeneratorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator86 = New System.Windows.Forms.ToolStripSeparator()
        Me.StudioToKickConversionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator62 = New System.Windows.Forms.ToolStripSeparator()
        Me.SpriteEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CharacterEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HexEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.CombineFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator89 = New System.Windows.Forms.ToolStripSeparator()
        Me.StringFormatterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator61 = New System.Windows.Forms.ToolStripSeparator()
        Me.SIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator63 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator64 = New System.Windows.Forms.ToolStripSeparator()
        Me.ScreenCodeBuilderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenCalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator65 = New System.Windows.Forms.ToolStripSeparator()
        Me.MemoryViewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator66 = New System.Windows.Forms.ToolStripSeparator()
        Me.KeystrokeMacrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartstopRecordingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator67 = New System.Windows.Forms.ToolStripSeparator()
        Me.CalcMemoryUsageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator68 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatisticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsUserMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator69 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsOptionsMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator83 = New System.Windows.Forms.ToolStripSeparator()
        Me.CommitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator84 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator82 = New System.Windows.Forms.ToolStripSeparator()
        Me.DiffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator85 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManageIgnoreListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BranchesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwitchToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MergeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseAllButCurrentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtrasPuzzleMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpContentsMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpSearchMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpLinksMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpHomepageMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpBugreportMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpDonateMenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuyMeACoffeeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpAboutMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsProject = New System.Windows.Forms.ToolStrip()
        Me.tsProjectNew = New System.Windows.Forms.ToolStripButton()
        Me.tsProjectOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator74 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsProjectOptions = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator73 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsProjectHelp = New System.Windows.Forms.ToolStripButton()
        Me.MenuStripMain = New System.Windows.Forms.MenuStrip()
        Me.StatusStrip1.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.ContextMenuStripProject.SuspendLayout()
        Me.ContextMenuStripItems.SuspendLayout()
        Me.mnuProject.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.tsProject.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListProject
        '
        Me.ImageListProject.ImageStream = CType(resources.GetObject("ImageListProject.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListProject.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListProject.Images.SetKeyName(0, "BasFile.png")
        Me.ImageListProject.Images.SetKeyName(1, "AsmFile.png")
        Me.ImageListProject.Images.SetKeyName(2, "SpriteEdit.png")
        Me.ImageListProject.Images.SetKeyName(3, "CharEdit.png")
        Me.ImageListProject.Images.SetKeyName(4, "CLSDFOLD.ICO")
        Me.ImageListProject.Images.SetKeyName(5, "OPENFOLD.ICO")
        Me.ImageListProject.Images.SetKeyName(6, "AsmFileNotInc.png")
        Me.ImageListProject.Images.SetKeyName(7, "BasFileNotInc.png")
        Me.ImageListProject.Images.SetKeyName(8, "EditTableHS.png")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelCaps, Me.ToolStripStatusLabelIns, Me.ToolStripStatusLabelWrap, Me.ToolStripStatusLabelLine, Me.ToolStripStatusLabelColumn, Me.ToolStripStatusLabelAutoLineNum, Me.ToolStripStatusLabelTarget, Me.ToolStripStatusLabelToolTips, Me.ToolStripStatusLabelGit, Me.ToolStripStatusLabelKick, Me.ToolStripStatusLabelDebugger, Me.ToolStripProgressBar1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 551)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1369, 24)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabelCaps
        '
        Me.ToolStripStatusLabelCaps.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelCaps.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelCaps.Name = "ToolStripStatusLabelCaps"
        Me.ToolStripStatusLabelCaps.Size = New System.Drawing.Size(40, 19)
        Me.ToolStripStatusLabelCaps.Text = "CAPS"
        '
        'ToolStripStatusLabelIns
        '
        Me.ToolStripStatusLabelIns.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelIns.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelIns.Name = "ToolStripStatusLabelIns"
        Me.ToolStripStatusLabelIns.Size = New System.Drawing.Size(34, 19)
        Me.ToolStripStatusLabelIns.Text = "OVR"
        '
        'ToolStripStatusLabelWrap
        '
        Me.ToolStripStatusLabelWrap.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelWrap.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelWrap.Name = "ToolStripStatusLabelWrap"
        Me.ToolStripStatusLabelWrap.Size = New System.Drawing.Size(74, 19)
        Me.ToolStripStatusLabelWrap.Text = "Word Wrap:"
        '
        'ToolStripStatusLabelLine
        '
        Me.ToolStripStatusLabelLine.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelLine.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelLine.Name = "ToolStripStatusLabelLine"
        Me.ToolStripStatusLabelLine.Size = New System.Drawing.Size(36, 19)
        Me.ToolStripStatusLabelLine.Text = "Line:"
        '
        'ToolStripStatusLabelColumn
        '
        Me.ToolStripStatusLabelColumn.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelColumn.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelColumn.Name = "ToolStripStatusLabelColumn"
        Me.ToolStripStatusLabelColumn.Size = New System.Drawing.Size(32, 19)
        Me.ToolStripStatusLabelColumn.Text = "Col:"
        '
        'ToolStripStatusLabelAutoLineNum
        '
        Me.ToolStripStatusLabelAutoLineNum.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelAutoLineNum.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelAutoLineNum.Name = "ToolStripStatusLabelAutoLineNum"
        Me.ToolStripStatusLabelAutoLineNum.Size = New System.Drawing.Size(101, 19)
        Me.ToolStripStatusLabelAutoLineNum.Text = "Auto Line Num : "
        '
        'ToolStripStatusLabelTarget
        '
        Me.ToolStripStatusLabelTarget.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelTarget.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelTarget.Name = "ToolStripStatusLabelTarget"
        Me.ToolStripStatusLabelTarget.Size = New System.Drawing.Size(49, 19)
        Me.ToolStripStatusLabelTarget.Text = "Target :"
        '
        'ToolStripStatusLabelToolTips
        '
        Me.ToolStripStatusLabelToolTips.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelToolTips.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelToolTips.Name = "ToolStripStatusLabelToolTips"
        Me.ToolStripStatusLabelToolTips.Size = New System.Drawing.Size(61, 19)
        Me.ToolStripStatusLabelToolTips.Text = "Tooltips : "
        '
        'ToolStripStatusLabelGit
        '
        Me.ToolStripStatusLabelGit.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelGit.Name = "ToolStripStatusLabelGit"
        Me.ToolStripStatusLabelGit.Size = New System.Drawing.Size(65, 19)
        Me.ToolStripStatusLabelGit.Text = "Git Repo : "
        '
        'ToolStripStatusLabelKick
        '
        Me.ToolStripStatusLabelKick.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabelKick.Name = "ToolStripStatusLabelKick"
        Me.ToolStripStatusLabelKick.Size = New System.Drawing.Size(4, 19)
        '
        'ToolStripStatusLabelDebugger
        '
        Me.ToolStripStatusLabelDebugger.Name = "ToolStripStatusLabelDebugger"
        Me.ToolStripStatusLabelDebugger.Size = New System.Drawing.Size(0, 19)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(300, 18)
        Me.ToolStripProgressBar1.Visible = False
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.IsLink = True
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(121, 19)
        Me.ToolStripStatusLabel2.Text = "New version available"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(111, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'tsMain
        '
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnNewProject, Me.tsbtnOpenProject, Me.ToolStripSeparator35, Me.tsbtnAddNew, Me.ToolStripSeparator36, Me.tsbtnSave, Me.tsbtnSaveAll, Me.ToolStripSeparator37, Me.tsbtnImportBinary, Me.tsbtnImportBASIC, Me.tsbtnImportSEQ, Me.ToolStripSeparator38, Me.tsbtnCut, Me.tsbtnCopy, Me.tsbtnPaste, Me.ToolStripSeparator39, Me.tsbtnComment, Me.tsbtnUnComment, Me.ToolStripSeparator40, Me.tsbtnBookmark, Me.tsbtnNextBookmark, Me.tsbtnPreviousBookmark, Me.tsbtnRemoveBookmarks, Me.ToolStripSeparator41, Me.tsbtnIncreaseIndent, Me.tsbtnDecreaseIndent, Me.ToolStripSeparator90, Me.tsbtnZoomIn, Me.tsbtnZoomOut, Me.ToolStripSeparator75, Me.tsbtnTODO, Me.ToolStripSeparator42, Me.tsbtnFindInFiles, Me.ToolStripSeparator43, Me.tsbtnDebug, Me.tsbtnGenerate, Me.tsbtnGenAndLaunch, Me.tsbtnGenerateP00, Me.tsbtnGenerateProject, Me.tsbtnGenerateAndGoProject, Me.tsbtnCancelBuild, Me.tsCboTarget, Me.ToolStripSeparator44, Me.tsbtnGenerateBASICLoader, Me.tsbtnGenerateSYSCall, Me.ToolStripSeparator45, Me.tsbtnReformatCode, Me.tsbtnRenumber, Me.tsbtnAutoLineNumber, Me.ToolStripSeparator46, Me.tsbtnSpriteEditor, Me.tsbtnCharacterEditor, Me.tsbtnScreenEditor, Me.ToolStripSeparator47, Me.tsbtnOptions, Me.ToolStripSeparator48, Me.tsbtnHelp})
        Me.tsMain.Location = New System.Drawing.Point(9, 49)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(1191, 25)
        Me.tsMain.TabIndex = 12
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbtnNewProject
        '
        Me.tsbtnNewProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNewProject.Image = My.Resources.Resources._New
        Me.tsbtnNewProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNewProject.Name = "tsbtnNewProject"
        Me.tsbtnNewProject.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNewProject.Text = "New Project"
        '
        'tsbtnOpenProject
        '
        Me.tsbtnOpenProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnOpenProject.Image = My.Resources.Resources.openHS
        Me.tsbtnOpenProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnOpenProject.Name = "tsbtnOpenProject"
        Me.tsbtnOpenProject.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnOpenProject.Text = "Open Project"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnAddNew
        '
        Me.tsbtnAddNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnAddNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewItemToolStripMenuItem1, Me.AddExistingItemToolStripMenuItem1})
        Me.tsbtnAddNew.Image = My.Resources.Resources.newitem
        Me.tsbtnAddNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAddNew.Name = "tsbtnAddNew"
        Me.tsbtnAddNew.Size = New System.Drawing.Size(32, 22)
        Me.tsbtnAddNew.Text = "Add New..."
        '
        'AddNewItemToolStripMenuItem1
        '
        Me.AddNewItemToolStripMenuItem1.Name = "AddNewItemToolStripMenuItem1"
        Me.AddNewItemToolStripMenuItem1.Size = New System.Drawing.Size(167, 22)
        Me.AddNewItemToolStripMenuItem1.Text = "Add New Item"
        '
        'AddExistingItemToolStripMenuItem1
        '
        Me.AddExistingItemToolStripMenuItem1.Name = "AddExistingItemToolStripMenuItem1"
        Me.AddExistingItemToolStripMenuItem1.Size = New System.Drawing.Size(167, 22)
        Me.AddExistingItemToolStripMenuItem1.Text = "Add Existing Item"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnSave
        '
        Me.tsbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSave.Image = My.Resources.Resources.saveHS
        Me.tsbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSave.Name = "tsbtnSave"
        Me.tsbtnSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSave.Text = "Save"
        '
        'tsbtnSaveAll
        '
        Me.tsbtnSaveAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSaveAll.Image = My.Resources.Resources.SaveAllHS
        Me.tsbtnSaveAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSaveAll.Name = "tsbtnSaveAll"
        Me.tsbtnSaveAll.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSaveAll.Text = "Save All"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnImportBinary
        '
        Me.tsbtnImportBinary.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnImportBinary.Image = My.Resources.Resources.ImportBin
        Me.tsbtnImportBinary.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnImportBinary.Name = "tsbtnImportBinary"
        Me.tsbtnImportBinary.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnImportBinary.Text = "Import Binary File"
        '
        'tsbtnImportBASIC
        '
        Me.tsbtnImportBASIC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnImportBASIC.Image = My.Resources.Resources.ImportBas
        Me.tsbtnImportBASIC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnImportBASIC.Name = "tsbtnImportBASIC"
        Me.tsbtnImportBASIC.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnImportBASIC.Text = "Import BASIC File"
        '
        'tsbtnImportSEQ
        '
        Me.tsbtnImportSEQ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnImportSEQ.Image = My.Resources.Resources.ImportSEQ
        Me.tsbtnImportSEQ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnImportSEQ.Name = "tsbtnImportSEQ"
        Me.tsbtnImportSEQ.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnImportSEQ.Text = "Import SEQ File"
        Me.tsbtnImportSEQ.Visible = False
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnCut
        '
        Me.tsbtnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCut.Image = My.Resources.Resources.CutHS
        Me.tsbtnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCut.Name = "tsbtnCut"
        Me.tsbtnCut.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCut.Text = "Cut"
        '
        'tsbtnCopy
        '
        Me.tsbtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCopy.Image = My.Resources.Resources.CopyHS
        Me.tsbtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCopy.Name = "tsbtnCopy"
        Me.tsbtnCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCopy.Text = "Copy"
        '
        'tsbtnPaste
        '
        Me.tsbtnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPaste.Image = My.Resources.Resources.PasteHS
        Me.tsbtnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPaste.Name = "tsbtnPaste"
        Me.tsbtnPaste.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPaste.Text = "Paste"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnComment
        '
        Me.tsbtnComment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnComment.Image = My.Resources.Resources.comment
        Me.tsbtnComment.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnComment.Name = "tsbtnComment"
        Me.tsbtnComment.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnComment.Text = "Comment out the selected text"
        '
        'tsbtnUnComment
        '
        Me.tsbtnUnComment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnUnComment.Image = My.Resources.Resources.uncomment
        Me.tsbtnUnComment.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnUnComment.Name = "tsbtnUnComment"
        Me.tsbtnUnComment.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnUnComment.Text = "Uncomment out the selected text"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnBookmark
        '
        Me.tsbtnBookmark.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnBookmark.Image = My.Resources.Resources.BookmarkToggle
        Me.tsbtnBookmark.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnBookmark.Name = "tsbtnBookmark"
        Me.tsbtnBookmark.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnBookmark.Text = "Toggle bookmark on current line"
        '
        'tsbtnNextBookmark
        '
        Me.tsbtnNextBookmark.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNextBookmark.Image = My.Resources.Resources.GoToNextHS
        Me.tsbtnNextBookmark.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNextBookmark.Name = "tsbtnNextBookmark"
        Me.tsbtnNextBookmark.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNextBookmark.Text = "Next Bookmark"
        '
        'tsbtnPreviousBookmark
        '
        Me.tsbtnPreviousBookmark.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPreviousBookmark.Image = My.Resources.Resources.GoToPrevious
        Me.tsbtnPreviousBookmark.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPreviousBookmark.Name = "tsbtnPreviousBookmark"
        Me.tsbtnPreviousBookmark.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPreviousBookmark.Text = "Previous Bookmark"
        '
        'tsbtnRemoveBookmarks
        '
        Me.tsbtnRemoveBookmarks.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRemoveBookmarks.Image = My.Resources.Resources.DeleteHS
        Me.tsbtnRemoveBookmarks.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRemoveBookmarks.Name = "tsbtnRemoveBookmarks"
        Me.tsbtnRemoveBookmarks.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRemoveBookmarks.Text = "Remove all bookmarks"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnIncreaseIndent
        '
        Me.tsbtnIncreaseIndent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnIncreaseIndent.Image = My.Resources.Resources.Indent
        Me.tsbtnIncreaseIndent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnIncreaseIndent.Name = "tsbtnIncreaseIndent"
        Me.tsbtnIncreaseIndent.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnIncreaseIndent.Text = "Increase Indent"
        '
        'tsbtnDecreaseIndent
        '
        Me.tsbtnDecreaseIndent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDecreaseIndent.Image = My.Resources.Resources.Outdent
        Me.tsbtnDecreaseIndent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDecreaseIndent.Name = "tsbtnDecreaseIndent"
        Me.tsbtnDecreaseIndent.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDecreaseIndent.Text = "Decrease Indent"
        '
        'ToolStripSeparator90
        '
        Me.ToolStripSeparator90.Name = "ToolStripSeparator90"
        Me.ToolStripSeparator90.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnZoomIn
        '
        Me.tsbtnZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoomIn.Image = CType(resources.GetObject("tsbtnZoomIn.Image"), System.Drawing.Image)
        Me.tsbtnZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoomIn.Name = "tsbtnZoomIn"
        Me.tsbtnZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnZoomIn.Text = "Zoom In"
        Me.tsbtnZoomIn.ToolTipText = "Zoom In (Ctrl + Mousewheel +)"
        '
        'tsbtnZoomOut
        '
        Me.tsbtnZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoomOut.Image = CType(resources.GetObject("tsbtnZoomOut.Image"), System.Drawing.Image)
        Me.tsbtnZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoomOut.Name = "tsbtnZoomOut"
        Me.tsbtnZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnZoomOut.Text = "Zoom Out"
        Me.tsbtnZoomOut.ToolTipText = "Zoom Out (Ctrl + Mousewheel -)"
        '
        'ToolStripSeparator75
        '
        Me.ToolStripSeparator75.Name = "ToolStripSeparator75"
        Me.ToolStripSeparator75.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnTODO
        '
        Me.tsbtnTODO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnTODO.Image = My.Resources.Resources.Tasklist
        Me.tsbtnTODO.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnTODO.Name = "tsbtnTODO"
        Me.tsbtnTODO.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnTODO.Text = "Insert TODO"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnFindInFiles
        '
        Me.tsbtnFindInFiles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnFindInFiles.Image = My.Resources.Resources.findinfiles1
        Me.tsbtnFindInFiles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnFindInFiles.Name = "tsbtnFindInFiles"
        Me.tsbtnFindInFiles.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnFindInFiles.Text = "Find In Files"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnDebug
        '
        Me.tsbtnDebug.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDebug.Image = CType(resources.GetObject("tsbtnDebug.Image"), System.Drawing.Image)
        Me.tsbtnDebug.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDebug.Name = "tsbtnDebug"
        Me.tsbtnDebug.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDebug.Text = "Debug Program"
        '
        'tsbtnGenerate
        '
        Me.tsbtnGenerate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnGenerate.Image = My.Resources.Resources.GenPrg
        Me.tsbtnGenerate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGenerate.Name = "tsbtnGenerate"
        Me.tsbtnGenerate.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnGenerate.Text = "Generate .prg (current file)"
        '
        'tsbtnGenAndLaunch
        '
        Me.tsbtnGenAndLaunch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnGenAndLaunch.Image = My.Resources.Resources.GenAndLaunch
        Me.tsbtnGenAndLaunch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGenAndLaunch.Name = "tsbtnGenAndLaunch"
        Me.tsbtnGenAndLaunch.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnGenAndLaunch.Text = "Generate and Launch (current file)"
        '
        'tsbtnGenerateP00
        '
        Me.tsbtnGenerateP00.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnGenerateP00.Image = My.Resources.Resources.GenP00
        Me.tsbtnGenerateP00.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGenerateP00.Name = "tsbtnGenerateP00"
        Me.tsbtnGenerateP00.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnGenerateP00.Text = "Generate P00 (current file)"
        Me.tsbtnGenerateP00.ToolTipText = "Generate P00 (current file)"
        '
        'tsbtnGenerateProject
        '
        Me.tsbtnGenerateProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnGenerateProject.Image = CType(resources.GetObject("tsbtnGenerateProject.Image"), System.Drawing.Image)
        Me.tsbtnGenerateProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGenerateProject.Name = "tsbtnGenerateProject"
        Me.tsbtnGenerateProject.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnGenerateProject.Text = "Generate Project"
        '
        'tsbtnGenerateAndGoProject
        '
        Me.tsbtnGenerateAndGoProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnGenerateAndGoProject.Image = CType(resources.GetObject("tsbtnGenerateAndGoProject.Image"), System.Drawing.Image)
        Me.tsbtnGenerateAndGoProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGenerateAndGoProject.Name = "tsbtnGenerateAndGoProject"
        Me.tsbtnGenerateAndGoProject.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnGenerateAndGoProject.Text = "Generate and Launch Project"
        '
        'tsbtnCancelBuild
        '
        Me.tsbtnCancelBuild.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCancelBuild.Enabled = False
        Me.tsbtnCancelBuild.Image = My.Resources.Resources.GenCancel
        Me.tsbtnCancelBuild.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCancelBuild.Name = "tsbtnCancelBuild"
        Me.tsbtnCancelBuild.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCancelBuild.Text = "Cancel Build"
        '
        'tsCboTarget
        '
        Me.tsCboTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCboTarget.Items.AddRange(New Object() {"C64", "VIC 20", "VIC 20 (3K Exp.)", "VIC 20 (8K+ Exp.)", "C128", "PET 2001", "PET 4000/9000", "C16", "Plus/4", "Mega65", "Commander X16"})
        Me.tsCboTarget.Name = "tsCboTarget"
        Me.tsCboTarget.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnGenerateBASICLoader
        '
        Me.tsbtnGenerateBASICLoader.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnGenerateBASICLoader.Image = My.Resources.Resources.GenBASICLoader
        Me.tsbtnGenerateBASICLoader.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGenerateBASICLoader.Name = "tsbtnGenerateBASICLoader"
        Me.tsbtnGenerateBASICLoader.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnGenerateBASICLoader.Text = "Generate BASIC Loader"
        '
        'tsbtnGenerateSYSCall
        '
        Me.tsbtnGenerateSYSCall.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnGenerateSYSCall.Image = My.Resources.Resources.GenSYS
        Me.tsbtnGenerateSYSCall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGenerateSYSCall.Name = "tsbtnGenerateSYSCall"
        Me.tsbtnGenerateSYSCall.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnGenerateSYSCall.Text = "Generate SYS Call"
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnReformatCode
        '
        Me.tsbtnReformatCode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnReformatCode.Image = My.Resources.Resources.ReformatCode
        Me.tsbtnReformatCode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnReformatCode.Name = "tsbtnReformatCode"
        Me.tsbtnReformatCode.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnReformatCode.Text = "Reformat Code"
        '
        'tsbtnRenumber
        '
        Me.tsbtnRenumber.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRenumber.Image = My.Resources.Resources.ReNumber
        Me.tsbtnRenumber.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRenumber.Name = "tsbtnRenumber"
        Me.tsbtnRenumber.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRenumber.Text = "Renumber Code"
        '
        'tsbtnAutoLineNumber
        '
        Me.tsbtnAutoLineNumber.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnAutoLineNumber.Image = My.Resources.Resources.AutoNumber
        Me.tsbtnAutoLineNumber.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAutoLineNumber.Name = "tsbtnAutoLineNumber"
        Me.tsbtnAutoLineNumber.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnAutoLineNumber.Text = "Toggle Auto Line Numbering"
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnSpriteEditor
        '
        Me.tsbtnSpriteEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSpriteEditor.Image = My.Resources.Resources.SpriteEdit
        Me.tsbtnSpriteEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSpriteEditor.Name = "tsbtnSpriteEditor"
        Me.tsbtnSpriteEditor.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSpriteEditor.Text = "Sprite Editor"
        '
        'tsbtnCharacterEditor
        '
        Me.tsbtnCharacterEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCharacterEditor.Image = My.Resources.Resources.CharEdit
        Me.tsbtnCharacterEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCharacterEditor.Name = "tsbtnCharacterEditor"
        Me.tsbtnCharacterEditor.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCharacterEditor.Text = "Character Editor"
        '
        'tsbtnScreenEditor
        '
        Me.tsbtnScreenEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnScreenEditor.Image = My.Resources.Resources.EditTableHS
        Me.tsbtnScreenEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnScreenEditor.Name = "tsbtnScreenEditor"
        Me.tsbtnScreenEditor.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnScreenEditor.Text = "Screen Editor"
        '
        'ToolStripSeparator47
        '
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnOptions
        '
        Me.tsbtnOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnOptions.Image = My.Resources.Resources.Options
        Me.tsbtnOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnOptions.Name = "tsbtnOptions"
        Me.tsbtnOptions.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnOptions.Text = "Options"
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnHelp
        '
        Me.tsbtnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnHelp.Image = My.Resources.Resources.Help
        Me.tsbtnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHelp.Name = "tsbtnHelp"
        Me.tsbtnHelp.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnHelp.Text = "Help"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.DoubleClickEnabled = True
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(173, 6)
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Image = CType(resources.GetObject("RenameToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        Me.RenameToolStripMenuItem.ToolTipText = "Rename the file"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Image = My.Resources.Resources.DeleteHS
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove"
        Me.RemoveToolStripMenuItem.ToolTipText = "Remove the file from the project"
        '
        'ContextMenuStripProject
        '
        Me.ContextMenuStripProject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ToolStripSeparator1, Me.RenameToolStripMenuItem, Me.RemoveToolStripMenuItem, Me.ToolStripSeparator2, Me.IncludeInProjectToolStripMenuItem, Me.ExcludeFromBuildToolStripMenuItem, Me.ToolStripSeparator3, Me.AddNewBASICFileToolStripMenuItem})
        Me.ContextMenuStripProject.Name = "ContextMenuStripProject"
        Me.ContextMenuStripProject.Size = New System.Drawing.Size(177, 154)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(173, 6)
        '
        'IncludeInProjectToolStripMenuItem
        '
        Me.IncludeInProjectToolStripMenuItem.Image = CType(resources.GetObject("IncludeInProjectToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IncludeInProjectToolStripMenuItem.Name = "IncludeInProjectToolStripMenuItem"
        Me.IncludeInProjectToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.IncludeInProjectToolStripMenuItem.Text = "Include in Build"
        '
        'ExcludeFromBuildToolStripMenuItem
        '
        Me.ExcludeFromBuildToolStripMenuItem.Image = CType(resources.GetObject("ExcludeFromBuildToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExcludeFromBuildToolStripMenuItem.Name = "ExcludeFromBuildToolStripMenuItem"
        Me.ExcludeFromBuildToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ExcludeFromBuildToolStripMenuItem.Text = "Exclude From Build"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(173, 6)
        '
        'AddNewBASICFileToolStripMenuItem
        '
        Me.AddNewBASICFileToolStripMenuItem.Image = My.Resources.Resources.newitem
        Me.AddNewBASICFileToolStripMenuItem.Name = "AddNewBASICFileToolStripMenuItem"
        Me.AddNewBASICFileToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.AddNewBASICFileToolStripMenuItem.Text = "Add New File..."
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'ContextMenuStripItems
        '
        Me.ContextMenuStripItems.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem1})
        Me.ContextMenuStripItems.Name = "ContextMenuStripItems"
        Me.ContextMenuStripItems.Size = New System.Drawing.Size(171, 48)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.Resources.newitem
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(170, 22)
        Me.ToolStripMenuItem2.Text = "Add New File..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.Existing
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.ToolStripMenuItem1.Text = "Add Existing File..."
        '
        'DockPanel1
        '
        Me.DockPanel1.ActiveAutoHideContent = Nothing
        Me.DockPanel1.DockBackColor = System.Drawing.Color.White
        Me.DockPanel1.Location = New System.Drawing.Point(0, 49)
        Me.DockPanel1.Name = "DockPanel1"
        Me.DockPanel1.Size = New System.Drawing.Size(973, 474)
        DockPanelGradient1.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient1.StartColor = System.Drawing.SystemColors.ControlLight
        AutoHideStripSkin1.DockStripGradient = DockPanelGradient1
        TabGradient1.EndColor = System.Drawing.SystemColors.Control
        TabGradient1.StartColor = System.Drawing.SystemColors.Control
        TabGradient1.TextColor = System.Drawing.SystemColors.ControlDarkDark
        AutoHideStripSkin1.TabGradient = TabGradient1
        AutoHideStripSkin1.TextFont = New System.Drawing.Font("Tahoma", 8.25!)
        DockPanelSkin1.AutoHideStripSkin = AutoHideStripSkin1
        TabGradient2.EndColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.StartColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.ActiveTabGradient = TabGradient2
        DockPanelGradient2.EndColor = System.Drawing.SystemColors.Control
        DockPanelGradient2.StartColor = System.Drawing.SystemColors.Control
        DockPaneStripGradient1.DockStripGradient = DockPanelGradient2
        TabGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.InactiveTabGradient = TabGradient3
        DockPaneStripSkin1.DocumentGradient = DockPaneStripGradient1
        DockPaneStripSkin1.TextFont = New System.Drawing.Font("Tahoma", 8.25!)
        TabGradient4.EndColor = System.Drawing.Color.Teal
        TabGradient4.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient4.StartColor = System.Drawing.SystemColors.GradientActiveCaption
        TabGradient4.TextColor = System.Drawing.SystemColors.ButtonHighlight
        DockPaneStripToolWindowGradient1.ActiveCaptionGradient = TabGradient4
        TabGradient5.EndColor = System.Drawing.SystemColors.Control
        TabGradient5.StartColor = System.Drawing.SystemColors.Control
        TabGradient5.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.ActiveTabGradient = TabGradient5
        DockPanelGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        DockPaneStripToolWindowGradient1.DockStripGradient = DockPanelGradient3
        TabGradient6.EndColor = System.Drawing.SystemColors.InactiveCaption
        TabGradient6.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient6.StartColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient6.TextColor = System.Drawing.SystemColors.InactiveCaptionText
        DockPaneStripToolWindowGradient1.InactiveCaptionGradient = TabGradient6
        TabGradient7.EndColor = System.Drawing.Color.Transparent
        TabGradient7.StartColor = System.Drawing.Color.Transparent
        TabGradient7.TextColor = System.Drawing.SystemColors.ControlDarkDark
        DockPaneStripToolWindowGradient1.InactiveTabGradient = TabGradient7
        DockPaneStripSkin1.ToolWindowGradient = DockPaneStripToolWindowGradient1
        DockPanelSkin1.DockPaneStripSkin = DockPaneStripSkin1
        Me.DockPanel1.Skin = DockPanelSkin1
        Me.DockPanel1.TabIndex = 16
        '
        'tmrTODOScanner
        '
        Me.tmrTODOScanner.Interval = 50000
        '
        'tmrLabelVarScanner
        '
        Me.tmrLabelVarScanner.Interval = 5000
        '
        'mnuProject
        '
        Me.mnuProject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.ExtraToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.mnuProject.Location = New System.Drawing.Point(0, 24)
        Me.mnuProject.Name = "mnuProject"
        Me.mnuProject.Size = New System.Drawing.Size(1369, 24)
        Me.mnuProject.TabIndex = 19
        Me.mnuProject.Text = "MenuStrip1"
        Me.mnuProject.Visible = False
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewProjectToolStripMenuItem, Me.NewAssemblerProjectToolStripMenuItem, Me.NewBASICProjectToolStripMenuItem, Me.ToolStripSeparator4, Me.OpenProjectToolStripMenuItem, Me.ToolStripSeparator5, Me.RecentProjectsToolStripMenuItem, Me.ToolStripSeparator6, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'NewProjectToolStripMenuItem
        '
        Me.NewProjectToolStripMenuItem.Name = "NewProjectToolStripMenuItem"
        Me.NewProjectToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.NewProjectToolStripMenuItem.Text = "New Project..."
        '
        'NewAssemblerProjectToolStripMenuItem
        '
        Me.NewAssemblerProjectToolStripMenuItem.Name = "NewAssemblerProjectToolStripMenuItem"
        Me.NewAssemblerProjectToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.NewAssemblerProjectToolStripMenuItem.Text = "New Assembler Project..."
        '
        'NewBASICProjectToolStripMenuItem
        '
        Me.NewBASICProjectToolStripMenuItem.Name = "NewBASICProjectToolStripMenuItem"
        Me.NewBASICProjectToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.NewBASICProjectToolStripMenuItem.Text = "New BASIC Project..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(202, 6)
        '
        'OpenProjectToolStripMenuItem
        '
        Me.OpenProjectToolStripMenuItem.Name = "OpenProjectToolStripMenuItem"
        Me.OpenProjectToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.OpenProjectToolStripMenuItem.Text = "Open Project..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(202, 6)
        '
        'RecentProjectsToolStripMenuItem
        '
        Me.RecentProjectsToolStripMenuItem.Name = "RecentProjectsToolStripMenuItem"
        Me.RecentProjectsToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.RecentProjectsToolStripMenuItem.Text = "Recent Projects"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(202, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OutputToolStripMenuItem, Me.ProjectExplorerToolStripMenuItem, Me.ProjectInformationToolStripMenuItem, Me.SourceOverviewToolStripMenuItem, Me.ToolStripSeparator7, Me.StartPageToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'OutputToolStripMenuItem
        '
        Me.OutputToolStripMenuItem.Name = "OutputToolStripMenuItem"
        Me.OutputToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.OutputToolStripMenuItem.Text = "Output"
        '
        'ProjectExplorerToolStripMenuItem
        '
        Me.ProjectExplorerToolStripMenuItem.Name = "ProjectExplorerToolStripMenuItem"
        Me.ProjectExplorerToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ProjectExplorerToolStripMenuItem.Text = "Project Explorer"
        '
        'ProjectInformationToolStripMenuItem
        '
        Me.ProjectInformationToolStripMenuItem.Name = "ProjectInformationToolStripMenuItem"
        Me.ProjectInformationToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ProjectInformationToolStripMenuItem.Text = "Project Information"
        '
        'SourceOverviewToolStripMenuItem
        '
        Me.SourceOverviewToolStripMenuItem.Name = "SourceOverviewToolStripMenuItem"
        Me.SourceOverviewToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.SourceOverviewToolStripMenuItem.Text = "Source Overview"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(174, 6)
        '
        'StartPageToolStripMenuItem
        '
        Me.StartPageToolStripMenuItem.Name = "StartPageToolStripMenuItem"
        Me.StartPageToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.StartPageToolStripMenuItem.Text = "Start Page"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserToolStripMenuItem, Me.ToolStripSeparator8, Me.OptionsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'UserToolStripMenuItem
        '
        Me.UserToolStripMenuItem.Name = "UserToolStripMenuItem"
        Me.UserToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.UserToolStripMenuItem.Text = "User"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(122, 6)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.OptionsToolStripMenuItem.Text = "Options..."
        '
        'ExtraToolStripMenuItem
        '
        Me.ExtraToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PuzzleToolStripMenuItem})
        Me.ExtraToolStripMenuItem.Name = "ExtraToolStripMenuItem"
        Me.ExtraToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.ExtraToolStripMenuItem.Text = "Extras"
        '
        'PuzzleToolStripMenuItem
        '
        Me.PuzzleToolStripMenuItem.Name = "PuzzleToolStripMenuItem"
        Me.PuzzleToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.PuzzleToolStripMenuItem.Text = "Puzzle"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ToolStripSeparator9, Me.LinksToolStripMenuItem, Me.ToolStripSeparator10, Me.HomepageToolStripMenuItem, Me.ToolStripSeparator11, Me.BugReportCommentToolStripMenuItem, Me.ToolStripSeparator12, Me.DonateToolStripMenuItem, Me.ToolStripSeparator13, Me.AboutCBMPrgStudioToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ContentsToolStripMenuItem.Text = "Contents"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.SearchToolStripMenuItem.Text = "Search"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(191, 6)
        '
        'LinksToolStripMenuItem
        '
        Me.LinksToolStripMenuItem.Name = "LinksToolStripMenuItem"
        Me.LinksToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.LinksToolStripMenuItem.Text = "Links"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(191, 6)
        '
        'HomepageToolStripMenuItem
        '
        Me.HomepageToolStripMenuItem.Name = "HomepageToolStripMenuItem"
        Me.HomepageToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.HomepageToolStripMenuItem.Text = "Homepage"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(191, 6)
        '
        'BugReportCommentToolStripMenuItem
        '
        Me.BugReportCommentToolStripMenuItem.Name = "BugReportCommentToolStripMenuItem"
        Me.BugReportCommentToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.BugReportCommentToolStripMenuItem.Text = "Bug Report/Comment"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(191, 6)
        '
        'DonateToolStripMenuItem
        '
        Me.DonateToolStripMenuItem.Name = "DonateToolStripMenuItem"
        Me.DonateToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.DonateToolStripMenuItem.Text = "Donate"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(191, 6)
        '
        'AboutCBMPrgStudioToolStripMenuItem
        '
        Me.AboutCBMPrgStudioToolStripMenuItem.Name = "AboutCBMPrgStudioToolStripMenuItem"
        Me.AboutCBMPrgStudioToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.AboutCBMPrgStudioToolStripMenuItem.Text = "About CBM prg Studio"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.EditToolStripMenuItem, Me.ToolStripMenuItem10, Me.ViewToolStripMenuItem1, Me.BuildToolStripMenuItem, Me.DebuggerToolStripMenuItem, Me.ToolStripMenuItem16, Me.GitToolStripMenuItem, Me.WindowsToolStripMenuItem, Me.ToolStripMenuItem19, Me.ToolStripMenuItem21})
        Me.mnuMain.Location = New System.Drawing.Point(0, 24)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1369, 24)
        Me.mnuMain.TabIndex = 20
        Me.mnuMain.Text = "MenuStrip1"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileNewProjectMenuItem4, Me.FileNewAssemblerProjectMenuItem5, Me.FileNewBASICProjectMenuItem6, Me.ToolStripSeparator14, Me.FileOpenProjectMenuItem7, Me.ProjectBrowserToolStripMenuItem, Me.ToolStripSeparator15, Me.FileImportMenuItem8, Me.ToolStripSeparator16, Me.SaveProjectToolStripMenuItem, Me.CloseProjectToolStripMenuItem, Me.ToolStripSeparator31, Me.SaveFileToolStripMenuItem, Me.SaveFileAsToolStripMenuItem, Me.ToolStripSeparator30, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.ToolStripSeparator29, Me.SampleProgramsToolStripMenuItem, Me.ToolStripSeparator28, Me.RecentProjectsToolStripMenuItem1, Me.ToolStripSeparator32, Me.FileExitMenuItem9})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(37, 20)
        Me.ToolStripMenuItem3.Text = "&File"
        '
        'FileNewProjectMenuItem4
        '
        Me.FileNewProjectMenuItem4.Image = My.Resources.Resources._New
        Me.FileNewProjectMenuItem4.Name = "FileNewProjectMenuItem4"
        Me.FileNewProjectMenuItem4.Size = New System.Drawing.Size(205, 22)
        Me.FileNewProjectMenuItem4.Text = "New Project..."
        '
        'FileNewAssemblerProjectMenuItem5
        '
        Me.FileNewAssemblerProjectMenuItem5.Image = My.Resources.Resources.NewAsm
        Me.FileNewAssemblerProjectMenuItem5.Name = "FileNewAssemblerProjectMenuItem5"
        Me.FileNewAssemblerProjectMenuItem5.Size = New System.Drawing.Size(205, 22)
        Me.FileNewAssemblerProjectMenuItem5.Text = "New Assembler Project..."
        '
        'FileNewBASICProjectMenuItem6
        '
        Me.FileNewBASICProjectMenuItem6.Image = My.Resources.Resources.NewBas
        Me.FileNewBASICProjectMenuItem6.Name = "FileNewBASICProjectMenuItem6"
        Me.FileNewBASICProjectMenuItem6.Size = New System.Drawing.Size(205, 22)
        Me.FileNewBASICProjectMenuItem6.Text = "New BASIC Project..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(202, 6)
        '
        'FileOpenProjectMenuItem7
        '
        Me.FileOpenProjectMenuItem7.Image = My.Resources.Resources.openHS
        Me.FileOpenProjectMenuItem7.Name = "FileOpenProjectMenuItem7"
        Me.FileOpenProjectMenuItem7.Size = New System.Drawing.Size(205, 22)
        Me.FileOpenProjectMenuItem7.Text = "&Open Project..."
        '
        'ProjectBrowserToolStripMenuItem
        '
        Me.ProjectBrowserToolStripMenuItem.Name = "ProjectBrowserToolStripMenuItem"
        Me.ProjectBrowserToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ProjectBrowserToolStripMenuItem.Text = "Project Browser..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(202, 6)
        '
        'FileImportMenuItem8
        '
        Me.FileImportMenuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BinaryFileToolStripMenuItem, Me.BASICFileToolStripMenuItem, Me.SEQFileToolStripMenuItem})
        Me.FileImportMenuItem8.Name = "FileImportMenuItem8"
        Me.FileImportMenuItem8.Size = New System.Drawing.Size(205, 22)
        Me.FileImportMenuItem8.Text = "Import"
        '
        'BinaryFileToolStripMenuItem
        '
        Me.BinaryFileToolStripMenuItem.Name = "BinaryFileToolStripMenuItem"
        Me.BinaryFileToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.BinaryFileToolStripMenuItem.Text = "Binary File"
        '
        'BASICFileToolStripMenuItem
        '
        Me.BASICFileToolStripMenuItem.Name = "BASICFileToolStripMenuItem"
        Me.BASICFileToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.BASICFileToolStripMenuItem.Text = "BASIC File"
        '
        'SEQFileToolStripMenuItem
        '
        Me.SEQFileToolStripMenuItem.Name = "SEQFileToolStripMenuItem"
        Me.SEQFileToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.SEQFileToolStripMenuItem.Text = "SEQ File"
        Me.SEQFileToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(202, 6)
        '
        'SaveProjectToolStripMenuItem
        '
        Me.SaveProjectToolStripMenuItem.Image = My.Resources.Resources.SaveAllHS
        Me.SaveProjectToolStripMenuItem.Name = "SaveProjectToolStripMenuItem"
        Me.SaveProjectToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SaveProjectToolStripMenuItem.Text = "Save Project"
        '
        'CloseProjectToolStripMenuItem
        '
        Me.CloseProjectToolStripMenuItem.Image = My.Resources.Resources.CloseProject
        Me.CloseProjectToolStripMenuItem.Name = "CloseProjectToolStripMenuItem"
        Me.CloseProjectToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CloseProjectToolStripMenuItem.Text = "Close Project"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(202, 6)
        '
        'SaveFileToolStripMenuItem
        '
        Me.SaveFileToolStripMenuItem.Image = My.Resources.Resources.saveHS
        Me.SaveFileToolStripMenuItem.Name = "SaveFileToolStripMenuItem"
        Me.SaveFileToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveFileToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SaveFileToolStripMenuItem.Text = "Save File"
        '
        'SaveFileAsToolStripMenuItem
        '
        Me.SaveFileAsToolStripMenuItem.Name = "SaveFileAsToolStripMenuItem"
        Me.SaveFileAsToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SaveFileAsToolStripMenuItem.Text = "Save File As..."
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(202, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = My.Resources.Resources.PrintHS
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.PrintToolStripMenuItem.Text = "Print..."
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = My.Resources.Resources.PrintPreviewHS
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Preview..."
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(202, 6)
        '
        'SampleProgramsToolStripMenuItem
        '
        Me.SampleProgramsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BASICProgramsToolStripMenuItem, Me.AssemblyProgramsToolStripMenuItem})
        Me.SampleProgramsToolStripMenuItem.Name = "SampleProgramsToolStripMenuItem"
        Me.SampleProgramsToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SampleProgramsToolStripMenuItem.Text = "Sample Programs"
        '
        'BASICProgramsToolStripMenuItem
        '
        Me.BASICProgramsToolStripMenuItem.Name = "BASICProgramsToolStripMenuItem"
        Me.BASICProgramsToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.BASICProgramsToolStripMenuItem.Text = "BASIC Programs"
        '
        'AssemblyProgramsToolStripMenuItem
        '
        Me.AssemblyProgramsToolStripMenuItem.Name = "AssemblyProgramsToolStripMenuItem"
        Me.AssemblyProgramsToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.AssemblyProgramsToolStripMenuItem.Text = "Assembly Programs"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(202, 6)
        '
        'RecentProjectsToolStripMenuItem1
        '
        Me.RecentProjectsToolStripMenuItem1.Name = "RecentProjectsToolStripMenuItem1"
        Me.RecentProjectsToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.RecentProjectsToolStripMenuItem1.Text = "Recent Projects"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(202, 6)
        '
        'FileExitMenuItem9
        '
        Me.FileExitMenuItem9.Name = "FileExitMenuItem9"
        Me.FileExitMenuItem9.Size = New System.Drawing.Size(205, 22)
        Me.FileExitMenuItem9.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator49, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator78, Me.ToolStripMenuItem5, Me.ToolStripSeparator50, Me.AddTODOToolStripMenuItem, Me.ToolStripSeparator76, Me.AddCommentToolStripMenuItem, Me.CommentBlockToolStripMenuItem, Me.ToolStripSeparator79, Me.AddProjectInfoToolStripMenuItem, Me.ToolStripSeparator57, Me.InsertCodeSnippetToolStripMenuItem, Me.ToolStripSeparator56, Me.AddMacroToolStripMenuItem, Me.ToolStripSeparator80, Me.AdvancedToolStripMenuItem, Me.ToolStripSeparator55, Me.SelectionToolStripMenuItem, Me.ToolStripSeparator54, Me.RegionToolStripMenuItem, Me.ToolStripSeparator53, Me.BookmarksToolStripMenuItem, Me.ToolStripSeparator51, Me.FindToolStripMenuItem, Me.FindInFilesToolStripMenuItem, Me.ToolStripSeparator52, Me.ReplaceToolStripMenuItem, Me.ToolStripSeparator58, Me.ReformatCodeToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Image = My.Resources.Resources.Edit_UndoHS
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.UndoToolStripMenuItem.Text = "Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Image = My.Resources.Resources.Edit_RedoHS
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.RedoToolStripMenuItem.Text = "Redo"
        '
        'ToolStripSeparator49
        '
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(227, 6)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = My.Resources.Resources.CutHS
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = My.Resources.Resources.CopyHS
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = My.Resources.Resources.PasteHS
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(227, 6)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllToolStripMenuItem, Me.ScreenToolStripMenuItem, Me.ToTopOfScreenToolStripMenuItem, Me.ToTopOfFileToolStripMenuItem, Me.ToBottomOfScreenToolStripMenuItem, Me.ToEndOfFileToolStripMenuItem})
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(230, 22)
        Me.ToolStripMenuItem5.Text = "Select"
        '
        'AllToolStripMenuItem
        '
        Me.AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        Me.AllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AllToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.AllToolStripMenuItem.Text = "All"
        '
        'ScreenToolStripMenuItem
        '
        Me.ScreenToolStripMenuItem.Name = "ScreenToolStripMenuItem"
        Me.ScreenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.ScreenToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.ScreenToolStripMenuItem.Text = "Screen"
        '
        'ToTopOfScreenToolStripMenuItem
        '
        Me.ToTopOfScreenToolStripMenuItem.Name = "ToTopOfScreenToolStripMenuItem"
        Me.ToTopOfScreenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.ToTopOfScreenToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.ToTopOfScreenToolStripMenuItem.Text = "To top of window"
        '
        'ToTopOfFileToolStripMenuItem
        '
        Me.ToTopOfFileToolStripMenuItem.Name = "ToTopOfFileToolStripMenuItem"
        Me.ToTopOfFileToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.ToTopOfFileToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.ToTopOfFileToolStripMenuItem.Text = "To start of file"
        '
        'ToBottomOfScreenToolStripMenuItem
        '
        Me.ToBottomOfScreenToolStripMenuItem.Name = "ToBottomOfScreenToolStripMenuItem"
        Me.ToBottomOfScreenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.ToBottomOfScreenToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.ToBottomOfScreenToolStripMenuItem.Text = "To bottom of window"
        '
        'ToEndOfFileToolStripMenuItem
        '
        Me.ToEndOfFileToolStripMenuItem.Name = "ToEndOfFileToolStripMenuItem"
        Me.ToEndOfFileToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.ToEndOfFileToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.ToEndOfFileToolStripMenuItem.Text = "To end of file"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(227, 6)
        '
        'AddTODOToolStripMenuItem
        '
        Me.AddTODOToolStripMenuItem.Name = "AddTODOToolStripMenuItem"
        Me.AddTODOToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.AddTODOToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.AddTODOToolStripMenuItem.Text = "Add TODO"
        '
        'ToolStripSeparator76
        '
        Me.ToolStripSeparator76.Name = "ToolStripSeparator76"
        Me.ToolStripSeparator76.Size = New System.Drawing.Size(227, 6)
        '
        'AddCommentToolStripMenuItem
        '
        Me.AddCommentToolStripMenuItem.Name = "AddCommentToolStripMenuItem"
        Me.AddCommentToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.AddCommentToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.AddCommentToolStripMenuItem.Text = "Add Comment"
        '
        'CommentBlockToolStripMenuItem
        '
        Me.CommentBlockToolStripMenuItem.Name = "CommentBlockToolStripMenuItem"
        Me.CommentBlockToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CommentBlockToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.CommentBlockToolStripMenuItem.Text = "Comment block"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(227, 6)
        '
        'AddProjectInfoToolStripMenuItem
        '
        Me.AddProjectInfoToolStripMenuItem.Name = "AddProjectInfoToolStripMenuItem"
        Me.AddProjectInfoToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.AddProjectInfoToolStripMenuItem.Text = "Add project information"
        '
        'ToolStripSeparator57
        '
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(227, 6)
        '
        'InsertCodeSnippetToolStripMenuItem
        '
        Me.InsertCodeSnippetToolStripMenuItem.Name = "InsertCodeSnippetToolStripMenuItem"
        Me.InsertCodeSnippetToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.InsertCodeSnippetToolStripMenuItem.Text = "Insert code snippet"
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(227, 6)
        '
        'AddMacroToolStripMenuItem
        '
        Me.AddMacroToolStripMenuItem.Name = "AddMacroToolStripMenuItem"
        Me.AddMacroToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.AddMacroToolStripMenuItem.Text = "Add Macro"
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(227, 6)
        '
        'AdvancedToolStripMenuItem
        '
        Me.AdvancedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompressToolStripMenuItem, Me.UncompressToolStripMenuItem})
        Me.AdvancedToolStripMenuItem.Name = "AdvancedToolStripMenuItem"
        Me.AdvancedToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.AdvancedToolStripMenuItem.Text = "Advanced"
        '
        'CompressToolStripMenuItem
        '
        Me.CompressToolStripMenuItem.Name = "CompressToolStripMenuItem"
        Me.CompressToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.CompressToolStripMenuItem.Text = "Compress"
        '
        'UncompressToolStripMenuItem
        '
        Me.UncompressToolStripMenuItem.Name = "UncompressToolStripMenuItem"
        Me.UncompressToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.UncompressToolStripMenuItem.Text = "Uncompress"
        '
        'ToolStripSeparator55
        '
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(227, 6)
        '
        'SelectionToolStripMenuItem
        '
        Me.SelectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CommentToolStripMenuItem, Me.UncommentToolStripMenuItem, Me.ToolStripSeparator33, Me.MakeUppercaseToolStripMenuItem, Me.MakeowercaseToolStripMenuItem, Me.InvertCaseToolStripMenuItem, Me.CapitaliseToolStripMenuItem, Me.ToolStripSeparator34, Me.IndentToolStripMenuItem, Me.OutdentToolStripMenuItem, Me.ToolStripSeparator72, Me.FoldToolStripMenuItem, Me.ToolStripSeparator88, Me.CreateFileFromToolStripMenuItem, Me.CreateListToolStripMenuItem, Me.CreateHashTableToolStripMenuItem})
        Me.SelectionToolStripMenuItem.Name = "SelectionToolStripMenuItem"
        Me.SelectionToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.SelectionToolStripMenuItem.Text = "Selection"
        '
        'CommentToolStripMenuItem
        '
        Me.CommentToolStripMenuItem.Image = My.Resources.Resources.comment
        Me.CommentToolStripMenuItem.Name = "CommentToolStripMenuItem"
        Me.CommentToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.CommentToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CommentToolStripMenuItem.Text = "Comment"
        '
        'UncommentToolStripMenuItem
        '
        Me.UncommentToolStripMenuItem.Image = My.Resources.Resources.uncomment
        Me.UncommentToolStripMenuItem.Name = "UncommentToolStripMenuItem"
        Me.UncommentToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.UncommentToolStripMenuItem.Text = "Uncomment"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(232, 6)
        '
        'MakeUppercaseToolStripMenuItem
        '
        Me.MakeUppercaseToolStripMenuItem.Image = My.Resources.Resources.ToUpper
        Me.MakeUppercaseToolStripMenuItem.Name = "MakeUppercaseToolStripMenuItem"
        Me.MakeUppercaseToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.MakeUppercaseToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.MakeUppercaseToolStripMenuItem.Text = "Make Uppercase"
        '
        'MakeowercaseToolStripMenuItem
        '
        Me.MakeowercaseToolStripMenuItem.Image = My.Resources.Resources.ToLower
        Me.MakeowercaseToolStripMenuItem.Name = "MakeowercaseToolStripMenuItem"
        Me.MakeowercaseToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.MakeowercaseToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.MakeowercaseToolStripMenuItem.Text = "Make Lowercase"
        '
        'InvertCaseToolStripMenuItem
        '
        Me.InvertCaseToolStripMenuItem.Name = "InvertCaseToolStripMenuItem"
        Me.InvertCaseToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.InvertCaseToolStripMenuItem.Text = "Invert case"
        '
        'CapitaliseToolStripMenuItem
        '
        Me.CapitaliseToolStripMenuItem.Name = "CapitaliseToolStripMenuItem"
        Me.CapitaliseToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CapitaliseToolStripMenuItem.Text = "Capitalise"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(232, 6)
        '
        'IndentToolStripMenuItem
        '
        Me.IndentToolStripMenuItem.Image = My.Resources.Resources.Indent
        Me.IndentToolStripMenuItem.Name = "IndentToolStripMenuItem"
        Me.IndentToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.IndentToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.IndentToolStripMenuItem.Text = "Indent"
        '
        'OutdentToolStripMenuItem
        '
        Me.OutdentToolStripMenuItem.Image = My.Resources.Resources.Outdent
        Me.OutdentToolStripMenuItem.Name = "OutdentToolStripMenuItem"
        Me.OutdentToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.OutdentToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.OutdentToolStripMenuItem.Text = "Outdent"
        '
        'ToolStripSeparator72
        '
        Me.ToolStripSeparator72.Name = "ToolStripSeparator72"
        Me.ToolStripSeparator72.Size = New System.Drawing.Size(232, 6)
        '
        'FoldToolStripMenuItem
        '
        Me.FoldToolStripMenuItem.Image = My.Resources.Resources.collapse
        Me.FoldToolStripMenuItem.Name = "FoldToolStripMenuItem"
        Me.FoldToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.FoldToolStripMenuItem.Text = "Fold"
        '
        'ToolStripSeparator88
        '
        Me.ToolStripSeparator88.Name = "ToolStripSeparator88"
        Me.ToolStripSeparator88.Size = New System.Drawing.Size(232, 6)
        '
        'CreateFileFromToolStripMenuItem
        '
        Me.CreateFileFromToolStripMenuItem.Name = "CreateFileFromToolStripMenuItem"
        Me.CreateFileFromToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CreateFileFromToolStripMenuItem.Text = "Create File From"
        '
        'CreateListToolStripMenuItem
        '
        Me.CreateListToolStripMenuItem.Name = "CreateListToolStripMenuItem"
        Me.CreateListToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CreateListToolStripMenuItem.Text = "Create List"
        '
        'CreateHashTableToolStripMenuItem
        '
        Me.CreateHashTableToolStripMenuItem.Name = "CreateHashTableToolStripMenuItem"
        Me.CreateHashTableToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CreateHashTableToolStripMenuItem.Text = "Create Hash Table"
        '
        'ToolStripSeparator54
        '
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(227, 6)
        '
        'RegionToolStripMenuItem
        '
        Me.RegionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CollapseAllToolStripMenuItem, Me.ExpandAllToolStripMenuItem, Me.CollapseLabelsToolStripMenuItem})
        Me.RegionToolStripMenuItem.Name = "RegionToolStripMenuItem"
        Me.RegionToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.RegionToolStripMenuItem.Text = "Regions"
        '
        'CollapseAllToolStripMenuItem
        '
        Me.CollapseAllToolStripMenuItem.Image = My.Resources.Resources.collapse
        Me.CollapseAllToolStripMenuItem.Name = "CollapseAllToolStripMenuItem"
        Me.CollapseAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.CollapseAllToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.CollapseAllToolStripMenuItem.Text = "Collapse All"
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Image = My.Resources.Resources.expand
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand All"
        '
        'CollapseLabelsToolStripMenuItem
        '
        Me.CollapseLabelsToolStripMenuItem.Image = My.Resources.Resources.collapse
        Me.CollapseLabelsToolStripMenuItem.Name = "CollapseLabelsToolStripMenuItem"
        Me.CollapseLabelsToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.CollapseLabelsToolStripMenuItem.Text = "Collapse Labels"
        '
        'ToolStripSeparator53
        '
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(227, 6)
        '
        'BookmarksToolStripMenuItem
        '
        Me.BookmarksToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToggleToolStripMenuItem, Me.NextBookmarkToolStripMenuItem, Me.PreviousBookmarkToolStripMenuItem, Me.RemoveBookmarksToolStripMenuItem})
        Me.BookmarksToolStripMenuItem.Name = "BookmarksToolStripMenuItem"
        Me.BookmarksToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.BookmarksToolStripMenuItem.Text = "Bookmarks"
        '
        'ToggleToolStripMenuItem
        '
        Me.ToggleToolStripMenuItem.Image = My.Resources.Resources.BookmarkToggle
        Me.ToggleToolStripMenuItem.Name = "ToggleToolStripMenuItem"
        Me.ToggleToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.ToggleToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ToggleToolStripMenuItem.Text = "Toggle"
        '
        'NextBookmarkToolStripMenuItem
        '
        Me.NextBookmarkToolStripMenuItem.Image = My.Resources.Resources.GoToNextHS
        Me.NextBookmarkToolStripMenuItem.Name = "NextBookmarkToolStripMenuItem"
        Me.NextBookmarkToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.NextBookmarkToolStripMenuItem.Text = "Next Bookmark"
        '
        'PreviousBookmarkToolStripMenuItem
        '
        Me.PreviousBookmarkToolStripMenuItem.Image = My.Resources.Resources.GoToPrevious
        Me.PreviousBookmarkToolStripMenuItem.Name = "PreviousBookmarkToolStripMenuItem"
        Me.PreviousBookmarkToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.PreviousBookmarkToolStripMenuItem.Text = "Previous Bookmark"
        '
        'RemoveBookmarksToolStripMenuItem
        '
        Me.RemoveBookmarksToolStripMenuItem.Image = My.Resources.Resources.DeleteHS
        Me.RemoveBookmarksToolStripMenuItem.Name = "RemoveBookmarksToolStripMenuItem"
        Me.RemoveBookmarksToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.RemoveBookmarksToolStripMenuItem.Text = "Remove Bookmarks"
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(227, 6)
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.Image = My.Resources.Resources.FindHS
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.FindToolStripMenuItem.Text = "Find..."
        '
        'FindInFilesToolStripMenuItem
        '
        Me.FindInFilesToolStripMenuItem.Image = My.Resources.Resources.findinfiles1
        Me.FindInFilesToolStripMenuItem.Name = "FindInFilesToolStripMenuItem"
        Me.FindInFilesToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FindInFilesToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.FindInFilesToolStripMenuItem.Text = "Find in Files..."
        '
        'ToolStripSeparator52
        '
        Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
        Me.ToolStripSeparator52.Size = New System.Drawing.Size(227, 6)
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Image = My.Resources.Resources.replace
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace..."
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(227, 6)
        '
        'ReformatCodeToolStripMenuItem
        '
        Me.ReformatCodeToolStripMenuItem.Image = My.Resources.Resources.ReformatCode
        Me.ReformatCodeToolStripMenuItem.Name = "ReformatCodeToolStripMenuItem"
        Me.ReformatCodeToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ReformatCodeToolStripMenuItem.Text = "Reformat Code..."
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewOutputMenuItem11, Me.ViewProjectExplorerMenuItem12, Me.ViewProjectInfoMenuItem13, Me.ViewSourceOverviewMenuItem14, Me.ToolStripSeparator17, Me.ViewStartPageMenuItem15})
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(44, 20)
        Me.ToolStripMenuItem10.Text = "View"
        '
        'ViewOutputMenuItem11
        '
        Me.ViewOutputMenuItem11.Name = "ViewOutputMenuItem11"
        Me.ViewOutputMenuItem11.Size = New System.Drawing.Size(177, 22)
        Me.ViewOutputMenuItem11.Text = "Output"
        '
        'ViewProjectExplorerMenuItem12
        '
        Me.ViewProjectExplorerMenuItem12.Name = "ViewProjectExplorerMenuItem12"
        Me.ViewProjectExplorerMenuItem12.Size = New System.Drawing.Size(177, 22)
        Me.ViewProjectExplorerMenuItem12.Text = "Project Explorer"
        '
        'ViewProjectInfoMenuItem13
        '
        Me.ViewProjectInfoMenuItem13.Name = "ViewProjectInfoMenuItem13"
        Me.ViewProjectInfoMenuItem13.Size = New System.Drawing.Size(177, 22)
        Me.ViewProjectInfoMenuItem13.Text = "Project Information"
        '
        'ViewSourceOverviewMenuItem14
        '
        Me.ViewSourceOverviewMenuItem14.Name = "ViewSourceOverviewMenuItem14"
        Me.ViewSourceOverviewMenuItem14.Size = New System.Drawing.Size(177, 22)
        Me.ViewSourceOverviewMenuItem14.Text = "Source Overview"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(174, 6)
        '
        'ViewStartPageMenuItem15
        '
        Me.ViewStartPageMenuItem15.Name = "ViewStartPageMenuItem15"
        Me.ViewStartPageMenuItem15.Size = New System.Drawing.Size(177, 22)
        Me.ViewStartPageMenuItem15.Text = "Start Page"
        '
        'ViewToolStripMenuItem1
        '
        Me.ViewToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewItemToolStripMenuItem, Me.AddExistingItemToolStripMenuItem, Me.ToolStripSeparator59, Me.PropertiesToolStripMenuItem, Me.ToolStripSeparator87, Me.RenameToolStripMenuItem1, Me.ToolStripSeparatorKick, Me.ConvertToKickAssemblerToolStripMenuItem, Me.ToolStripSeparator60, Me.OpenContainingFolderToolStripMenuItem, Me.OpenCommandLineToolStripMenuItem, Me.OpenOutputFolderToolStripMenuItem, Me.ToolStripSeparator91, Me.CopyFullPathToolStripMenuItem})
        Me.ViewToolStripMenuItem1.Name = "ViewToolStripMenuItem1"
        Me.ViewToolStripMenuItem1.Size = New System.Drawing.Size(56, 20)
        Me.ViewToolStripMenuItem1.Text = "Project"
        '
        'AddNewItemToolStripMenuItem
        '
        Me.AddNewItemToolStripMenuItem.Image = My.Resources.Resources._New
        Me.AddNewItemToolStripMenuItem.Name = "AddNewItemToolStripMenuItem"
        Me.AddNewItemToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.AddNewItemToolStripMenuItem.Text = "Add New Item"
        '
        'AddExistingItemToolStripMenuItem
        '
        Me.AddExistingItemToolStripMenuItem.Image = My.Resources.Resources.Existing
        Me.AddExistingItemToolStripMenuItem.Name = "AddExistingItemToolStripMenuItem"
        Me.AddExistingItemToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.AddExistingItemToolStripMenuItem.Text = "Add Existing Item"
        '
        'ToolStripSeparator59
        '
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(210, 6)
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Image = My.Resources.Resources.properties
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'ToolStripSeparator87
        '
        Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
        Me.ToolStripSeparator87.Size = New System.Drawing.Size(210, 6)
        '
        'RenameToolStripMenuItem1
        '
        Me.RenameToolStripMenuItem1.Name = "RenameToolStripMenuItem1"
        Me.RenameToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.RenameToolStripMenuItem1.Text = "Rename..."
        '
        'ToolStripSeparatorKick
        '
        Me.ToolStripSeparatorKick.Name = "ToolStripSeparatorKick"
        Me.ToolStripSeparatorKick.Size = New System.Drawing.Size(210, 6)
        Me.ToolStripSeparatorKick.Visible = False
        '
        'ConvertToKickAssemblerToolStripMenuItem
        '
        Me.ConvertToKickAssemblerToolStripMenuItem.Name = "ConvertToKickAssemblerToolStripMenuItem"
        Me.ConvertToKickAssemblerToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ConvertToKickAssemblerToolStripMenuItem.Text = "Convert to Kick Assembler"
        Me.ConvertToKickAssemblerToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(210, 6)
        '
        'OpenContainingFolderToolStripMenuItem
        '
        Me.OpenContainingFolderToolStripMenuItem.Name = "OpenContainingFolderToolStripMenuItem"
        Me.OpenContainingFolderToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.OpenContainingFolderToolStripMenuItem.Text = "Open Containing Folder"
        '
        'OpenCommandLineToolStripMenuItem
        '
        Me.OpenCommandLineToolStripMenuItem.Name = "OpenCommandLineToolStripMenuItem"
        Me.OpenCommandLineToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.OpenCommandLineToolStripMenuItem.Text = "Open Command Line"
        '
        'OpenOutputFolderToolStripMenuItem
        '
        Me.OpenOutputFolderToolStripMenuItem.Name = "OpenOutputFolderToolStripMenuItem"
        Me.OpenOutputFolderToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.OpenOutputFolderToolStripMenuItem.Text = "Open Output Folder"
        '
        'ToolStripSeparator91
        '
        Me.ToolStripSeparator91.Name = "ToolStripSeparator91"
        Me.ToolStripSeparator91.Size = New System.Drawing.Size(210, 6)
        '
        'CopyFullPathToolStripMenuItem
        '
        Me.CopyFullPathToolStripMenuItem.Name = "CopyFullPathToolStripMenuItem"
        Me.CopyFullPathToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.CopyFullPathToolStripMenuItem.Text = "Copy Full Path"
        '
        'BuildToolStripMenuItem
        '
        Me.BuildToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgramToolStripMenuItem, Me.ProjectToolStripMenuItem, Me.ToolStripSeparator77, Me.CleanToolStripMenuItem, Me.ToolStripSeparator25, Me.BuildEventsToolStripMenuItem})
        Me.BuildToolStripMenuItem.Name = "BuildToolStripMenuItem"
        Me.BuildToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.BuildToolStripMenuItem.Text = "Build"
        '
        'ProgramToolStripMenuItem
        '
        Me.ProgramToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToFileToolStripMenuItem, Me.ToMemoryToolStripMenuItem, Me.ToolStripSeparator70, Me.AndRunToolStripMenuItem})
        Me.ProgramToolStripMenuItem.Image = My.Resources.Resources.GenPrg
        Me.ProgramToolStripMenuItem.Name = "ProgramToolStripMenuItem"
        Me.ProgramToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.ProgramToolStripMenuItem.Text = "Program"
        '
        'ToFileToolStripMenuItem
        '
        Me.ToFileToolStripMenuItem.Image = My.Resources.Resources.saveHS
        Me.ToFileToolStripMenuItem.Name = "ToFileToolStripMenuItem"
        Me.ToFileToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.ToFileToolStripMenuItem.Text = "To File"
        '
        'ToMemoryToolStripMenuItem
        '
        Me.ToMemoryToolStripMenuItem.Image = My.Resources.Resources.memory
        Me.ToMemoryToolStripMenuItem.Name = "ToMemoryToolStripMenuItem"
        Me.ToMemoryToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.ToMemoryToolStripMenuItem.Text = "To Memory"
        '
        'ToolStripSeparator70
        '
        Me.ToolStripSeparator70.Name = "ToolStripSeparator70"
        Me.ToolStripSeparator70.Size = New System.Drawing.Size(131, 6)
        '
        'AndRunToolStripMenuItem
        '
        Me.AndRunToolStripMenuItem.Name = "AndRunToolStripMenuItem"
        Me.AndRunToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.AndRunToolStripMenuItem.Text = "And Run"
        '
        'ProjectToolStripMenuItem
        '
        Me.ProjectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuildToFileMenuItem4, Me.ToMemoryToolStripMenuItem1, Me.ToolStripSeparator71, Me.AndRunToolStripMenuItem1})
        Me.ProjectToolStripMenuItem.Name = "ProjectToolStripMenuItem"
        Me.ProjectToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.ProjectToolStripMenuItem.Text = "Project"
        '
        'BuildToFileMenuItem4
        '
        Me.BuildToFileMenuItem4.Image = My.Resources.Resources.saveHS
        Me.BuildToFileMenuItem4.Name = "BuildToFileMenuItem4"
        Me.BuildToFileMenuItem4.Size = New System.Drawing.Size(134, 22)
        Me.BuildToFileMenuItem4.Text = "To File(s)"
        '
        'ToMemoryToolStripMenuItem1
        '
        Me.ToMemoryToolStripMenuItem1.Image = My.Resources.Resources.memory
        Me.ToMemoryToolStripMenuItem1.Name = "ToMemoryToolStripMenuItem1"
        Me.ToMemoryToolStripMenuItem1.Size = New System.Drawing.Size(134, 22)
        Me.ToMemoryToolStripMenuItem1.Text = "To Memory"
        '
        'ToolStripSeparator71
        '
        Me.ToolStripSeparator71.Name = "ToolStripSeparator71"
        Me.ToolStripSeparator71.Size = New System.Drawing.Size(131, 6)
        '
        'AndRunToolStripMenuItem1
        '
        Me.AndRunToolStripMenuItem1.Name = "AndRunToolStripMenuItem1"
        Me.AndRunToolStripMenuItem1.Size = New System.Drawing.Size(134, 22)
        Me.AndRunToolStripMenuItem1.Text = "And Run"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(144, 6)
        '
        'CleanToolStripMenuItem
        '
        Me.CleanToolStripMenuItem.Name = "CleanToolStripMenuItem"
        Me.CleanToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.CleanToolStripMenuItem.Text = "Clean"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(144, 6)
        '
        'BuildEventsToolStripMenuItem
        '
        Me.BuildEventsToolStripMenuItem.Name = "BuildEventsToolStripMenuItem"
        Me.BuildEventsToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.BuildEventsToolStripMenuItem.Text = "Build Events..."
        '
        'DebuggerToolStripMenuItem
        '
        Me.DebuggerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DebugProgramToolStripMenuItem, Me.DebugProjectToolStripMenuItem, Me.ToolStripSeparator27, Me.DisableAllBreakpointsToolStripMenuItem, Me.DeleteAllBreakpointsToolStripMenuItem, Me.ToolStripSeparator26, Me.OpenDebuggerToolStripMenuItem, Me.OpenDebugger65816ToolStripMenuItem})
        Me.DebuggerToolStripMenuItem.Name = "DebuggerToolStripMenuItem"
        Me.DebuggerToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.DebuggerToolStripMenuItem.Text = "Debugger"
        '
        'DebugProgramToolStripMenuItem
        '
        Me.DebugProgramToolStripMenuItem.Image = CType(resources.GetObject("DebugProgramToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DebugProgramToolStripMenuItem.Name = "DebugProgramToolStripMenuItem"
        Me.DebugProgramToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.DebugProgramToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.DebugProgramToolStripMenuItem.Text = "Debug Program"
        '
        'DebugProjectToolStripMenuItem
        '
        Me.DebugProjectToolStripMenuItem.Name = "DebugProjectToolStripMenuItem"
        Me.DebugProjectToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.DebugProjectToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.DebugProjectToolStripMenuItem.Text = "Debug Project"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(275, 6)
        '
        'DisableAllBreakpointsToolStripMenuItem
        '
        Me.DisableAllBreakpointsToolStripMenuItem.Name = "DisableAllBreakpointsToolStripMenuItem"
        Me.DisableAllBreakpointsToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.DisableAllBreakpointsToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.DisableAllBreakpointsToolStripMenuItem.Text = "Disable All Breakpoints"
        '
        'DeleteAllBreakpointsToolStripMenuItem
        '
        Me.DeleteAllBreakpointsToolStripMenuItem.Name = "DeleteAllBreakpointsToolStripMenuItem"
        Me.DeleteAllBreakpointsToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.DeleteAllBreakpointsToolStripMenuItem.Text = "Delete All Breakpoints"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(275, 6)
        '
        'OpenDebuggerToolStripMenuItem
        '
        Me.OpenDebuggerToolStripMenuItem.Name = "OpenDebuggerToolStripMenuItem"
        Me.OpenDebuggerToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.OpenDebuggerToolStripMenuItem.Text = "Open Debugger"
        '
        'OpenDebugger65816ToolStripMenuItem
        '
        Me.OpenDebugger65816ToolStripMenuItem.Name = "OpenDebugger65816ToolStripMenuItem"
        Me.OpenDebugger65816ToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.OpenDebugger65816ToolStripMenuItem.Text = "Open Debugger (65816)"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GenerateBASICLoaderToolStripMenuItem, Me.GenerateSYSCallToolStripMenuItem, Me.DataGeneratorToolStripMenuItem, Me.ToolStripSeparator86, Me.StudioToKickConversionToolStripMenuItem, Me.ToolStripSeparator62, Me.SpriteEditorToolStripMenuItem, Me.CharacterEditorToolStripMenuItem, Me.ScreenEditorToolStripMenuItem, Me.HexEditorToolStripMenuItem, Me.ToolStripSeparator81, Me.CombineFilesToolStripMenuItem, Me.ToolStripSeparator89, Me.StringFormatterToolStripMenuItem, Me.ToolStripSeparator61, Me.SIDToolStripMenuItem, Me.ToolStripSeparator63, Me.CreateDToolStripMenuItem, Me.ToolStripSeparator64, Me.ScreenCodeBuilderToolStripMenuItem, Me.ScreenCalculatorToolStripMenuItem, Me.ToolStripSeparator65, Me.MemoryViewerToolStripMenuItem, Me.ToolStripSeparator66, Me.KeystrokeMacrosToolStripMenuItem, Me.ToolStripSeparator67, Me.CalcMemoryUsageToolStripMenuItem, Me.ToolStripSeparator68, Me.RenumberToolStripMenuItem, Me.StatisticsToolStripMenuItem, Me.ToolStripSeparator18, Me.ToolsUserMenuItem17, Me.ToolStripSeparator69, Me.ToolsOptionsMenuItem18})
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(46, 20)
        Me.ToolStripMenuItem16.Text = "Tools"
        '
        'GenerateBASICLoaderToolStripMenuItem
        '
        Me.GenerateBASICLoaderToolStripMenuItem.Name = "GenerateBASICLoaderToolStripMenuItem"
        Me.GenerateBASICLoaderToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.GenerateBASICLoaderToolStripMenuItem.Text = "Generate BASIC loader"
        '
        'GenerateSYSCallToolStripMenuItem
        '
        Me.GenerateSYSCallToolStripMenuItem.Name = "GenerateSYSCallToolStripMenuItem"
        Me.GenerateSYSCallToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.GenerateSYSCallToolStripMenuItem.Text = "Generate SYS() Call"
        '
        'DataGeneratorToolStripMenuItem
        '
        Me.DataGeneratorToolStripMenuItem.Name = "DataGeneratorToolStripMenuItem"
        Me.DataGeneratorToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.DataGeneratorToolStripMenuItem.Text = "Data Generator..."
        '
        'ToolStripSeparator86
        '
        Me.ToolStripSeparator86.Name = "ToolStripSeparator86"
        Me.ToolStripSeparator86.Size = New System.Drawing.Size(207, 6)
        '
        'StudioToKickConversionToolStripMenuItem
        '
        Me.StudioToKickConversionToolStripMenuItem.Name = "StudioToKickConversionToolStripMenuItem"
        Me.StudioToKickConversionToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.StudioToKickConversionToolStripMenuItem.Text = "Studio to Kick Conversion"
        '
        'ToolStripSeparator62
        '
        Me.ToolStripSeparator62.Name = "ToolStripSeparator62"
        Me.ToolStripSeparator62.Size = New System.Drawing.Size(207, 6)
        '
        'SpriteEditorToolStripMenuItem
        '
        Me.SpriteEditorToolStripMenuItem.Image = My.Resources.Resources.SpriteEdit
        Me.SpriteEditorToolStripMenuItem.Name = "SpriteEditorToolStripMenuItem"
        Me.SpriteEditorToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.SpriteEditorToolStripMenuItem.Text = "Sprite Editor"
        '
        'CharacterEditorToolStripMenuItem
        '
        Me.CharacterEditorToolStripMenuItem.Image = My.Resources.Resources.CharEdit
        Me.CharacterEditorToolStripMenuItem.Name = "CharacterEditorToolStripMenuItem"
        Me.CharacterEditorToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CharacterEditorToolStripMenuItem.Text = "Character Editor"
        '
        'ScreenEditorToolStripMenuItem
        '
        Me.ScreenEditorToolStripMenuItem.Image = My.Resources.Resources.EditTableHS
        Me.ScreenEditorToolStripMenuItem.Name = "ScreenEditorToolStripMenuItem"
        Me.ScreenEditorToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ScreenEditorToolStripMenuItem.Text = "Screen Editor"
        '
        'HexEditorToolStripMenuItem
        '
        Me.HexEditorToolStripMenuItem.Name = "HexEditorToolStripMenuItem"
        Me.HexEditorToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.HexEditorToolStripMenuItem.Text = "Hex Editor"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(207, 6)
        '
        'CombineFilesToolStripMenuItem
        '
        Me.CombineFilesToolStripMenuItem.Name = "CombineFilesToolStripMenuItem"
        Me.CombineFilesToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CombineFilesToolStripMenuItem.Text = "Combine files..."
        '
        'ToolStripSeparator89
        '
        Me.ToolStripSeparator89.Name = "ToolStripSeparator89"
        Me.ToolStripSeparator89.Size = New System.Drawing.Size(207, 6)
        '
        'StringFormatterToolStripMenuItem
        '
        Me.StringFormatterToolStripMenuItem.Name = "StringFormatterToolStripMenuItem"
        Me.StringFormatterToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.StringFormatterToolStripMenuItem.Text = "String Formatter..."
        '
        'ToolStripSeparator61
        '
        Me.ToolStripSeparator61.Name = "ToolStripSeparator61"
        Me.ToolStripSeparator61.Size = New System.Drawing.Size(207, 6)
        '
        'SIDToolStripMenuItem
        '
        Me.SIDToolStripMenuItem.Image = My.Resources.Resources.SID
        Me.SIDToolStripMenuItem.Name = "SIDToolStripMenuItem"
        Me.SIDToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.SIDToolStripMenuItem.Text = "SID..."
        '
        'ToolStripSeparator63
        '
        Me.ToolStripSeparator63.Name = "ToolStripSeparator63"
        Me.ToolStripSeparator63.Size = New System.Drawing.Size(207, 6)
        '
        'CreateDToolStripMenuItem
        '
        Me.CreateDToolStripMenuItem.Image = My.Resources.Resources.D64
        Me.CreateDToolStripMenuItem.Name = "CreateDToolStripMenuItem"
        Me.CreateDToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CreateDToolStripMenuItem.Text = "Create Disk Image..."
        '
        'ToolStripSeparator64
        '
        Me.ToolStripSeparator64.Name = "ToolStripSeparator64"
        Me.ToolStripSeparator64.Size = New System.Drawing.Size(207, 6)
        '
        'ScreenCodeBuilderToolStripMenuItem
        '
        Me.ScreenCodeBuilderToolStripMenuItem.Image = My.Resources.Resources.ScreenCodes
        Me.ScreenCodeBuilderToolStripMenuItem.Name = "ScreenCodeBuilderToolStripMenuItem"
        Me.ScreenCodeBuilderToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.ScreenCodeBuilderToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ScreenCodeBuilderToolStripMenuItem.Text = "Screen Code Builder..."
        '
        'ScreenCalculatorToolStripMenuItem
        '
        Me.ScreenCalculatorToolStripMenuItem.Name = "ScreenCalculatorToolStripMenuItem"
        Me.ScreenCalculatorToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ScreenCalculatorToolStripMenuItem.Text = "Screen Calculator"
        '
        'ToolStripSeparator65
        '
        Me.ToolStripSeparator65.Name = "ToolStripSeparator65"
        Me.ToolStripSeparator65.Size = New System.Drawing.Size(207, 6)
        '
        'MemoryViewerToolStripMenuItem
        '
        Me.MemoryViewerToolStripMenuItem.Image = My.Resources.Resources.memory
        Me.MemoryViewerToolStripMenuItem.Name = "MemoryViewerToolStripMenuItem"
        Me.MemoryViewerToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.MemoryViewerToolStripMenuItem.Text = "Memory Viewer"
        '
        'ToolStripSeparator66
        '
        Me.ToolStripSeparator66.Name = "ToolStripSeparator66"
        Me.ToolStripSeparator66.Size = New System.Drawing.Size(207, 6)
        '
        'KeystrokeMacrosToolStripMenuItem
        '
        Me.KeystrokeMacrosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartstopRecordingToolStripMenuItem, Me.PlayToolStripMenuItem})
        Me.KeystrokeMacrosToolStripMenuItem.Name = "KeystrokeMacrosToolStripMenuItem"
        Me.KeystrokeMacrosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.KeystrokeMacrosToolStripMenuItem.Text = "Keystroke Macros"
        '
        'StartstopRecordingToolStripMenuItem
        '
        Me.StartstopRecordingToolStripMenuItem.Image = My.Resources.Resources.MacroRecord
        Me.StartstopRecordingToolStripMenuItem.Name = "StartstopRecordingToolStripMenuItem"
        Me.StartstopRecordingToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.StartstopRecordingToolStripMenuItem.Text = "Start/stop recording"
        '
        'PlayToolStripMenuItem
        '
        Me.PlayToolStripMenuItem.Image = My.Resources.Resources.MacroPlay
        Me.PlayToolStripMenuItem.Name = "PlayToolStripMenuItem"
        Me.PlayToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PlayToolStripMenuItem.Text = "Play"
        '
        'ToolStripSeparator67
        '
        Me.ToolStripSeparator67.Name = "ToolStripSeparator67"
        Me.ToolStripSeparator67.Size = New System.Drawing.Size(207, 6)
        '
        'CalcMemoryUsageToolStripMenuItem
        '
        Me.CalcMemoryUsageToolStripMenuItem.Name = "CalcMemoryUsageToolStripMenuItem"
        Me.CalcMemoryUsageToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CalcMemoryUsageToolStripMenuItem.Text = "Calc. Memory Usage"
        '
        'ToolStripSeparator68
        '
        Me.ToolStripSeparator68.Name = "ToolStripSeparator68"
        Me.ToolStripSeparator68.Size = New System.Drawing.Size(207, 6)
        '
        'RenumberToolStripMenuItem
        '
        Me.RenumberToolStripMenuItem.Name = "RenumberToolStripMenuItem"
        Me.RenumberToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.RenumberToolStripMenuItem.Text = "Renumber..."
        '
        'StatisticsToolStripMenuItem
        '
        Me.StatisticsToolStripMenuItem.Name = "StatisticsToolStripMenuItem"
        Me.StatisticsToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.StatisticsToolStripMenuItem.Text = "Statistics..."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(207, 6)
        '
        'ToolsUserMenuItem17
        '
        Me.ToolsUserMenuItem17.Name = "ToolsUserMenuItem17"
        Me.ToolsUserMenuItem17.Size = New System.Drawing.Size(210, 22)
        Me.ToolsUserMenuItem17.Text = "User"
        '
        'ToolStripSeparator69
        '
        Me.ToolStripSeparator69.Name = "ToolStripSeparator69"
        Me.ToolStripSeparator69.Size = New System.Drawing.Size(207, 6)
        '
        'ToolsOptionsMenuItem18
        '
        Me.ToolsOptionsMenuItem18.Name = "ToolsOptionsMenuItem18"
        Me.ToolsOptionsMenuItem18.Size = New System.Drawing.Size(210, 22)
        Me.ToolsOptionsMenuItem18.Text = "Options..."
        '
        'GitToolStripMenuItem
        '
        Me.GitToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InitToolStripMenuItem, Me.ToolStripSeparator83, Me.CommitToolStripMenuItem, Me.AddToolStripMenuItem, Me.AddAllToolStripMenuItem, Me.RemoveToolStripMenuItem1, Me.ToolStripSeparator84, Me.ShowLogToolStripMenuItem, Me.ShowStatusToolStripMenuItem, Me.ToolStripSeparator82, Me.DiffToolStripMenuItem, Me.ToolStripSeparator85, Me.ManageIgnoreListToolStripMenuItem, Me.BranchesToolStripMenuItem})
        Me.GitToolStripMenuItem.Name = "GitToolStripMenuItem"
        Me.GitToolStripMenuItem.Size = New System.Drawing.Size(34, 20)
        Me.GitToolStripMenuItem.Text = "Git"
        '
        'InitToolStripMenuItem
        '
        Me.InitToolStripMenuItem.Name = "InitToolStripMenuItem"
        Me.InitToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.InitToolStripMenuItem.Text = "Init"
        '
        'ToolStripSeparator83
        '
        Me.ToolStripSeparator83.Name = "ToolStripSeparator83"
        Me.ToolStripSeparator83.Size = New System.Drawing.Size(181, 6)
        '
        'CommitToolStripMenuItem
        '
        Me.CommitToolStripMenuItem.Name = "CommitToolStripMenuItem"
        Me.CommitToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.CommitToolStripMenuItem.Text = "Commit..."
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'AddAllToolStripMenuItem
        '
        Me.AddAllToolStripMenuItem.Name = "AddAllToolStripMenuItem"
        Me.AddAllToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.AddAllToolStripMenuItem.Text = "Add All"
        '
        'RemoveToolStripMenuItem1
        '
        Me.RemoveToolStripMenuItem1.Name = "RemoveToolStripMenuItem1"
        Me.RemoveToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.RemoveToolStripMenuItem1.Text = "Remove"
        Me.RemoveToolStripMenuItem1.Visible = False
        '
        'ToolStripSeparator84
        '
        Me.ToolStripSeparator84.Name = "ToolStripSeparator84"
        Me.ToolStripSeparator84.Size = New System.Drawing.Size(181, 6)
        '
        'ShowLogToolStripMenuItem
        '
        Me.ShowLogToolStripMenuItem.Name = "ShowLogToolStripMenuItem"
        Me.ShowLogToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ShowLogToolStripMenuItem.Text = "Show Log"
        '
        'ShowStatusToolStripMenuItem
        '
        Me.ShowStatusToolStripMenuItem.Name = "ShowStatusToolStripMenuItem"
        Me.ShowStatusToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ShowStatusToolStripMenuItem.Text = "Show Status"
        '
        'ToolStripSeparator82
        '
        Me.ToolStripSeparator82.Name = "ToolStripSeparator82"
        Me.ToolStripSeparator82.Size = New System.Drawing.Size(181, 6)
        '
        'DiffToolStripMenuItem
        '
        Me.DiffToolStripMenuItem.Name = "DiffToolStripMenuItem"
        Me.DiffToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.DiffToolStripMenuItem.Text = "Diff"
        '
        'ToolStripSeparator85
        '
        Me.ToolStripSeparator85.Name = "ToolStripSeparator85"
        Me.ToolStripSeparator85.Size = New System.Drawing.Size(181, 6)
        '
        'ManageIgnoreListToolStripMenuItem
        '
        Me.ManageIgnoreListToolStripMenuItem.Name = "ManageIgnoreListToolStripMenuItem"
        Me.ManageIgnoreListToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ManageIgnoreListToolStripMenuItem.Text = "Manage Ignore List..."
        '
        'BranchesToolStripMenuItem
        '
        Me.BranchesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateToolStripMenuItem, Me.ListToolStripMenuItem, Me.SwitchToToolStripMenuItem, Me.MergeToolStripMenuItem})
        Me.BranchesToolStripMenuItem.Name = "BranchesToolStripMenuItem"
        Me.BranchesToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.BranchesToolStripMenuItem.Text = "Branches"
        '
        'CreateToolStripMenuItem
        '
        Me.CreateToolStripMenuItem.Name = "CreateToolStripMenuItem"
        Me.CreateToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.CreateToolStripMenuItem.Text = "Create"
        '
        'ListToolStripMenuItem
        '
        Me.ListToolStripMenuItem.Name = "ListToolStripMenuItem"
        Me.ListToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.ListToolStripMenuItem.Text = "List"
        '
        'SwitchToToolStripMenuItem
        '
        Me.SwitchToToolStripMenuItem.Name = "SwitchToToolStripMenuItem"
        Me.SwitchToToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.SwitchToToolStripMenuItem.Text = "Switch to"
        '
        'MergeToolStripMenuItem
        '
        Me.MergeToolStripMenuItem.Name = "MergeToolStripMenuItem"
        Me.MergeToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.MergeToolStripMenuItem.Text = "Merge"
        '
        'WindowsToolStripMenuItem
        '
        Me.WindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseToolStripMenuItem, Me.ToolStripSeparator24, Me.CloseAllButCurrentToolStripMenuItem, Me.CloseAllToolStripMenuItem})
        Me.WindowsToolStripMenuItem.Name = "WindowsToolStripMenuItem"
        Me.WindowsToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.WindowsToolStripMenuItem.Text = "Window"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Image = My.Resources.Resources.DeleteHS
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(177, 6)
        '
        'CloseAllButCurrentToolStripMenuItem
        '
        Me.CloseAllButCurrentToolStripMenuItem.Name = "CloseAllButCurrentToolStripMenuItem"
        Me.CloseAllButCurrentToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CloseAllButCurrentToolStripMenuItem.Text = "Close all but current"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Image = My.Resources.Resources.CloseProject
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CloseAllToolStripMenuItem.Text = "Close all"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExtrasPuzzleMenuItem20})
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(50, 20)
        Me.ToolStripMenuItem19.Text = "Extras"
        '
        'ExtrasPuzzleMenuItem20
        '
        Me.ExtrasPuzzleMenuItem20.Image = My.Resources.Resources.puzzle
        Me.ExtrasPuzzleMenuItem20.Name = "ExtrasPuzzleMenuItem20"
        Me.ExtrasPuzzleMenuItem20.Size = New System.Drawing.Size(107, 22)
        Me.ExtrasPuzzleMenuItem20.Text = "Puzzle"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpContentsMenuItem22, Me.HelpSearchMenuItem23, Me.ToolStripSeparator19, Me.HelpLinksMenuItem24, Me.ToolStripSeparator20, Me.HelpHomepageMenuItem25, Me.ToolStripSeparator21, Me.HelpBugreportMenuItem26, Me.ToolStripSeparator22, Me.HelpDonateMenuItem27, Me.BuyMeACoffeeToolStripMenuItem, Me.ToolStripSeparator23, Me.HelpAboutMenuItem28})
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(44, 20)
        Me.ToolStripMenuItem21.Text = "Help"
        '
        'HelpContentsMenuItem22
        '
        Me.HelpContentsMenuItem22.Image = My.Resources.Resources.Help
        Me.HelpContentsMenuItem22.Name = "HelpContentsMenuItem22"
        Me.HelpContentsMenuItem22.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.HelpContentsMenuItem22.Size = New System.Drawing.Size(194, 22)
        Me.HelpContentsMenuItem22.Text = "Contents"
        '
        'HelpSearchMenuItem23
        '
        Me.HelpSearchMenuItem23.Image = My.Resources.Resources.SearchHelpHS
        Me.HelpSearchMenuItem23.Name = "HelpSearchMenuItem23"
        Me.HelpSearchMenuItem23.Size = New System.Drawing.Size(194, 22)
        Me.HelpSearchMenuItem23.Text = "Search"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(191, 6)
        '
        'HelpLinksMenuItem24
        '
        Me.HelpLinksMenuItem24.Name = "HelpLinksMenuItem24"
        Me.HelpLinksMenuItem24.Size = New System.Drawing.Size(194, 22)
        Me.HelpLinksMenuItem24.Text = "Links"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(191, 6)
        '
        'HelpHomepageMenuItem25
        '
        Me.HelpHomepageMenuItem25.Image = My.Resources.Resources.HomeNet
        Me.HelpHomepageMenuItem25.Name = "HelpHomepageMenuItem25"
        Me.HelpHomepageMenuItem25.Size = New System.Drawing.Size(194, 22)
        Me.HelpHomepageMenuItem25.Text = "Homepage"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(191, 6)
        '
        'HelpBugreportMenuItem26
        '
        Me.HelpBugreportMenuItem26.Image = My.Resources.Resources.HomeNet
        Me.HelpBugreportMenuItem26.Name = "HelpBugreportMenuItem26"
        Me.HelpBugreportMenuItem26.Size = New System.Drawing.Size(194, 22)
        Me.HelpBugreportMenuItem26.Text = "Bug Report/Comment"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(191, 6)
        '
        'HelpDonateMenuItem27
        '
        Me.HelpDonateMenuItem27.Image = My.Resources.Resources.HomeNet
        Me.HelpDonateMenuItem27.Name = "HelpDonateMenuItem27"
        Me.HelpDonateMenuItem27.Size = New System.Drawing.Size(194, 22)
        Me.HelpDonateMenuItem27.Text = "Donate"
        '
        'BuyMeACoffeeToolStripMenuItem
        '
        Me.BuyMeACoffeeToolStripMenuItem.Image = My.Resources.Resources.HomeNet
        Me.BuyMeACoffeeToolStripMenuItem.Name = "BuyMeACoffeeToolStripMenuItem"
        Me.BuyMeACoffeeToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.BuyMeACoffeeToolStripMenuItem.Text = "Buy me a coffee"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(191, 6)
        '
        'HelpAboutMenuItem28
        '
        Me.HelpAboutMenuItem28.Name = "HelpAboutMenuItem28"
        Me.HelpAboutMenuItem28.Size = New System.Drawing.Size(194, 22)
        Me.HelpAboutMenuItem28.Text = "About CBM prg Studio"
        '
        'tsProject
        '
        Me.tsProject.Dock = System.Windows.Forms.DockStyle.None
        Me.tsProject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsProjectNew, Me.tsProjectOpen, Me.ToolStripSeparator74, Me.tsProjectOptions, Me.ToolStripSeparator73, Me.tsProjectHelp})
        Me.tsProject.Location = New System.Drawing.Point(0, 49)
        Me.tsProject.Name = "tsProject"
        Me.tsProject.Size = New System.Drawing.Size(116, 25)
        Me.tsProject.TabIndex = 22
        Me.tsProject.Text = "ToolStrip1"
        '
        'tsProjectNew
        '
        Me.tsProjectNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsProjectNew.Image = My.Resources.Resources._New
        Me.tsProjectNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsProjectNew.Name = "tsProjectNew"
        Me.tsProjectNew.Size = New System.Drawing.Size(23, 22)
        Me.tsProjectNew.Text = "New Project"
        '
        'tsProjectOpen
        '
        Me.tsProjectOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsProjectOpen.Image = My.Resources.Resources.openHS
        Me.tsProjectOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsProjectOpen.Name = "tsProjectOpen"
        Me.tsProjectOpen.Size = New System.Drawing.Size(23, 22)
        Me.tsProjectOpen.Text = "Open Project"
        '
        'ToolStripSeparator74
        '
        Me.ToolStripSeparator74.Name = "ToolStripSeparator74"
        Me.ToolStripSeparator74.Size = New System.Drawing.Size(6, 25)
        '
        'tsProjectOptions
        '
        Me.tsProjectOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsProjectOptions.Image = My.Resources.Resources.Options
        Me.tsProjectOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsProjectOptions.Name = "tsProjectOptions"
        Me.tsProjectOptions.Size = New System.Drawing.Size(23, 22)
        Me.tsProjectOptions.Text = "Options"
        '
        'ToolStripSeparator73
        '
        Me.ToolStripSeparator73.Name = "ToolStripSeparator73"
        Me.ToolStripSeparator73.Size = New System.Drawing.Size(6, 25)
        '
        'tsProjectHelp
        '
        Me.tsProjectHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsProjectHelp.Image = My.Resources.Resources.Help
        Me.tsProjectHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsProjectHelp.Name = "tsProjectHelp"
        Me.tsProjectHelp.Size = New System.Drawing.Size(23, 22)
        Me.tsProjectHelp.Text = "Help"
        '
        'MenuStripMain
        '
        Me.MenuStripMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripMain.Name = "MenuStripMain"
        Me.MenuStripMain.Size = New System.Drawing.Size(1369, 24)
        Me.MenuStripMain.TabIndex = 25
        Me.MenuStripMain.Text = "MenuStrip1"
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1369, 575)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.tsProject)
        Me.Controls.Add(Me.DockPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.mnuProject)
        Me.Controls.Add(Me.MenuStripMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStripMain
        Me.Name = "frmMain"
        Me.Text = "Form1"
        Me.TopMost = True
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ContextMenuStripProject.ResumeLayout(False)
        Me.ContextMenuStripItems.ResumeLayout(False)
        Me.mnuProject.ResumeLayout(False)
        Me.mnuProject.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tsProject.ResumeLayout(False)
        Me.tsProject.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
