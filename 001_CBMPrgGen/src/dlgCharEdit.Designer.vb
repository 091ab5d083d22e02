Partial Class dlgCharEdit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgCharEdit))
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.CharToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromListingToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromMemoryToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromBitmapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToListingToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToMemoryToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToFileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToBitmapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyCharMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteCharMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.RevertAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CharactersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromListingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromMemoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToListingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToMemoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnBkgColour = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRight = New System.Windows.Forms.Button()
        Me.btnLeft = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.lblCharInfo = New System.Windows.Forms.Label()
        Me.btnClearScratchpad = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbScratch = New System.Windows.Forms.PictureBox()
        Me.btnScratchpad = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.pbChar = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgCharEdit = New System.Windows.Forms.DataGridView()
        Me.cmsGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.InvertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RevertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkReverse = New System.Windows.Forms.CheckBox()
        Me.chkUpperCase = New System.Windows.Forms.CheckBox()
        Me.GroupBoxColour = New System.Windows.Forms.GroupBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.chkMulticolour = New System.Windows.Forms.CheckBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.optCL3 = New System.Windows.Forms.RadioButton()
        Me.optBK2 = New System.Windows.Forms.RadioButton()
        Me.optBK1 = New System.Windows.Forms.RadioButton()
        Me.optBackgrnd = New System.Windows.Forms.RadioButton()
        Me.grpFlip = New System.Windows.Forms.GroupBox()
        Me.btnFlipLR = New System.Windows.Forms.Button()
        Me.btnFlipUD = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.txtBuffer = New System.Windows.Forms.TextBox()
        Me.btnPaste = New System.Windows.Forms.Button()
        Me.grpShift = New System.Windows.Forms.GroupBox()
        Me.btnShftRight = New System.Windows.Forms.Button()
        Me.btnShftDown = New System.Windows.Forms.Button()
        Me.btnShftLeft = New System.Windows.Forms.Button()
        Me.btnShftUp = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearCharacterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnInvert = New System.Windows.Forms.Button()
        Me.btnRevert = New System.Windows.Forms.Button()
        Me.btnRotate = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtEndChar = New System.Windows.Forms.TextBox()
        Me.txtStartChar = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.optPingPong = New System.Windows.Forms.RadioButton()
        Me.optLoop = New System.Windows.Forms.RadioButton()
        Me.btnAnimate = New System.Windows.Forms.Button()
        Me.tkbSpeed = New System.Windows.Forms.TrackBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtRaw = New System.Windows.Forms.TextBox()
        Me.chkRawAsHex = New System.Windows.Forms.CheckBox()
        Me.btnCopyRaw = New System.Windows.Forms.Button()
        Me.WindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbScratch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbChar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgCharEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsGrid.SuspendLayout()
        Me.GroupBoxColour.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFlip.SuspendLayout()
        Me.grpShift.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.tkbSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(530, 497)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(67, 23)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.Text = "Help"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(445, 497)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Close"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CharToolStripMenuItem, Me.EditToolStripMenuItem, Me.WindowsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(601, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'CharToolStripMenuItem
        '
        Me.CharToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStripMenuItem1, Me.SaveToolStripMenuItem1, Me.ToolStripSeparator2, Me.CopyToolStripMenuItem, Me.ToolStripSeparator1, Me.SaveToolStripMenuItem2, Me.SaveAsToolStripMenuItem})
        Me.CharToolStripMenuItem.Name = "CharToolStripMenuItem"
        Me.CharToolStripMenuItem.Size = New System.Drawing.Size(89, 20)
        Me.CharToolStripMenuItem.Text = "Character Set"
        '
        'LoadToolStripMenuItem1
        '
        Me.LoadToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FromListingToolStripMenuItem1, Me.FromMemoryToolStripMenuItem1, Me.FromFileToolStripMenuItem1, Me.FromBitmapToolStripMenuItem})
        Me.LoadToolStripMenuItem1.Name = "LoadToolStripMenuItem1"
        Me.LoadToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.LoadToolStripMenuItem1.Text = "Import"
        '
        'FromListingToolStripMenuItem1
        '
        Me.FromListingToolStripMenuItem1.Name = "FromListingToolStripMenuItem1"
        Me.FromListingToolStripMenuItem1.Size = New System.Drawing.Size(159, 22)
        Me.FromListingToolStripMenuItem1.Text = "From Listing..."
        '
        'FromMemoryToolStripMenuItem1
        '
        Me.FromMemoryToolStripMenuItem1.Name = "FromMemoryToolStripMenuItem1"
        Me.FromMemoryToolStripMenuItem1.Size = New System.Drawing.Size(159, 22)
        Me.FromMemoryToolStripMenuItem1.Text = "From Memory..."
        '
        'FromFileToolStripMenuItem1
        '
        Me.FromFileToolStripMenuItem1.Name = "FromFileToolStripMenuItem1"
        Me.FromFileToolStripMenuItem1.Size = New System.Drawing.Size(159, 22)
        Me.FromFileToolStripMenuItem1.Text = "From File..."
        '
        'FromBitmapToolStripMenuItem
        '
        Me.FromBitmapToolStripMenuItem.Name = "FromBitmapToolStripMenuItem"
        Me.FromBitmapToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.FromBitmapToolStripMenuItem.Text = "From Bitmap..."
        '
        'SaveToolStripMenuItem1
        '
        Me.SaveToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToListingToolStripMenuItem1, Me.ToMemoryToolStripMenuItem1, Me.ToPreviewToolStripMenuItem, Me.ToFileToolStripMenuItem1, Me.ToBitmapToolStripMenuItem})
        Me.SaveToolStripMenuItem1.Name = "SaveToolStripMenuItem1"
        Me.SaveToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.SaveToolStripMenuItem1.Text = "Export"
        '
        'ToListingToolStripMenuItem1
        '
        Me.ToListingToolStripMenuItem1.Name = "ToListingToolStripMenuItem1"
        Me.ToListingToolStripMenuItem1.Size = New System.Drawing.Size(143, 22)
        Me.ToListingToolStripMenuItem1.Text = "To Listing..."
        '
        'ToMemoryToolStripMenuItem1
        '
        Me.ToMemoryToolStripMenuItem1.Name = "ToMemoryToolStripMenuItem1"
        Me.ToMemoryToolStripMenuItem1.Size = New System.Drawing.Size(143, 22)
        Me.ToMemoryToolStripMenuItem1.Text = "To Memory..."
        '
        'ToPreviewToolStripMenuItem
        '
        Me.ToPreviewToolStripMenuItem.Name = "ToPreviewToolStripMenuItem"
        Me.ToPreviewToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ToPreviewToolStripMenuItem.Text = "To Preview..."
        '
        'ToFileToolStripMenuItem1
        '
        Me.ToFileToolStripMenuItem1.Name = "ToFileToolStripMenuItem1"
        Me.ToFileToolStripMenuItem1.Size = New System.Drawing.Size(143, 22)
        Me.ToFileToolStripMenuItem1.Text = "To File..."
        '
        'ToBitmapToolStripMenuItem
        '
        Me.ToBitmapToolStripMenuItem.Name = "ToBitmapToolStripMenuItem"
        Me.ToBitmapToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ToBitmapToolStripMenuItem.Text = "To Bitmap..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(167, 6)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CopyToolStripMenuItem.Text = "Copy Characters..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(167, 6)
        '
        'SaveToolStripMenuItem2
        '
        Me.SaveToolStripMenuItem2.Image = My.Resources.Resources.saveHS
        Me.SaveToolStripMenuItem2.Name = "SaveToolStripMenuItem2"
        Me.SaveToolStripMenuItem2.Size = New System.Drawing.Size(170, 22)
        Me.SaveToolStripMenuItem2.Text = "Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save As..."
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator5, Me.CopyCharMenuItem, Me.PasteCharMenuItem, Me.ToolStripSeparator6, Me.RevertAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Image = My.Resources.Resources.Edit_UndoHS
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.UndoToolStripMenuItem.Text = "Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Image = My.Resources.Resources.Edit_RedoHS
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.RedoToolStripMenuItem.Text = "Redo"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(141, 6)
        '
        'CopyCharMenuItem
        '
        Me.CopyCharMenuItem.Image = My.Resources.Resources.CopyHS
        Me.CopyCharMenuItem.Name = "CopyCharMenuItem"
        Me.CopyCharMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyCharMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CopyCharMenuItem.Text = "Copy"
        '
        'PasteCharMenuItem
        '
        Me.PasteCharMenuItem.Enabled = False
        Me.PasteCharMenuItem.Image = My.Resources.Resources.PasteHS
        Me.PasteCharMenuItem.Name = "PasteCharMenuItem"
        Me.PasteCharMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteCharMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.PasteCharMenuItem.Text = "Paste"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(141, 6)
        '
        'RevertAllToolStripMenuItem
        '
        Me.RevertAllToolStripMenuItem.Name = "RevertAllToolStripMenuItem"
        Me.RevertAllToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.RevertAllToolStripMenuItem.Text = "Revert All"
        '
        'CharactersToolStripMenuItem
        '
        Me.CharactersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStripMenuItem, Me.SaveToolStripMenuItem})
        Me.CharactersToolStripMenuItem.Name = "CharactersToolStripMenuItem"
        Me.CharactersToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.CharactersToolStripMenuItem.Text = "Characters"
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FromFileToolStripMenuItem, Me.FromListingToolStripMenuItem, Me.FromMemoryToolStripMenuItem})
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.LoadToolStripMenuItem.Text = "Load"
        '
        'FromFileToolStripMenuItem
        '
        Me.FromFileToolStripMenuItem.Name = "FromFileToolStripMenuItem"
        Me.FromFileToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.FromFileToolStripMenuItem.Text = "From File..."
        '
        'FromListingToolStripMenuItem
        '
        Me.FromListingToolStripMenuItem.Name = "FromListingToolStripMenuItem"
        Me.FromListingToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.FromListingToolStripMenuItem.Text = "From Listing..."
        '
        'FromMemoryToolStripMenuItem
        '
        Me.FromMemoryToolStripMenuItem.Name = "FromMemoryToolStripMenuItem"
        Me.FromMemoryToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.FromMemoryToolStripMenuItem.Text = "From Memory..."
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToFileToolStripMenuItem, Me.ToListingToolStripMenuItem, Me.ToMemoryToolStripMenuItem})
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'ToFileToolStripMenuItem
        '
        Me.ToFileToolStripMenuItem.Name = "ToFileToolStripMenuItem"
        Me.ToFileToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ToFileToolStripMenuItem.Text = "To File..."
        '
        'ToListingToolStripMenuItem
        '
        Me.ToListingToolStripMenuItem.Name = "ToListingToolStripMenuItem"
        Me.ToListingToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ToListingToolStripMenuItem.Text = "To Listing..."
        '
        'ToMemoryToolStripMenuItem
        '
        Me.ToMemoryToolStripMenuItem.Name = "ToMemoryToolStripMenuItem"
        Me.ToMemoryToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ToMemoryToolStripMenuItem.Text = "To Memory..."
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnBkgColour)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Controls.Add(Me.lblCharInfo)
        Me.GroupBox3.Controls.Add(Me.btnClearScratchpad)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.pbScratch)
        Me.GroupBox3.Location = New System.Drawing.Point(920, 24)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(270, 381)
        Me.GroupBox3.TabIndex = 57
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Scratch Pad"
        '
        'btnBkgColour
        '
        Me.btnBkgColour.Location = New System.Drawing.Point(187, 349)
        Me.btnBkgColour.Name = "btnBkgColour"
        Me.btnBkgColour.Size = New System.Drawing.Size(75, 23)
        Me.btnBkgColour.TabIndex = 60
        Me.btnBkgColour.Text = "Colour"
        Me.btnBkgColour.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRight)
        Me.GroupBox1.Controls.Add(Me.btnLeft)
        Me.GroupBox1.Controls.Add(Me.btnDown)
        Me.GroupBox1.Controls.Add(Me.btnUp)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 298)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 45)
        Me.GroupBox1.TabIndex = 59
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Shift"
        '
        'btnRight
        '
        Me.btnRight.Location = New System.Drawing.Point(185, 15)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(50, 23)
        Me.btnRight.TabIndex = 3
        Me.btnRight.Text = "Right"
        Me.btnRight.UseVisualStyleBackColor = True
        '
        'btnLeft
        '
        Me.btnLeft.Location = New System.Drawing.Point(129, 15)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(50, 23)
        Me.btnLeft.TabIndex = 2
        Me.btnLeft.Text = "Left"
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Location = New System.Drawing.Point(73, 15)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(50, 23)
        Me.btnDown.TabIndex = 1
        Me.btnDown.Text = "Down"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(17, 15)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(50, 23)
        Me.btnUp.TabIndex = 0
        Me.btnUp.Text = "Up"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'lblCharInfo
        '
        Me.lblCharInfo.AutoSize = True
        Me.lblCharInfo.Location = New System.Drawing.Point(6, 298)
        Me.lblCharInfo.Name = "lblCharInfo"
        Me.lblCharInfo.Size = New System.Drawing.Size(0, 13)
        Me.lblCharInfo.TabIndex = 58
        '
        'btnClearScratchpad
        '
        Me.btnClearScratchpad.Location = New System.Drawing.Point(6, 349)
        Me.btnClearScratchpad.Name = "btnClearScratchpad"
        Me.btnClearScratchpad.Size = New System.Drawing.Size(75, 23)
        Me.btnClearScratchpad.TabIndex = 57
        Me.btnClearScratchpad.Text = "Clear"
        Me.btnClearScratchpad.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 13)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "Drag a character from the list"
        '
        'pbScratch
        '
        Me.pbScratch.BackColor = System.Drawing.Color.Gray
        Me.pbScratch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbScratch.Location = New System.Drawing.Point(6, 39)
        Me.pbScratch.Name = "pbScratch"
        Me.pbScratch.Size = New System.Drawing.Size(256, 256)
        Me.pbScratch.TabIndex = 55
        Me.pbScratch.TabStop = False
        '
        'btnScratchpad
        '
        Me.btnScratchpad.Location = New System.Drawing.Point(470, 468)
        Me.btnScratchpad.Name = "btnScratchpad"
        Me.btnScratchpad.Size = New System.Drawing.Size(127, 23)
        Me.btnScratchpad.TabIndex = 56
        Me.btnScratchpad.Text = "More ->"
        Me.btnScratchpad.UseVisualStyleBackColor = True
        Me.btnScratchpad.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(52, 465)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(35, 23)
        Me.Button2.TabIndex = 54
        Me.Button2.Text = "Re"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(13, 465)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(35, 23)
        Me.Button1.TabIndex = 53
        Me.Button1.Text = "un"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'pbChar
        '
        Me.pbChar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbChar.Location = New System.Drawing.Point(116, 56)
        Me.pbChar.Name = "pbChar"
        Me.pbChar.Size = New System.Drawing.Size(135, 135)
        Me.pbChar.TabIndex = 34
        Me.pbChar.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgCharEdit)
        Me.GroupBox2.Controls.Add(Me.chkReverse)
        Me.GroupBox2.Controls.Add(Me.chkUpperCase)
        Me.GroupBox2.Location = New System.Drawing.Point(258, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(339, 435)
        Me.GroupBox2.TabIndex = 52
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Click on a character to edit it"
        '
        'dgCharEdit
        '
        Me.dgCharEdit.AllowUserToAddRows = False
        Me.dgCharEdit.AllowUserToDeleteRows = False
        Me.dgCharEdit.AllowUserToResizeColumns = False
        Me.dgCharEdit.AllowUserToResizeRows = False
        Me.dgCharEdit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgCharEdit.ContextMenuStrip = Me.cmsGrid
        Me.dgCharEdit.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgCharEdit.Location = New System.Drawing.Point(11, 39)
        Me.dgCharEdit.Name = "dgCharEdit"
        Me.dgCharEdit.ReadOnly = True
        Me.dgCharEdit.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCharEdit.Size = New System.Drawing.Size(322, 390)
        Me.dgCharEdit.TabIndex = 42
        '
        'cmsGrid
        '
        Me.cmsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearToolStripMenuItem, Me.ToolStripSeparator3, Me.InvertToolStripMenuItem, Me.RevertToolStripMenuItem, Me.ToolStripSeparator4, Me.CopyToolStripMenuItem1})
        Me.cmsGrid.Name = "cmsGrid"
        Me.cmsGrid.Size = New System.Drawing.Size(112, 104)
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(108, 6)
        '
        'InvertToolStripMenuItem
        '
        Me.InvertToolStripMenuItem.Name = "InvertToolStripMenuItem"
        Me.InvertToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.InvertToolStripMenuItem.Text = "Invert"
        '
        'RevertToolStripMenuItem
        '
        Me.RevertToolStripMenuItem.Name = "RevertToolStripMenuItem"
        Me.RevertToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.RevertToolStripMenuItem.Text = "Revert"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(108, 6)
        '
        'CopyToolStripMenuItem1
        '
        Me.CopyToolStripMenuItem1.Name = "CopyToolStripMenuItem1"
        Me.CopyToolStripMenuItem1.Size = New System.Drawing.Size(111, 22)
        Me.CopyToolStripMenuItem1.Text = "Copy..."
        '
        'chkReverse
        '
        Me.chkReverse.AutoSize = True
        Me.chkReverse.Location = New System.Drawing.Point(157, 19)
        Me.chkReverse.Name = "chkReverse"
        Me.chkReverse.Size = New System.Drawing.Size(66, 17)
        Me.chkReverse.TabIndex = 39
        Me.chkReverse.Text = "Reverse"
        Me.chkReverse.UseVisualStyleBackColor = True
        '
        'chkUpperCase
        '
        Me.chkUpperCase.AutoSize = True
        Me.chkUpperCase.Location = New System.Drawing.Point(11, 19)
        Me.chkUpperCase.Name = "chkUpperCase"
        Me.chkUpperCase.Size = New System.Drawing.Size(108, 17)
        Me.chkUpperCase.TabIndex = 0
        Me.chkUpperCase.Text = "Show Uppercase"
        Me.chkUpperCase.UseVisualStyleBackColor = True
        '
        'GroupBoxColour
        '
        Me.GroupBoxColour.Controls.Add(Me.PictureBox4)
        Me.GroupBoxColour.Controls.Add(Me.chkMulticolour)
        Me.GroupBoxColour.Controls.Add(Me.PictureBox3)
        Me.GroupBoxColour.Controls.Add(Me.PictureBox5)
        Me.GroupBoxColour.Controls.Add(Me.optCL3)
        Me.GroupBoxColour.Controls.Add(Me.optBK2)
        Me.GroupBoxColour.Controls.Add(Me.optBK1)
        Me.GroupBoxColour.Controls.Add(Me.optBackgrnd)
        Me.GroupBoxColour.Location = New System.Drawing.Point(12, 346)
        Me.GroupBoxColour.Name = "GroupBoxColour"
        Me.GroupBoxColour.Size = New System.Drawing.Size(243, 113)
        Me.GroupBoxColour.TabIndex = 43
        Me.GroupBoxColour.TabStop = False
        Me.GroupBoxColour.Text = "Colour"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Blue
        Me.PictureBox4.Enabled = False
        Me.PictureBox4.Location = New System.Drawing.Point(157, 87)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(37, 20)
        Me.PictureBox4.TabIndex = 7
        Me.PictureBox4.TabStop = False
        '
        'chkMulticolour
        '
        Me.chkMulticolour.AutoSize = True
        Me.chkMulticolour.Location = New System.Drawing.Point(157, 20)
        Me.chkMulticolour.Name = "chkMulticolour"
        Me.chkMulticolour.Size = New System.Drawing.Size(77, 17)
        Me.chkMulticolour.TabIndex = 3
        Me.chkMulticolour.Text = "Multicolour"
        Me.chkMulticolour.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Yellow
        Me.PictureBox3.Enabled = False
        Me.PictureBox3.Location = New System.Drawing.Point(157, 63)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(37, 20)
        Me.PictureBox3.TabIndex = 6
        Me.PictureBox3.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Black
        Me.PictureBox5.Location = New System.Drawing.Point(157, 39)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(37, 20)
        Me.PictureBox5.TabIndex = 5
        Me.PictureBox5.TabStop = False
        '
        'optCL3
        '
        Me.optCL3.AutoSize = True
        Me.optCL3.Enabled = False
        Me.optCL3.Location = New System.Drawing.Point(6, 90)
        Me.optCL3.Name = "optCL3"
        Me.optCL3.Size = New System.Drawing.Size(104, 17)
        Me.optCL3.TabIndex = 3
        Me.optCL3.TabStop = True
        Me.optCL3.Text = "[11] Colour 3 bits"
        Me.optCL3.UseVisualStyleBackColor = True
        '
        'optBK2
        '
        Me.optBK2.AutoSize = True
        Me.optBK2.Enabled = False
        Me.optBK2.Location = New System.Drawing.Point(6, 67)
        Me.optBK2.Name = "optBK2"
        Me.optBK2.Size = New System.Drawing.Size(146, 17)
        Me.optBK2.TabIndex = 2
        Me.optBK2.TabStop = True
        Me.optBK2.Text = "[10] Background 2 Colour"
        Me.optBK2.UseVisualStyleBackColor = True
        '
        'optBK1
        '
        Me.optBK1.AutoSize = True
        Me.optBK1.Location = New System.Drawing.Point(6, 42)
        Me.optBK1.Name = "optBK1"
        Me.optBK1.Size = New System.Drawing.Size(146, 17)
        Me.optBK1.TabIndex = 1
        Me.optBK1.TabStop = True
        Me.optBK1.Text = "[01] Background 1 Colour"
        Me.optBK1.UseVisualStyleBackColor = True
        '
        'optBackgrnd
        '
        Me.optBackgrnd.AutoSize = True
        Me.optBackgrnd.Location = New System.Drawing.Point(6, 19)
        Me.optBackgrnd.Name = "optBackgrnd"
        Me.optBackgrnd.Size = New System.Drawing.Size(139, 17)
        Me.optBackgrnd.TabIndex = 0
        Me.optBackgrnd.TabStop = True
        Me.optBackgrnd.Text = "[00] Background (erase)"
        Me.optBackgrnd.UseVisualStyleBackColor = True
        '
        'grpFlip
        '
        Me.grpFlip.Controls.Add(Me.btnFlipLR)
        Me.grpFlip.Controls.Add(Me.btnFlipUD)
        Me.grpFlip.Location = New System.Drawing.Point(12, 266)
        Me.grpFlip.Name = "grpFlip"
        Me.grpFlip.Size = New System.Drawing.Size(96, 74)
        Me.grpFlip.TabIndex = 50
        Me.grpFlip.TabStop = False
        Me.grpFlip.Text = "Flip"
        '
        'btnFlipLR
        '
        Me.btnFlipLR.Location = New System.Drawing.Point(10, 16)
        Me.btnFlipLR.Name = "btnFlipLR"
        Me.btnFlipLR.Size = New System.Drawing.Size(75, 23)
        Me.btnFlipLR.TabIndex = 0
        Me.btnFlipLR.Text = "Left/Right"
        Me.btnFlipLR.UseVisualStyleBackColor = True
        '
        'btnFlipUD
        '
        Me.btnFlipUD.Location = New System.Drawing.Point(10, 45)
        Me.btnFlipUD.Name = "btnFlipUD"
        Me.btnFlipUD.Size = New System.Drawing.Size(75, 23)
        Me.btnFlipUD.TabIndex = 1
        Me.btnFlipUD.Text = "Up/Down"
        Me.btnFlipUD.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(19, 47)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 0
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'txtBuffer
        '
        Me.txtBuffer.Location = New System.Drawing.Point(100, 468)
        Me.txtBuffer.Name = "txtBuffer"
        Me.txtBuffer.Size = New System.Drawing.Size(64, 20)
        Me.txtBuffer.TabIndex = 40
        Me.txtBuffer.Visible = False
        '
        'btnPaste
        '
        Me.btnPaste.Enabled = False
        Me.btnPaste.Location = New System.Drawing.Point(19, 99)
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(75, 23)
        Me.btnPaste.TabIndex = 2
        Me.btnPaste.Text = "Paste"
        Me.btnPaste.UseVisualStyleBackColor = True
        '
        'grpShift
        '
        Me.grpShift.Controls.Add(Me.btnShftRight)
        Me.grpShift.Controls.Add(Me.btnShftDown)
        Me.grpShift.Controls.Add(Me.btnShftLeft)
        Me.grpShift.Controls.Add(Me.btnShftUp)
        Me.grpShift.Location = New System.Drawing.Point(114, 266)
        Me.grpShift.Name = "grpShift"
        Me.grpShift.Size = New System.Drawing.Size(141, 74)
        Me.grpShift.TabIndex = 49
        Me.grpShift.TabStop = False
        Me.grpShift.Text = "Shift"
        '
        'btnShftRight
        '
        Me.btnShftRight.Location = New System.Drawing.Point(75, 45)
        Me.btnShftRight.Name = "btnShftRight"
        Me.btnShftRight.Size = New System.Drawing.Size(58, 23)
        Me.btnShftRight.TabIndex = 3
        Me.btnShftRight.Text = "Right"
        Me.btnShftRight.UseVisualStyleBackColor = True
        '
        'btnShftDown
        '
        Me.btnShftDown.Location = New System.Drawing.Point(8, 45)
        Me.btnShftDown.Name = "btnShftDown"
        Me.btnShftDown.Size = New System.Drawing.Size(61, 23)
        Me.btnShftDown.TabIndex = 1
        Me.btnShftDown.Text = "Down"
        Me.btnShftDown.UseVisualStyleBackColor = True
        '
        'btnShftLeft
        '
        Me.btnShftLeft.Location = New System.Drawing.Point(75, 16)
        Me.btnShftLeft.Name = "btnShftLeft"
        Me.btnShftLeft.Size = New System.Drawing.Size(58, 23)
        Me.btnShftLeft.TabIndex = 2
        Me.btnShftLeft.Text = "Left"
        Me.btnShftLeft.UseVisualStyleBackColor = True
        '
        'btnShftUp
        '
        Me.btnShftUp.Location = New System.Drawing.Point(8, 16)
        Me.btnShftUp.Name = "btnShftUp"
        Me.btnShftUp.Size = New System.Drawing.Size(61, 23)
        Me.btnShftUp.TabIndex = 0
        Me.btnShftUp.Text = "Up"
        Me.btnShftUp.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(19, 73)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy.TabIndex = 1
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearCharacterToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(156, 26)
        '
        'ClearCharacterToolStripMenuItem
        '
        Me.ClearCharacterToolStripMenuItem.Image = CType(resources.GetObject("ClearCharacterToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClearCharacterToolStripMenuItem.Name = "ClearCharacterToolStripMenuItem"
        Me.ClearCharacterToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ClearCharacterToolStripMenuItem.Text = "Clear Character"
        '
        'btnInvert
        '
        Me.btnInvert.Location = New System.Drawing.Point(19, 125)
        Me.btnInvert.Name = "btnInvert"
        Me.btnInvert.Size = New System.Drawing.Size(75, 23)
        Me.btnInvert.TabIndex = 58
        Me.btnInvert.Text = "Invert"
        Me.btnInvert.UseVisualStyleBackColor = True
        '
        'btnRevert
        '
        Me.btnRevert.Location = New System.Drawing.Point(19, 177)
        Me.btnRevert.Name = "btnRevert"
        Me.btnRevert.Size = New System.Drawing.Size(75, 23)
        Me.btnRevert.TabIndex = 59
        Me.btnRevert.Text = "Revert"
        Me.btnRevert.UseVisualStyleBackColor = True
        '
        'btnRotate
        '
        Me.btnRotate.Location = New System.Drawing.Point(19, 151)
        Me.btnRotate.Name = "btnRotate"
        Me.btnRotate.Size = New System.Drawing.Size(75, 23)
        Me.btnRotate.TabIndex = 60
        Me.btnRotate.Text = "Rotate"
        Me.btnRotate.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(145, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Size"
        '
        'TrackBar1
        '
        Me.TrackBar1.LargeChange = 8
        Me.TrackBar1.Location = New System.Drawing.Point(145, 55)
        Me.TrackBar1.Maximum = MAX_CHARS
        Me.TrackBar1.Minimum = 8
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(165, 45)
        Me.TrackBar1.SmallChange = 8
        Me.TrackBar1.TabIndex = 31
        Me.TrackBar1.TickFrequency = 8
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TrackBar1.Value = MAX_CHARS
        '
        'lblPreview
        '
        Me.lblPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPreview.Location = New System.Drawing.Point(11, 32)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(MAX_CHARS, MAX_CHARS)
        Me.lblPreview.TabIndex = 27
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtEndChar)
        Me.GroupBox5.Controls.Add(Me.txtStartChar)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.optPingPong)
        Me.GroupBox5.Controls.Add(Me.lblPreview)
        Me.GroupBox5.Controls.Add(Me.TrackBar1)
        Me.GroupBox5.Controls.Add(Me.optLoop)
        Me.GroupBox5.Controls.Add(Me.btnAnimate)
        Me.GroupBox5.Controls.Add(Me.tkbSpeed)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Location = New System.Drawing.Point(603, 24)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(311, 381)
        Me.GroupBox5.TabIndex = 62
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Animation"
        '
        'txtEndChar
        '
        Me.txtEndChar.AllowDrop = True
        Me.txtEndChar.Location = New System.Drawing.Point(45, 214)
        Me.txtEndChar.MaxLength = 3
        Me.txtEndChar.Name = "txtEndChar"
        Me.txtEndChar.Size = New System.Drawing.Size(45, 20)
        Me.txtEndChar.TabIndex = 36
        '
        'txtStartChar
        '
        Me.txtStartChar.AllowDrop = True
        Me.txtStartChar.Location = New System.Drawing.Point(45, 186)
        Me.txtStartChar.MaxLength = 3
        Me.txtStartChar.Name = "txtStartChar"
        Me.txtStartChar.Size = New System.Drawing.Size(45, 20)
        Me.txtStartChar.TabIndex = 35
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(108, 173)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "Speed"
        '
        'optPingPong
        '
        Me.optPingPong.AutoSize = True
        Me.optPingPong.Location = New System.Drawing.Point(82, 242)
        Me.optPingPong.Name = "optPingPong"
        Me.optPingPong.Size = New System.Drawing.Size(73, 17)
        Me.optPingPong.TabIndex = 33
        Me.optPingPong.Text = "Ping-pong"
        Me.optPingPong.UseVisualStyleBackColor = True
        '
        'optLoop
        '
        Me.optLoop.AutoSize = True
        Me.optLoop.Checked = True
        Me.optLoop.Location = New System.Drawing.Point(11, 242)
        Me.optLoop.Name = "optLoop"
        Me.optLoop.Size = New System.Drawing.Size(49, 17)
        Me.optLoop.TabIndex = 32
        Me.optLoop.TabStop = True
        Me.optLoop.Text = "Loop"
        Me.optLoop.UseVisualStyleBackColor = True
        '
        'btnAnimate
        '
        Me.btnAnimate.Location = New System.Drawing.Point(186, 239)
        Me.btnAnimate.Name = "btnAnimate"
        Me.btnAnimate.Size = New System.Drawing.Size(80, 22)
        Me.btnAnimate.TabIndex = 31
        Me.btnAnimate.Text = "Start"
        Me.btnAnimate.UseVisualStyleBackColor = True
        '
        'tkbSpeed
        '
        Me.tkbSpeed.Location = New System.Drawing.Point(98, 189)
        Me.tkbSpeed.Name = "tkbSpeed"
        Me.tkbSpeed.Size = New System.Drawing.Size(169, 45)
        Me.tkbSpeed.TabIndex = 30
        Me.tkbSpeed.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 217)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "End"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 189)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Start"
        '
        'txtRaw
        '
        Me.txtRaw.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRaw.Location = New System.Drawing.Point(19, 206)
        Me.txtRaw.Name = "txtRaw"
        Me.txtRaw.Size = New System.Drawing.Size(232, 20)
        Me.txtRaw.TabIndex = 63
        '
        'chkRawAsHex
        '
        Me.chkRawAsHex.AutoSize = True
        Me.chkRawAsHex.Location = New System.Drawing.Point(19, 236)
        Me.chkRawAsHex.Name = "chkRawAsHex"
        Me.chkRawAsHex.Size = New System.Drawing.Size(89, 17)
        Me.chkRawAsHex.TabIndex = 64
        Me.chkRawAsHex.Text = "Show as Hex"
        Me.chkRawAsHex.UseVisualStyleBackColor = True
        '
        'btnCopyRaw
        '
        Me.btnCopyRaw.Location = New System.Drawing.Point(176, 232)
        Me.btnCopyRaw.Name = "btnCopyRaw"
        Me.btnCopyRaw.Size = New System.Drawing.Size(75, 23)
        Me.btnCopyRaw.TabIndex = 65
        Me.btnCopyRaw.Text = "Copy"
        Me.btnCopyRaw.UseVisualStyleBackColor = True
        '
        'WindowsToolStripMenuItem
        '
        Me.WindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreToolStripMenuItem})
        Me.WindowsToolStripMenuItem.Name = "WindowsToolStripMenuItem"
        Me.WindowsToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.WindowsToolStripMenuItem.Text = "Windows"
        '
        'RestoreToolStripMenuItem
        '
        Me.RestoreToolStripMenuItem.Name = "RestoreToolStripMenuItem"
        Me.RestoreToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RestoreToolStripMenuItem.Text = "Restore"
        '
        'dlgCharEdit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(601, 529)
        Me.Controls.Add(Me.btnCopyRaw)
        Me.Controls.Add(Me.chkRawAsHex)
        Me.Controls.Add(Me.txtRaw)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnRotate)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnInvert)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnRevert)
        Me.Controls.Add(Me.btnScratchpad)
        Me.Controls.Add(Me.pbChar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBoxColour)
        Me.Controls.Add(Me.grpFlip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.txtBuffer)
        Me.Controls.Add(Me.btnPaste)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grpShift)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgCharEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Character Editor"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.pbScratch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbChar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgCharEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsGrid.ResumeLayout(False)
        Me.GroupBoxColour.ResumeLayout(False)
        Me.GroupBoxColour.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFlip.ResumeLayout(False)
        Me.grpShift.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.tkbSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
