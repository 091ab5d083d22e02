Partial Class frmProgram
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'NOTE: the following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgram))
        Me.CMSSourceBasic = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CommentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UncommentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.JumpToDestinationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReturnFromJumpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.IndentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutdentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CompressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UncompressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertCodeSnippetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateLabelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLineNumbersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FastColoredTextBox1 = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.CMSAssy = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindInFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.AssembleFragmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToggleBreakpointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnabledisableBreakpointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteAllBreakpointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableAllBreakpointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddStubToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddStubFunctionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DocumentMap1 = New FastColoredTextBoxNS.DocumentMap()
        Me.CMSSEQFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SEQCutToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEQCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEQPasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowCodesAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEQDecimalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SEQHexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToDecimalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToHexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToOctalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToBinaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.CMSSourceBasic.SuspendLayout()
        CType(Me.FastColoredTextBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMSAssy.SuspendLayout()
        Me.CMSSEQFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'CMSSourceBasic
        '
        Me.CMSSourceBasic.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToProjectToolStripMenuItem, Me.ToolStripSeparator2, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator1, Me.CommentToolStripMenuItem, Me.UncommentToolStripMenuItem, Me.ToolStripSeparator9, Me.JumpToDestinationToolStripMenuItem, Me.ReturnFromJumpToolStripMenuItem, Me.ToolStripSeparator7, Me.IndentToolStripMenuItem, Me.OutdentToolStripMenuItem, Me.ToolStripSeparator5, Me.CompressToolStripMenuItem, Me.UncompressToolStripMenuItem, Me.ToolStripSeparator13, Me.InsertCodeSnippetToolStripMenuItem, Me.ToolStripSeparator16, Me.CreateLabelToolStripMenuItem, Me.RemoveLineNumbersToolStripMenuItem})
        Me.CMSSourceBasic.Name = "ContextMenuStripSource"
        Me.CMSSourceBasic.Size = New System.Drawing.Size(195, 376)
        '
        'AddToProjectToolStripMenuItem
        '
        Me.AddToProjectToolStripMenuItem.Name = "AddToProjectToolStripMenuItem"
        Me.AddToProjectToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.AddToProjectToolStripMenuItem.Text = "Add to project"
        Me.AddToProjectToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(191, 6)
        Me.ToolStripSeparator2.Visible = False
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(191, 6)
        '
        'CommentToolStripMenuItem
        '
        Me.CommentToolStripMenuItem.Image = My.Resources.Resources.comment
        Me.CommentToolStripMenuItem.Name = "CommentToolStripMenuItem"
        Me.CommentToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CommentToolStripMenuItem.Text = "Comment"
        '
        'UncommentToolStripMenuItem
        '
        Me.UncommentToolStripMenuItem.Image = My.Resources.Resources.uncomment
        Me.UncommentToolStripMenuItem.Name = "UncommentToolStripMenuItem"
        Me.UncommentToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.UncommentToolStripMenuItem.Text = "Uncomment"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(191, 6)
        '
        'JumpToDestinationToolStripMenuItem
        '
        Me.JumpToDestinationToolStripMenuItem.Name = "JumpToDestinationToolStripMenuItem"
        Me.JumpToDestinationToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.JumpToDestinationToolStripMenuItem.Text = "Jump to Destination"
        '
        'ReturnFromJumpToolStripMenuItem
        '
        Me.ReturnFromJumpToolStripMenuItem.Enabled = False
        Me.ReturnFromJumpToolStripMenuItem.Name = "ReturnFromJumpToolStripMenuItem"
        Me.ReturnFromJumpToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ReturnFromJumpToolStripMenuItem.Text = "Return from jump"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(191, 6)
        '
        'IndentToolStripMenuItem
        '
        Me.IndentToolStripMenuItem.Image = My.Resources.Resources.Indent
        Me.IndentToolStripMenuItem.Name = "IndentToolStripMenuItem"
        Me.IndentToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.IndentToolStripMenuItem.Text = "Indent"
        '
        'OutdentToolStripMenuItem
        '
        Me.OutdentToolStripMenuItem.Image = My.Resources.Resources.Outdent
        Me.OutdentToolStripMenuItem.Name = "OutdentToolStripMenuItem"
        Me.OutdentToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.OutdentToolStripMenuItem.Text = "Outdent"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(191, 6)
        '
        'CompressToolStripMenuItem
        '
        Me.CompressToolStripMenuItem.Name = "CompressToolStripMenuItem"
        Me.CompressToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CompressToolStripMenuItem.Text = "Compress"
        '
        'UncompressToolStripMenuItem
        '
        Me.UncompressToolStripMenuItem.Name = "UncompressToolStripMenuItem"
        Me.UncompressToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.UncompressToolStripMenuItem.Text = "Uncompress"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(191, 6)
        '
        'InsertCodeSnippetToolStripMenuItem
        '
        Me.InsertCodeSnippetToolStripMenuItem.Name = "InsertCodeSnippetToolStripMenuItem"
        Me.InsertCodeSnippetToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.InsertCodeSnippetToolStripMenuItem.Text = "Insert Code Snippet"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(191, 6)
        '
        'CreateLabelToolStripMenuItem
        '
        Me.CreateLabelToolStripMenuItem.Name = "CreateLabelToolStripMenuItem"
        Me.CreateLabelToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CreateLabelToolStripMenuItem.Text = "Create label"
        '
        'RemoveLineNumbersToolStripMenuItem
        '
        Me.RemoveLineNumbersToolStripMenuItem.Name = "RemoveLineNumbersToolStripMenuItem"
        Me.RemoveLineNumbersToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.RemoveLineNumbersToolStripMenuItem.Text = "Remove Line Numbers"
        '
        'FastColoredTextBox1
        '
        Me.FastColoredTextBox1.AutoCompleteBracketsList = New Char() {Global.Microsoft.VisualBasic.ChrW(40), Global.Microsoft.VisualBasic.ChrW(41), Global.Microsoft.VisualBasic.ChrW(123), Global.Microsoft.VisualBasic.ChrW(125), Global.Microsoft.VisualBasic.ChrW(91), Global.Microsoft.VisualBasic.ChrW(93), Global.Microsoft.VisualBasic.ChrW(34), Global.Microsoft.VisualBasic.ChrW(34), Global.Microsoft.VisualBasic.ChrW(39), Global.Microsoft.VisualBasic.ChrW(39)}
        Me.FastColoredTextBox1.AutoIndent = False
        Me.FastColoredTextBox1.AutoIndentChars = False
        Me.FastColoredTextBox1.AutoIndentCharsPatterns = ""
        Me.FastColoredTextBox1.AutoIndentExistingLines = False
        Me.FastColoredTextBox1.AutoScrollMinSize = New System.Drawing.Size(77, 16)
        Me.FastColoredTextBox1.BackBrush = Nothing
        Me.FastColoredTextBox1.BackColor = System.Drawing.Color.Transparent
        Me.FastColoredTextBox1.BookmarkColor = System.Drawing.Color.Orange
        Me.FastColoredTextBox1.CharHeight = 16
        Me.FastColoredTextBox1.CharWidth = 9
        Me.FastColoredTextBox1.CommentPrefix = ""
        Me.FastColoredTextBox1.ContextMenuStrip = Me.CMSSourceBasic
        Me.FastColoredTextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FastColoredTextBox1.DisabledColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.FastColoredTextBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.FastColoredTextBox1.Font = New System.Drawing.Font("Courier New", 11.25!)
        Me.FastColoredTextBox1.IsReplaceMode = False
        Me.FastColoredTextBox1.LeftBracket = Global.Microsoft.VisualBasic.ChrW(40)
        Me.FastColoredTextBox1.LeftPadding = 30
        Me.FastColoredTextBox1.LineNumberColor = System.Drawing.SystemColors.AppWorkspace
        Me.FastColoredTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.FastColoredTextBox1.Name = "FastColoredTextBox1"
        Me.FastColoredTextBox1.Paddings = New System.Windows.Forms.Padding(0)
        Me.FastColoredTextBox1.ReservedCountOfLineNumberChars = 3
        Me.FastColoredTextBox1.RightBracket = Global.Microsoft.VisualBasic.ChrW(41)
        Me.FastColoredTextBox1.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FastColoredTextBox1.ServiceColors = CType(resources.GetObject("FastColoredTextBox1.ServiceColors"), FastColoredTextBoxNS.ServiceColors)
        Me.FastColoredTextBox1.Size = New System.Drawing.Size(593, 271)
        Me.FastColoredTextBox1.TabIndex = 1
        Me.FastColoredTextBox1.WordWrap = True
        Me.FastColoredTextBox1.WordWrapMode = FastColoredTextBoxNS.WordWrapMode.WordWrapPreferredWidth
        Me.FastColoredTextBox1.Zoom = 100
        '
        'CMSAssy
        '
        Me.CMSAssy.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator3, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripSeparator14, Me.FindInFilesToolStripMenuItem, Me.ToolStripSeparator4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripSeparator11, Me.AssembleFragmentToolStripMenuItem, Me.ToolStripSeparator12, Me.ExportToolStripMenuItem, Me.WatchToolStripMenuItem, Me.ToolStripSeparator8, Me.ToggleBreakpointToolStripMenuItem, Me.EnabledisableBreakpointToolStripMenuItem, Me.ToolStripSeparator6, Me.DeleteAllBreakpointsToolStripMenuItem, Me.DisableAllBreakpointsToolStripMenuItem, Me.ToolStripSeparator10, Me.AddStubToolStripMenuItem, Me.AddStubFunctionToolStripMenuItem, Me.ToolStripSeparator15, Me.RenameToolStripMenuItem, Me.ToolStripSeparator18, Me.ConvertToolStripMenuItem})
        Me.CMSAssy.Name = "ContextMenuStripSource"
        Me.CMSAssy.Size = New System.Drawing.Size(274, 460)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(273, 22)
        Me.ToolStripMenuItem1.Text = "Add to project"
        Me.ToolStripMenuItem1.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(270, 6)
        Me.ToolStripSeparator3.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(273, 22)
        Me.ToolStripMenuItem2.Text = "Cut"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(273, 22)
        Me.ToolStripMenuItem3.Text = "Copy"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(273, 22)
        Me.ToolStripMenuItem4.Text = "Paste"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(270, 6)
        '
        'FindInFilesToolStripMenuItem
        '
        Me.FindInFilesToolStripMenuItem.Name = "FindInFilesToolStripMenuItem"
        Me.FindInFilesToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FindInFilesToolStripMenuItem.Text = "Find in files..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(270, 6)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = My.Resources.Resources.comment
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(273, 22)
        Me.ToolStripMenuItem5.Text = "Comment"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = My.Resources.Resources.uncomment
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(273, 22)
        Me.ToolStripMenuItem6.Text = "Uncomment"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(270, 6)
        '
        'AssembleFragmentToolStripMenuItem
        '
        Me.AssembleFragmentToolStripMenuItem.Name = "AssembleFragmentToolStripMenuItem"
        Me.AssembleFragmentToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.AssembleFragmentToolStripMenuItem.Text = "Assemble Fragment"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(270, 6)
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'WatchToolStripMenuItem
        '
        Me.WatchToolStripMenuItem.Name = "WatchToolStripMenuItem"
        Me.WatchToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.WatchToolStripMenuItem.Text = "Watch"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(270, 6)
        '
        'ToggleBreakpointToolStripMenuItem
        '
        Me.ToggleBreakpointToolStripMenuItem.Name = "ToggleBreakpointToolStripMenuItem"
        Me.ToggleBreakpointToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.ToggleBreakpointToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.ToggleBreakpointToolStripMenuItem.Text = "Toggle Breakpoint"
        '
        'EnabledisableBreakpointToolStripMenuItem
        '
        Me.EnabledisableBreakpointToolStripMenuItem.Name = "EnabledisableBreakpointToolStripMenuItem"
        Me.EnabledisableBreakpointToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.EnabledisableBreakpointToolStripMenuItem.Text = "Enable/disable Breakpoint"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(270, 6)
        '
        'DeleteAllBreakpointsToolStripMenuItem
        '
        Me.DeleteAllBreakpointsToolStripMenuItem.Name = "DeleteAllBreakpointsToolStripMenuItem"
        Me.DeleteAllBreakpointsToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.DeleteAllBreakpointsToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.DeleteAllBreakpointsToolStripMenuItem.Text = "Delete All Breakpoints"
        '
        'DisableAllBreakpointsToolStripMenuItem
        '
        Me.DisableAllBreakpointsToolStripMenuItem.Name = "DisableAllBreakpointsToolStripMenuItem"
        Me.DisableAllBreakpointsToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.DisableAllBreakpointsToolStripMenuItem.Text = "Disable All Breakpoints"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(270, 6)
        '
        'AddStubToolStripMenuItem
        '
        Me.AddStubToolStripMenuItem.Name = "AddStubToolStripMenuItem"
        Me.AddStubToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.AddStubToolStripMenuItem.Text = "Add Stub"
        '
        'AddStubFunctionToolStripMenuItem
        '
        Me.AddStubFunctionToolStripMenuItem.Name = "AddStubFunctionToolStripMenuItem"
        Me.AddStubFunctionToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.AddStubFunctionToolStripMenuItem.Text = "Add Stub Function"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(270, 6)
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.RenameToolStripMenuItem.Text = "Rename..."
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 4000
        '
        'DocumentMap1
        '
        Me.DocumentMap1.Dock = System.Windows.Forms.DockStyle.Right
        Me.DocumentMap1.ForeColor = System.Drawing.Color.Maroon
        Me.DocumentMap1.Location = New System.Drawing.Point(593, 0)
        Me.DocumentMap1.Name = "DocumentMap1"
        Me.DocumentMap1.Size = New System.Drawing.Size(0, 271)
        Me.DocumentMap1.TabIndex = 2
        Me.DocumentMap1.Target = Me.FastColoredTextBox1
        Me.DocumentMap1.Text = "DocumentMap1"
        '
        'CMSSEQFile
        '
        Me.CMSSEQFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SEQCutToolStripMenuItem, Me.ToolStripMenuItem8, Me.SEQCopyToolStripMenuItem, Me.SEQPasteToolStripMenuItem, Me.ToolStripSeparator17, Me.ShowCodesAsToolStripMenuItem})
        Me.CMSSEQFile.Name = "ContextMenuStripSource"
        Me.CMSSEQFile.Size = New System.Drawing.Size(156, 104)
        '
        'SEQCutToolStripMenuItem
        '
        Me.SEQCutToolStripMenuItem.Name = "SEQCutToolStripMenuItem"
        Me.SEQCutToolStripMenuItem.Size = New System.Drawing.Size(152, 6)
        Me.SEQCutToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = CType(resources.GetObject("ToolStripMenuItem8.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(155, 22)
        Me.ToolStripMenuItem8.Text = "Cut"
        '
        'SEQCopyToolStripMenuItem
        '
        Me.SEQCopyToolStripMenuItem.Image = CType(resources.GetObject("SEQCopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SEQCopyToolStripMenuItem.Name = "SEQCopyToolStripMenuItem"
        Me.SEQCopyToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.SEQCopyToolStripMenuItem.Text = "Copy"
        '
        'SEQPasteToolStripMenuItem
        '
        Me.SEQPasteToolStripMenuItem.Image = CType(resources.GetObject("SEQPasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SEQPasteToolStripMenuItem.Name = "SEQPasteToolStripMenuItem"
        Me.SEQPasteToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.SEQPasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(152, 6)
        '
        'ShowCodesAsToolStripMenuItem
        '
        Me.ShowCodesAsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SEQDecimalToolStripMenuItem, Me.SEQHexToolStripMenuItem})
        Me.ShowCodesAsToolStripMenuItem.Name = "ShowCodesAsToolStripMenuItem"
        Me.ShowCodesAsToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ShowCodesAsToolStripMenuItem.Text = "Show Codes As"
        '
        'SEQDecimalToolStripMenuItem
        '
        Me.SEQDecimalToolStripMenuItem.Checked = True
        Me.SEQDecimalToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SEQDecimalToolStripMenuItem.Name = "SEQDecimalToolStripMenuItem"
        Me.SEQDecimalToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.SEQDecimalToolStripMenuItem.Text = "Decimal"
        '
        'SEQHexToolStripMenuItem
        '
        Me.SEQHexToolStripMenuItem.Name = "SEQHexToolStripMenuItem"
        Me.SEQHexToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.SEQHexToolStripMenuItem.Text = "Hex"
        '
        'ConvertToolStripMenuItem
        '
        Me.ConvertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToDecimalToolStripMenuItem, Me.ToHexToolStripMenuItem, Me.ToOctalToolStripMenuItem, Me.ToBinaryToolStripMenuItem})
        Me.ConvertToolStripMenuItem.Name = "ConvertToolStripMenuItem"
        Me.ConvertToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.ConvertToolStripMenuItem.Text = "Convert"
        '
        'ToDecimalToolStripMenuItem
        '
        Me.ToDecimalToolStripMenuItem.Name = "ToDecimalToolStripMenuItem"
        Me.ToDecimalToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ToDecimalToolStripMenuItem.Text = "To Decimal"
        '
        'ToHexToolStripMenuItem
        '
        Me.ToHexToolStripMenuItem.Name = "ToHexToolStripMenuItem"
        Me.ToHexToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ToHexToolStripMenuItem.Text = "To Hex"
        '
        'ToOctalToolStripMenuItem
        '
        Me.ToOctalToolStripMenuItem.Name = "ToOctalToolStripMenuItem"
        Me.ToOctalToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ToOctalToolStripMenuItem.Text = "To Octal"
        '
        'ToBinaryToolStripMenuItem
        '
        Me.ToBinaryToolStripMenuItem.Name = "ToBinaryToolStripMenuItem"
        Me.ToBinaryToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ToBinaryToolStripMenuItem.Text = "To Binary"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(270, 6)
        '
        'frmProgram
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(593, 271)
        Me.Controls.Add(Me.DocumentMap1)
        Me.Controls.Add(Me.FastColoredTextBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmProgram"
        Me.Text = "Program"
        Me.CMSSourceBasic.ResumeLayout(False)
        CType(Me.FastColoredTextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMSAssy.ResumeLayout(False)
        Me.CMSSEQFile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CMSSourceBasic As ContextMenuStrip
End Class
