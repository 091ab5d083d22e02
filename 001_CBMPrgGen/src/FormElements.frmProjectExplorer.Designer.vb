<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectExplorer
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectExplorer))
        Me.tvProject = New System.Windows.Forms.TreeView()
        Me.ImageListProject = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStripProject = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyPathToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopPathAddIncasmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.IncludeInProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcludeFromBuildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddNewBASICFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFolderToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.GitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CommitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.DiffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManageIgnoreListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BranchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExpandAllToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapseAllToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripItems = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNew65816FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExpandAllToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapseAllToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripRoot = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddExistingItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ContextMenuStripProject.SuspendLayout()
        Me.ContextMenuStripItems.SuspendLayout()
        Me.ContextMenuStripRoot.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvProject
        '
        Me.tvProject.AllowDrop = True
        Me.tvProject.BackColor = System.Drawing.SystemColors.Window
        Me.tvProject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvProject.ImageIndex = 0
        Me.tvProject.ImageList = Me.ImageListProject
        Me.tvProject.ItemHeight = 18
        Me.tvProject.LabelEdit = True
        Me.tvProject.Location = New System.Drawing.Point(0, 0)
        Me.tvProject.Name = "tvProject"
        Me.tvProject.SelectedImageIndex = 0
        Me.tvProject.ShowNodeToolTips = True
        Me.tvProject.Size = New System.Drawing.Size(218, 283)
        Me.tvProject.TabIndex = 2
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
        Me.ImageListProject.Images.SetKeyName(9, "SID.ico")
        Me.ImageListProject.Images.SetKeyName(10, "TextFile.png")
        Me.ImageListProject.Images.SetKeyName(11, "BinFile.png")
        Me.ImageListProject.Images.SetKeyName(12, "SEQFile.png")
        Me.ImageListProject.Images.SetKeyName(13, "D64.png")
        '
        'ContextMenuStripProject
        '
        Me.ContextMenuStripProject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ToolStripSeparator12, Me.CopyPathToolStripMenuItem1, Me.CopPathAddIncasmToolStripMenuItem, Me.ToolStripSeparator1, Me.RenameToolStripMenuItem, Me.RemoveToolStripMenuItem, Me.ToolStripSeparator2, Me.IncludeInProjectToolStripMenuItem, Me.ExcludeFromBuildToolStripMenuItem, Me.ToolStripSeparator3, Me.AddNewBASICFileToolStripMenuItem, Me.AddFolderToolStripMenuItem1, Me.ToolStripSeparator4, Me.CloneToolStripMenuItem, Me.ToolStripSeparator5, Me.GitToolStripMenuItem, Me.ToolStripSeparator14, Me.ExpandAllToolStripMenuItem1, Me.CollapseAllToolStripMenuItem1})
        Me.ContextMenuStripProject.Name = "ContextMenuStripProject"
        Me.ContextMenuStripProject.Size = New System.Drawing.Size(181, 354)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.DoubleClickEnabled = True
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(177, 6)
        '
        'CopyPathToolStripMenuItem1
        '
        Me.CopyPathToolStripMenuItem1.Name = "CopyPathToolStripMenuItem1"
        Me.CopyPathToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.CopyPathToolStripMenuItem1.Text = "Copy path"
        '
        'CopPathAddIncasmToolStripMenuItem
        '
        Me.CopPathAddIncasmToolStripMenuItem.Name = "CopPathAddIncasmToolStripMenuItem"
        Me.CopPathAddIncasmToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CopPathAddIncasmToolStripMenuItem.Text = "Add Incasm"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Image = CType(resources.GetObject("RenameToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        Me.RenameToolStripMenuItem.ToolTipText = "Rename the file"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Image = My.Resources.Resources.DeleteHS
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove"
        Me.RemoveToolStripMenuItem.ToolTipText = "Remove the file from the project"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(177, 6)
        '
        'IncludeInProjectToolStripMenuItem
        '
        Me.IncludeInProjectToolStripMenuItem.Image = CType(resources.GetObject("IncludeInProjectToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IncludeInProjectToolStripMenuItem.Name = "IncludeInProjectToolStripMenuItem"
        Me.IncludeInProjectToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.IncludeInProjectToolStripMenuItem.Text = "Include in Build"
        '
        'ExcludeFromBuildToolStripMenuItem
        '
        Me.ExcludeFromBuildToolStripMenuItem.Image = CType(resources.GetObject("ExcludeFromBuildToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExcludeFromBuildToolStripMenuItem.Name = "ExcludeFromBuildToolStripMenuItem"
        Me.ExcludeFromBuildToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ExcludeFromBuildToolStripMenuItem.Text = "Exclude From Build"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(177, 6)
        '
        'AddNewBASICFileToolStripMenuItem
        '
        Me.AddNewBASICFileToolStripMenuItem.Image = My.Resources.Resources.newitem
        Me.AddNewBASICFileToolStripMenuItem.Name = "AddNewBASICFileToolStripMenuItem"
        Me.AddNewBASICFileToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.AddNewBASICFileToolStripMenuItem.Text = "Add New File..."
        '
        'AddFolderToolStripMenuItem1
        '
        Me.AddFolderToolStripMenuItem1.Image = CType(resources.GetObject("AddFolderToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AddFolderToolStripMenuItem1.Name = "AddFolderToolStripMenuItem1"
        Me.AddFolderToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.AddFolderToolStripMenuItem1.Text = "Add Folder"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(177, 6)
        '
        'CloneToolStripMenuItem
        '
        Me.CloneToolStripMenuItem.Name = "CloneToolStripMenuItem"
        Me.CloneToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CloneToolStripMenuItem.Text = "Clone..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(177, 6)
        '
        'GitToolStripMenuItem
        '
        Me.GitToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InitToolStripMenuItem, Me.ToolStripSeparator6, Me.CommitToolStripMenuItem, Me.AddToolStripMenuItem, Me.AddAllToolStripMenuItem, Me.ToolStripSeparator10, Me.RemoveToolStripMenuItem1, Me.ToolStripSeparator8, Me.ShowLogToolStripMenuItem, Me.ShowStatusToolStripMenuItem, Me.ToolStripSeparator9, Me.DiffToolStripMenuItem, Me.ToolStripSeparator7, Me.ManageIgnoreListToolStripMenuItem, Me.RefreshToolStripMenuItem, Me.BranchToolStripMenuItem})
        Me.GitToolStripMenuItem.Name = "GitToolStripMenuItem"
        Me.GitToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.GitToolStripMenuItem.Text = "Git"
        '
        'InitToolStripMenuItem
        '
        Me.InitToolStripMenuItem.Name = "InitToolStripMenuItem"
        Me.InitToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.InitToolStripMenuItem.Text = "Init"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(181, 6)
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
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(181, 6)
        '
        'RemoveToolStripMenuItem1
        '
        Me.RemoveToolStripMenuItem1.Name = "RemoveToolStripMenuItem1"
        Me.RemoveToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.RemoveToolStripMenuItem1.Text = "Remove..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(181, 6)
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
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(181, 6)
        '
        'DiffToolStripMenuItem
        '
        Me.DiffToolStripMenuItem.Name = "DiffToolStripMenuItem"
        Me.DiffToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.DiffToolStripMenuItem.Text = "Diff"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(181, 6)
        '
        'ManageIgnoreListToolStripMenuItem
        '
        Me.ManageIgnoreListToolStripMenuItem.Name = "ManageIgnoreListToolStripMenuItem"
        Me.ManageIgnoreListToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ManageIgnoreListToolStripMenuItem.Text = "Manage Ignore List..."
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        Me.RefreshToolStripMenuItem.Visible = False
        '
        'BranchToolStripMenuItem
        '
        Me.BranchToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateToolStripMenuItem, Me.ToolStripMenuItem3})
        Me.BranchToolStripMenuItem.Name = "BranchToolStripMenuItem"
        Me.BranchToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.BranchToolStripMenuItem.Text = "Branch"
        '
        'CreateToolStripMenuItem
        '
        Me.CreateToolStripMenuItem.Name = "CreateToolStripMenuItem"
        Me.CreateToolStripMenuItem.Size = New System.Drawing.Size(108, 22)
        Me.CreateToolStripMenuItem.Text = "Create"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(108, 22)
        Me.ToolStripMenuItem3.Text = "List"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(177, 6)
        '
        'ExpandAllToolStripMenuItem1
        '
        Me.ExpandAllToolStripMenuItem1.Name = "ExpandAllToolStripMenuItem1"
        Me.ExpandAllToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.ExpandAllToolStripMenuItem1.Text = "Expand All"
        '
        'CollapseAllToolStripMenuItem1
        '
        Me.CollapseAllToolStripMenuItem1.Name = "CollapseAllToolStripMenuItem1"
        Me.CollapseAllToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.CollapseAllToolStripMenuItem1.Text = "Collapse All"
        '
        'ContextMenuStripItems
        '
        Me.ContextMenuStripItems.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.AddNew65816FileToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripSeparator15, Me.ExpandAllToolStripMenuItem2, Me.CollapseAllToolStripMenuItem2})
        Me.ContextMenuStripItems.Name = "ContextMenuStripItems"
        Me.ContextMenuStripItems.Size = New System.Drawing.Size(187, 120)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.Resources.newitem
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem2.Text = "Add New File..."
        '
        'AddNew65816FileToolStripMenuItem
        '
        Me.AddNew65816FileToolStripMenuItem.Name = "AddNew65816FileToolStripMenuItem"
        Me.AddNew65816FileToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.AddNew65816FileToolStripMenuItem.Text = "Add New 65816 File..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.Existing
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem1.Text = "Add Existing File..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(183, 6)
        '
        'ExpandAllToolStripMenuItem2
        '
        Me.ExpandAllToolStripMenuItem2.Name = "ExpandAllToolStripMenuItem2"
        Me.ExpandAllToolStripMenuItem2.Size = New System.Drawing.Size(186, 22)
        Me.ExpandAllToolStripMenuItem2.Text = "Expand All"
        '
        'CollapseAllToolStripMenuItem2
        '
        Me.CollapseAllToolStripMenuItem2.Name = "CollapseAllToolStripMenuItem2"
        Me.CollapseAllToolStripMenuItem2.Size = New System.Drawing.Size(186, 22)
        Me.CollapseAllToolStripMenuItem2.Text = "Collapse All"
        '
        'ContextMenuStripRoot
        '
        Me.ContextMenuStripRoot.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewItemToolStripMenuItem, Me.AddExistingItemToolStripMenuItem, Me.ToolStripSeparator11, Me.AddFolderToolStripMenuItem, Me.ToolStripSeparator13, Me.ExpandAllToolStripMenuItem, Me.CollapseAllToolStripMenuItem})
        Me.ContextMenuStripRoot.Name = "ContextMenuStripRoot"
        Me.ContextMenuStripRoot.Size = New System.Drawing.Size(168, 126)
        '
        'AddNewItemToolStripMenuItem
        '
        Me.AddNewItemToolStripMenuItem.Image = My.Resources.Resources.newitem
        Me.AddNewItemToolStripMenuItem.Name = "AddNewItemToolStripMenuItem"
        Me.AddNewItemToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.AddNewItemToolStripMenuItem.Text = "Add New Item"
        '
        'AddExistingItemToolStripMenuItem
        '
        Me.AddExistingItemToolStripMenuItem.Image = My.Resources.Resources.Existing
        Me.AddExistingItemToolStripMenuItem.Name = "AddExistingItemToolStripMenuItem"
        Me.AddExistingItemToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.AddExistingItemToolStripMenuItem.Text = "Add Existing Item"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(164, 6)
        '
        'AddFolderToolStripMenuItem
        '
        Me.AddFolderToolStripMenuItem.Image = CType(resources.GetObject("AddFolderToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AddFolderToolStripMenuItem.Name = "AddFolderToolStripMenuItem"
        Me.AddFolderToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.AddFolderToolStripMenuItem.Text = "Add Folder"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(164, 6)
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand all"
        '
        'CollapseAllToolStripMenuItem
        '
        Me.CollapseAllToolStripMenuItem.Name = "CollapseAllToolStripMenuItem"
        Me.CollapseAllToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.CollapseAllToolStripMenuItem.Text = "Collapse all"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        Me.ToolTip1.AutoPopDelay = 100
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 20
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.HelpVisible = False
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
        Me.PropertyGrid1.Size = New System.Drawing.Size(218, 157)
        Me.PropertyGrid1.TabIndex = 3
        Me.PropertyGrid1.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvProject)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PropertyGrid1)
        Me.SplitContainer1.Panel2MinSize = 40
        Me.SplitContainer1.Size = New System.Drawing.Size(218, 444)
        Me.SplitContainer1.SplitterDistance = 283
        Me.SplitContainer1.TabIndex = 5
        Me.SplitContainer1.Visible = False
        '
        'frmProjectExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(218, 444)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProjectExplorer"
        Me.ShowInTaskbar = False
        Me.Text = "Project Explorer"
        Me.ContextMenuStripProject.ResumeLayout(False)
        Me.ContextMenuStripItems.ResumeLayout(False)
        Me.ContextMenuStripRoot.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvProject As System.Windows.Forms.TreeView
    Friend WithEvents ImageListProject As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStripProject As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IncludeInProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeFromBuildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddNewBASICFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripItems As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNew65816FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManageIgnoreListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DiffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents ContextMenuStripRoot As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddNewItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddExistingItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BranchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFolderToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyPathToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopPathAddIncasmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExpandAllToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseAllToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExpandAllToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseAllToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
End Class
