Partial Class dlgSpriteEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Lays the window out: a menu; the sprite tab with the drawing area, the sprite slider,
    ' navigation, colours, edit buttons, rotation, preview and animation; the scratch pad tab with
    ' the pad, the sprites strip, the layers of the selected cell and their position.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()

        '
        'Menus
        '
        Me.MenuStrip1 = New MenuStrip
        Me.FileToolStripMenuItem = New ToolStripMenuItem With {.Text = "&File"}
        Me.NewToolStripMenuItem = New ToolStripMenuItem With {.Text = "&New"}
        Me.LoadToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Open..."}
        Me.SaveToolStripMenuItem2 = New ToolStripMenuItem With {.Text = "&Save", .ShortcutKeys = Keys.Control Or Keys.S}
        Me.ToolStripSeparator1 = New ToolStripSeparator
        Me.ImportToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Import"}
        Me.ToolStripMenuItem3 = New ToolStripMenuItem With {.Text = "From Listing..."}
        Me.ToolStripMenuItem4 = New ToolStripMenuItem With {.Text = "From Memory..."}
        Me.ToolStripMenuItem5 = New ToolStripMenuItem With {.Text = "From Sprite File..."}
        Me.ToolStripMenuItem6 = New ToolStripMenuItem With {.Text = "From Binary File..."}
        Me.ImportToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6})
        Me.ExportToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Export"}
        Me.ToolStripMenuItem7 = New ToolStripMenuItem With {.Text = "To Listing..."}
        Me.ToolStripMenuItem8 = New ToolStripMenuItem With {.Text = "To Memory..."}
        Me.ToolStripMenuItem9 = New ToolStripMenuItem With {.Text = "To Preview..."}
        Me.ToolStripMenuItem10 = New ToolStripMenuItem With {.Text = "To Binary File..."}
        Me.ExportToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
        Me.ToolStripSeparator2 = New ToolStripSeparator
        Me.PreviewToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Preview Sheet..."}
        Me.ToolStripSeparator8 = New ToolStripSeparator
        Me.CloseToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Close"}
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.NewToolStripMenuItem, Me.LoadToolStripMenuItem, Me.SaveToolStripMenuItem2, Me.ToolStripSeparator1, Me.ImportToolStripMenuItem, Me.ExportToolStripMenuItem, Me.ToolStripSeparator2, Me.PreviewToolStripMenuItem, Me.ToolStripSeparator8, Me.CloseToolStripMenuItem})

        Me.EditToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Edit"}
        Me.UndoToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Undo", .ShortcutKeys = Keys.Control Or Keys.Z}
        Me.RedoToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Redo", .ShortcutKeys = Keys.Control Or Keys.Y}
        Me.ToolStripSeparator5 = New ToolStripSeparator
        Me.InsertToolStripMenuItem1 = New ToolStripMenuItem With {.Text = "&Insert New Sprite"}
        Me.AfterCurrentToolStripMenuItem = New ToolStripMenuItem With {.Text = "After Current"}
        Me.BeforeCurrentToolStripMenuItem = New ToolStripMenuItem With {.Text = "Before Current"}
        Me.InsertToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {Me.AfterCurrentToolStripMenuItem, Me.BeforeCurrentToolStripMenuItem})
        Me.DeleteAllToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Delete All Sprites"}
        Me.ToolStripSeparator6 = New ToolStripSeparator
        Me.ReorderToolStripMenuItem = New ToolStripMenuItem With {.Text = "Re&order Sprites", .CheckOnClick = True}
        Me.ToolStripSeparator9 = New ToolStripSeparator
        Me.RangeOperationsToolStripMenuItem = New ToolStripMenuItem With {.Text = "Range &Operations..."}
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator5, Me.InsertToolStripMenuItem1, Me.DeleteAllToolStripMenuItem, Me.ToolStripSeparator6, Me.ReorderToolStripMenuItem, Me.ToolStripSeparator9, Me.RangeOperationsToolStripMenuItem})

        Me.ScratchPadToolStripMenuItem1 = New ToolStripMenuItem With {.Text = "&Scratch Pad"}
        Me.ItemToolStripMenuItem = New ToolStripMenuItem With {.Text = "Clear Selected Cell"}
        Me.CopyCellToolStripMenuItem = New ToolStripMenuItem With {.Text = "Copy Cell"}
        Me.ToolStripSeparator10 = New ToolStripSeparator
        Me.ClearScratchPadToolStripMenuItem = New ToolStripMenuItem With {.Text = "Clear Scratch Pad"}
        Me.GridToolStripMenuItem = New ToolStripMenuItem With {.Text = "Grid", .CheckOnClick = True}
        Me.ToolStripSeparator3 = New ToolStripSeparator
        Me.BackgroundColourToolStripMenuItem = New ToolStripMenuItem With {.Text = "Background Colour..."}
        Me.ToolStripSeparator4 = New ToolStripSeparator
        Me.AToolStripMenuItem = New ToolStripMenuItem With {.Text = "Sprite Background Image..."}
        Me.ScratchPadToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {Me.ItemToolStripMenuItem, Me.CopyCellToolStripMenuItem, Me.ToolStripSeparator10, Me.ClearScratchPadToolStripMenuItem, Me.GridToolStripMenuItem, Me.ToolStripSeparator3, Me.BackgroundColourToolStripMenuItem, Me.ToolStripSeparator4, Me.AToolStripMenuItem})

        Me.HelpToolStripMenuItem = New ToolStripMenuItem With {.Text = "&Help"}
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ScratchPadToolStripMenuItem1, Me.HelpToolStripMenuItem})

        Me.cmsFlipLR = New ContextMenuStrip(Me.components)
        Me.ToSpriteToolStripMenuItem = New ToolStripMenuItem With {.Text = "Flip to Sprite..."}
        Me.cmsFlipLR.Items.Add(Me.ToSpriteToolStripMenuItem)
        Me.cmsFlipUD = New ContextMenuStrip(Me.components)
        Me.ToSpriteToolStripMenuItem1 = New ToolStripMenuItem With {.Text = "Flip to Sprite..."}
        Me.cmsFlipUD.Items.Add(Me.ToSpriteToolStripMenuItem1)

        Me.TabControl1 = New TabControl With {.Location = New Point(4, 28), .Size = New Size(1000, 640)}
        Me.tbSpriteEditor = New TabPage With {.Text = "Sprite Editor", .UseVisualStyleBackColor = True}
        Me.tbScratchpad = New TabPage With {.Text = "Scratch Pad", .UseVisualStyleBackColor = True}
        Me.TabControl1.Controls.Add(Me.tbSpriteEditor)
        Me.TabControl1.Controls.Add(Me.tbScratchpad)

        '
        'Sprite editor tab: drawing area and slider
        '
        Me.pbSprite = New PictureBox With {.Location = New Point(8, 8), .Size = New Size(385, 337), .BorderStyle = BorderStyle.FixedSingle}
        Me.tbSprite = New TrackBar With {.Location = New Point(8, 352), .Size = New Size(385, 45), .Minimum = 1, .Maximum = 1, .Value = 1}
        Me.tbSpriteEditor.Controls.Add(Me.pbSprite)
        Me.tbSpriteEditor.Controls.Add(Me.tbSprite)

        'Navigation
        Me.GroupBox1 = New GroupBox With {.Text = "Sprite", .Location = New Point(405, 8), .Size = New Size(280, 140)}
        Me.btnFirst = New Button With {.Text = "|<", .Location = New Point(10, 20), .Size = New Size(40, 23)}
        Me.btnPrev = New Button With {.Text = "<", .Location = New Point(52, 20), .Size = New Size(40, 23)}
        Me.txtSpriteNo = New TextBox With {.Location = New Point(94, 21), .Size = New Size(90, 20), .ReadOnly = True, .TextAlign = HorizontalAlignment.Center}
        Me.btnNext = New Button With {.Text = ">", .Location = New Point(186, 20), .Size = New Size(40, 23)}
        Me.btnLast = New Button With {.Text = ">|", .Location = New Point(228, 20), .Size = New Size(40, 23)}
        Me.btnNewSprite = New Button With {.Text = "New", .Location = New Point(10, 50), .Size = New Size(75, 23)}
        Me.btnDelete = New Button With {.Text = "Delete", .Location = New Point(90, 50), .Size = New Size(75, 23)}
        Me.chkInclude = New CheckBox With {.Text = "Include", .Location = New Point(175, 53), .Size = New Size(95, 20)}
        Me.LblDescription = New Label With {.Text = "Description", .Location = New Point(8, 83), .AutoSize = True}
        Me.txtDescription = New TextBox With {.Location = New Point(80, 80), .Size = New Size(188, 20)}
        Me.lblLinks = New Label With {.Text = "Links", .Location = New Point(8, 110), .AutoSize = True}
        Me.txtLinks = New TextBox With {.Location = New Point(80, 107), .Size = New Size(188, 20)}
        Me.GroupBox1.Controls.AddRange(New Control() {Me.btnFirst, Me.btnPrev, Me.txtSpriteNo, Me.btnNext, Me.btnLast, Me.btnNewSprite, Me.btnDelete, Me.chkInclude, Me.LblDescription, Me.txtDescription, Me.lblLinks, Me.txtLinks})
        Me.tbSpriteEditor.Controls.Add(Me.GroupBox1)

        'Colours
        Me.GroupBoxColour = New GroupBox With {.Text = "Colour", .Location = New Point(405, 155), .Size = New Size(280, 125)}
        Me.chkMulti = New CheckBox With {.Text = "Multicolour", .Location = New Point(180, 18), .Size = New Size(95, 20)}
        Me.optBackgrnd = New RadioButton With {.Text = "Background (erase)", .Location = New Point(10, 18), .Size = New Size(160, 20)}
        Me.optSprite = New RadioButton With {.Text = "Sprite colour", .Location = New Point(10, 44), .Size = New Size(160, 20)}
        Me.optMC1 = New RadioButton With {.Text = "Multicolour 1", .Location = New Point(10, 70), .Size = New Size(160, 20)}
        Me.optMC2 = New RadioButton With {.Text = "Multicolour 2", .Location = New Point(10, 96), .Size = New Size(160, 20)}
        Me.PictureBox2 = New PictureBox With {.Location = New Point(180, 44), .Size = New Size(60, 20), .BorderStyle = BorderStyle.FixedSingle}
        Me.PictureBox3 = New PictureBox With {.Location = New Point(180, 70), .Size = New Size(60, 20), .BorderStyle = BorderStyle.FixedSingle}
        Me.PictureBox4 = New PictureBox With {.Location = New Point(180, 96), .Size = New Size(60, 20), .BorderStyle = BorderStyle.FixedSingle}
        Me.GroupBoxColour.Controls.AddRange(New Control() {Me.chkMulti, Me.optBackgrnd, Me.optSprite, Me.optMC1, Me.optMC2, Me.PictureBox2, Me.PictureBox3, Me.PictureBox4})
        Me.tbSpriteEditor.Controls.Add(Me.GroupBoxColour)

        'Edit buttons
        Me.btnShiftUp = New Button With {.Text = "Up", .Location = New Point(405, 288), .Size = New Size(66, 23)}
        Me.btnShiftDown = New Button With {.Text = "Down", .Location = New Point(476, 288), .Size = New Size(66, 23)}
        Me.btnShiftL = New Button With {.Text = "Left", .Location = New Point(547, 288), .Size = New Size(66, 23)}
        Me.btnShiftR = New Button With {.Text = "Right", .Location = New Point(618, 288), .Size = New Size(66, 23)}
        Me.btnFlipLR = New Button With {.Text = "Flip L/R", .Location = New Point(405, 316), .Size = New Size(66, 23), .ContextMenuStrip = Me.cmsFlipLR}
        Me.btnFlipUD = New Button With {.Text = "Flip U/D", .Location = New Point(476, 316), .Size = New Size(66, 23), .ContextMenuStrip = Me.cmsFlipUD}
        Me.btnInvert = New Button With {.Text = "Invert", .Location = New Point(547, 316), .Size = New Size(66, 23)}
        Me.btnClear = New Button With {.Text = "Clear", .Location = New Point(618, 316), .Size = New Size(66, 23)}
        Me.btnCopy = New Button With {.Text = "Copy", .Location = New Point(405, 344), .Size = New Size(66, 23)}
        Me.btnPaste = New Button With {.Text = "Paste", .Location = New Point(476, 344), .Size = New Size(66, 23)}
        Me.btnAddText = New Button With {.Text = "Add Text...", .Location = New Point(547, 344), .Size = New Size(137, 23)}
        Me.tbSpriteEditor.Controls.AddRange(New Control() {Me.btnShiftUp, Me.btnShiftDown, Me.btnShiftL, Me.btnShiftR, Me.btnFlipLR, Me.btnFlipUD, Me.btnInvert, Me.btnClear, Me.btnCopy, Me.btnPaste, Me.btnAddText})
        Me.ToolTip1.SetToolTip(Me.btnShiftUp, "Shift the sprite up")
        Me.ToolTip1.SetToolTip(Me.btnShiftDown, "Shift the sprite down")
        Me.ToolTip1.SetToolTip(Me.btnShiftL, "Shift the sprite left")
        Me.ToolTip1.SetToolTip(Me.btnShiftR, "Shift the sprite right")
        Me.ToolTip1.SetToolTip(Me.btnFlipLR, "Right-click to flip into another sprite")
        Me.ToolTip1.SetToolTip(Me.btnFlipUD, "Right-click to flip into another sprite")

        'Rotation
        Me.gbRotate = New GroupBox With {.Text = "Rotate", .Location = New Point(405, 375), .Size = New Size(280, 52)}
        Me.Label3 = New Label With {.Text = "Angle", .Location = New Point(10, 23), .AutoSize = True}
        Me.txtAngle = New TextBox With {.Text = "90", .Location = New Point(60, 20), .Size = New Size(60, 20)}
        Me.btnRotate = New Button With {.Text = "Rotate", .Location = New Point(130, 18), .Size = New Size(75, 23)}
        Me.gbRotate.Controls.AddRange(New Control() {Me.Label3, Me.txtAngle, Me.btnRotate})
        Me.tbSpriteEditor.Controls.Add(Me.gbRotate)

        'Preview
        Me.GroupBoxPreview = New GroupBox With {.Text = "Preview", .Location = New Point(695, 8), .Size = New Size(290, 130)}
        Me.lblPreview = New Label With {.Location = New Point(10, 20), .Size = New Size(96, 84), .AutoSize = False}
        Me.btnSetBackground = New Button With {.Text = "Background...", .Location = New Point(120, 18), .Size = New Size(100, 23)}
        Me.GroupBox2 = New GroupBox With {.Text = "Expand", .Location = New Point(120, 46), .Size = New Size(160, 70)}
        Me.chkExpandX = New CheckBox With {.Text = "Expand X", .Location = New Point(10, 18), .Size = New Size(140, 20)}
        Me.chkExpandY = New CheckBox With {.Text = "Expand Y", .Location = New Point(10, 42), .Size = New Size(140, 20)}
        Me.GroupBox2.Controls.AddRange(New Control() {Me.chkExpandX, Me.chkExpandY})
        Me.GroupBoxPreview.Controls.AddRange(New Control() {Me.lblPreview, Me.btnSetBackground, Me.GroupBox2})
        Me.tbSpriteEditor.Controls.Add(Me.GroupBoxPreview)

        'Animation
        Me.GroupBox3 = New GroupBox With {.Text = "Animation", .Location = New Point(695, 145), .Size = New Size(290, 160)}
        Me.Label1 = New Label With {.Text = "Start", .Location = New Point(10, 23), .AutoSize = True}
        Me.cboStartSprite = New ComboBox With {.Location = New Point(50, 20), .Size = New Size(60, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Label2 = New Label With {.Text = "End", .Location = New Point(125, 23), .AutoSize = True}
        Me.cboEndSprite = New ComboBox With {.Location = New Point(160, 20), .Size = New Size(60, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.tkbSpeed = New TrackBar With {.Location = New Point(10, 50), .Size = New Size(270, 45), .Minimum = 0, .Maximum = 9}
        Me.optLoop = New RadioButton With {.Text = "Loop", .Location = New Point(10, 105), .Size = New Size(60, 20), .Checked = True}
        Me.optPingPong = New RadioButton With {.Text = "Ping-pong", .Location = New Point(75, 105), .Size = New Size(90, 20)}
        Me.btnAnimate = New Button With {.Text = "Start", .Location = New Point(195, 103), .Size = New Size(75, 23)}
        Me.GroupBox3.Controls.AddRange(New Control() {Me.Label1, Me.cboStartSprite, Me.Label2, Me.cboEndSprite, Me.tkbSpeed, Me.optLoop, Me.optPingPong, Me.btnAnimate})
        Me.tbSpriteEditor.Controls.Add(Me.GroupBox3)

        ' Holds the generated text on its way to the listing or preview; never shown.
        Me.txtBuffer = New TextBox With {.Multiline = True, .Visible = False, .Location = New Point(695, 320), .Size = New Size(100, 40)}
        Me.tbSpriteEditor.Controls.Add(Me.txtBuffer)

        '
        'Scratch pad tab
        '
        Me.Panel2 = New Panel With {.Location = New Point(8, 8), .Size = New Size(600, 540), .AutoScroll = True, .BorderStyle = BorderStyle.FixedSingle}
        Me.pbPad = New PictureBox With {.Location = New Point(0, 0), .Size = New Size(576, 504), .AllowDrop = True}
        Me.Panel2.Controls.Add(Me.pbPad)
        Me.Label6 = New Label With {.Text = "Magnification", .Location = New Point(8, 557), .AutoSize = True}
        Me.cboMagnification = New ComboBox With {.Location = New Point(90, 554), .Size = New Size(60, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.cboMagnification.Items.AddRange(New Object() {"1x", "2x", "3x"})
        Me.lblStatus = New Label With {.Location = New Point(8, 584), .Size = New Size(600, 20)}
        Me.tbScratchpad.Controls.AddRange(New Control() {Me.Panel2, Me.Label6, Me.cboMagnification, Me.lblStatus})

        'Sprites strip
        Me.GroupBox6 = New GroupBox With {.Text = "Sprites", .Location = New Point(615, 8), .Size = New Size(370, 200)}
        Me.Panel1 = New Panel With {.Location = New Point(8, 18), .Size = New Size(354, 150), .AutoScroll = True, .BorderStyle = BorderStyle.FixedSingle}
        Me.pbSpriteSource = New PictureBox With {.Location = New Point(0, 0), .Size = New Size(330, 100)}
        Me.Panel1.Controls.Add(Me.pbSpriteSource)
        Me.optOneX = New RadioButton With {.Text = "1X", .Location = New Point(10, 173), .Size = New Size(50, 20)}
        Me.optTwoX = New RadioButton With {.Text = "2X", .Location = New Point(65, 173), .Size = New Size(50, 20), .Checked = True}
        Me.GroupBox6.Controls.AddRange(New Control() {Me.Panel1, Me.optOneX, Me.optTwoX})
        Me.tbScratchpad.Controls.Add(Me.GroupBox6)

        'Layers of the selected cell
        Me.GroupBox4 = New GroupBox With {.Text = "Layers", .Location = New Point(615, 215), .Size = New Size(370, 200)}
        Me.Label4 = New Label With {.Text = "Layers of the selected cell (first on top)", .Location = New Point(8, 18), .AutoSize = True}
        Me.lbPriority = New ListBox With {.Location = New Point(8, 38), .Size = New Size(180, 150)}
        Me.btnMoveUp = New Button With {.Text = "Move Up", .Location = New Point(195, 38), .Size = New Size(80, 23)}
        Me.btnMoveDown = New Button With {.Text = "Move Down", .Location = New Point(195, 64), .Size = New Size(80, 23)}
        Me.btnRemove = New Button With {.Text = "Remove", .Location = New Point(195, 90), .Size = New Size(80, 23)}
        Me.btnExpX = New Button With {.Text = "Expand X", .Location = New Point(195, 116), .Size = New Size(80, 23)}
        Me.btnExpY = New Button With {.Text = "Expand Y", .Location = New Point(195, 142), .Size = New Size(80, 23)}
        Me.btnSPColour = New Button With {.Text = "Colour...", .Location = New Point(280, 38), .Size = New Size(80, 23)}
        Me.btnSPFlipLR = New Button With {.Text = "Flip L/R", .Location = New Point(280, 64), .Size = New Size(80, 23)}
        Me.btnSPFlipUD = New Button With {.Text = "Flip U/D", .Location = New Point(280, 90), .Size = New Size(80, 23)}
        Me.btnSPInvert = New Button With {.Text = "Invert", .Location = New Point(280, 116), .Size = New Size(80, 23)}
        Me.GroupBox4.Controls.AddRange(New Control() {Me.Label4, Me.lbPriority, Me.btnMoveUp, Me.btnMoveDown, Me.btnRemove, Me.btnExpX, Me.btnExpY, Me.btnSPColour, Me.btnSPFlipLR, Me.btnSPFlipUD, Me.btnSPInvert})
        Me.tbScratchpad.Controls.Add(Me.GroupBox4)

        'Position of the selected layer
        Me.GroupBox5 = New GroupBox With {.Text = "Position", .Location = New Point(615, 420), .Size = New Size(370, 105)}
        Me.btnUp = New Button With {.Text = "Up", .Location = New Point(70, 18), .Size = New Size(60, 23)}
        Me.btnLeft = New Button With {.Text = "Left", .Location = New Point(8, 44), .Size = New Size(60, 23)}
        Me.btnReset = New Button With {.Text = "Reset", .Location = New Point(70, 44), .Size = New Size(60, 23)}
        Me.btnRight = New Button With {.Text = "Right", .Location = New Point(132, 44), .Size = New Size(60, 23)}
        Me.btnDown = New Button With {.Text = "Down", .Location = New Point(70, 70), .Size = New Size(60, 23)}
        Me.btnResetAll = New Button With {.Text = "Reset All", .Location = New Point(205, 44), .Size = New Size(75, 23)}
        Me.lblXOffset = New Label With {.Text = "X: 0", .Location = New Point(290, 30), .AutoSize = True}
        Me.lblYOffset = New Label With {.Text = "Y: 0", .Location = New Point(290, 56), .AutoSize = True}
        Me.GroupBox5.Controls.AddRange(New Control() {Me.btnUp, Me.btnLeft, Me.btnReset, Me.btnRight, Me.btnDown, Me.btnResetAll, Me.lblXOffset, Me.lblYOffset})
        Me.tbScratchpad.Controls.Add(Me.GroupBox5)

        '
        'Buttons
        '
        Me.btnHelp = New Button With {.Text = "Help", .Location = New Point(848, 674), .Size = New Size(75, 23)}
        Me.OK_Button = New Button With {.Text = "Close", .Location = New Point(929, 674), .Size = New Size(75, 23)}

        '
        'Timer1
        '
        Me.Timer1.Interval = 500

        '
        'dlgSpriteEdit
        '
        Me.ClientSize = New Size(1010, 705)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.KeyPreview = True
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "dlgSpriteEdit"
        Me.Text = "Sprite Editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
