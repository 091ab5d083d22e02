Partial Class frmScreenDesigner
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScreenDesigner))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgChars = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStripTools = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.QuickSelectKeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key9ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadCharacterSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportBASICToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportPBASICToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportAssemblerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsGraphicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportRawToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportCharpadFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FillToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecolourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReplaceToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShiftUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShiftDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShiftRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShiftLeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConvertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToSingleColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToMulticolourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReverseGraphicsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlashToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnderlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StencilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SingleColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MulticolourToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtendedColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportScratchpadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemDigitiser = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PathToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseFunctionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.GenerateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TranslateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.SubdivideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColoursToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetCharacterColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetColour2ColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetColour3ColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetBackgroundColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetBorderColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecolourToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowCharColoursToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuickChangeIsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Background1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Background2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CharacterColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapBackgroundToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapCharacterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ECMColoursToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetCharacterColourToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetD021ColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetD022ColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetD023ColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetD024ColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetBorderColourToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.PathNodeColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkMulticolour = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnConfigureBoxes = New System.Windows.Forms.Button()
        Me.optBoxes = New System.Windows.Forms.RadioButton()
        Me.optChars = New System.Windows.Forms.RadioButton()
        Me.optLines = New System.Windows.Forms.RadioButton()
        Me.optPath = New System.Windows.Forms.RadioButton()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.optRecolour = New System.Windows.Forms.RadioButton()
        Me.optSelection = New System.Windows.Forms.RadioButton()
        Me.optDraw = New System.Windows.Forms.RadioButton()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pbColour11 = New System.Windows.Forms.PictureBox()
        Me.pbColour10 = New System.Windows.Forms.PictureBox()
        Me.pbColour01 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pbColour00 = New System.Windows.Forms.PictureBox()
        Me.gbExtendedColour = New System.Windows.Forms.GroupBox()
        Me.pbECMCharColour = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.optD024 = New System.Windows.Forms.RadioButton()
        Me.optD023 = New System.Windows.Forms.RadioButton()
        Me.optD022 = New System.Windows.Forms.RadioButton()
        Me.optD021 = New System.Windows.Forms.RadioButton()
        Me.pbECMD024 = New System.Windows.Forms.PictureBox()
        Me.pbECMD023 = New System.Windows.Forms.PictureBox()
        Me.pbECMD022 = New System.Windows.Forms.PictureBox()
        Me.pbECMD021 = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tbScreen = New System.Windows.Forms.TrackBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblScreen = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.optSet1 = New System.Windows.Forms.RadioButton()
        Me.optSet2 = New System.Windows.Forms.RadioButton()
        Me.chkUnderline = New System.Windows.Forms.CheckBox()
        Me.chkHoldFlash = New System.Windows.Forms.CheckBox()
        Me.chkFlashing = New System.Windows.Forms.CheckBox()
        Me.tbChars = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblCharSet = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.optLayout2 = New System.Windows.Forms.RadioButton()
        Me.optLayout1 = New System.Windows.Forms.RadioButton()
        Me.pbKeyMap = New System.Windows.Forms.PictureBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.chkUseQuickSelect = New System.Windows.Forms.CheckBox()
        Me.dgQuickSelect = New System.Windows.Forms.DataGridView()
        Me.chkReverse = New System.Windows.Forms.CheckBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddPointAfterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeletePointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMSSelection = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.FillToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReverseGraphicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrFlash = New System.Windows.Forms.Timer(Me.components)
        Me.cmsSelectionMode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImportScrachPadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblScreenMode = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblBorder = New System.Windows.Forms.Label()
        Me.WindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BringToFrontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.dgChars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripTools.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pbColour11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColour10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColour01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColour00, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbExtendedColour.SuspendLayout()
        CType(Me.pbECMCharColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbECMD024, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbECMD023, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbECMD022, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbECMD021, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.tbScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.tbChars.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.pbKeyMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgQuickSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.CMSSelection.SuspendLayout()
        Me.cmsSelectionMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgChars
        '
        Me.dgChars.AllowUserToAddRows = False
        Me.dgChars.AllowUserToDeleteRows = False
        Me.dgChars.AllowUserToResizeColumns = False
        Me.dgChars.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgChars.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgChars.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgChars.ContextMenuStrip = Me.ContextMenuStripTools
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgChars.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgChars.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgChars.Location = New System.Drawing.Point(4, 23)
        Me.dgChars.MultiSelect = False
        Me.dgChars.Name = "dgChars"
        Me.dgChars.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgChars.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgChars.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgChars.Size = New System.Drawing.Size(331, 304)
        Me.dgChars.TabIndex = 43
        '
        'ContextMenuStripTools
        '
        Me.ContextMenuStripTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuickSelectKeyToolStripMenuItem})
        Me.ContextMenuStripTools.Name = "ContextMenuStripTools"
        Me.ContextMenuStripTools.Size = New System.Drawing.Size(161, 26)
        '
        'QuickSelectKeyToolStripMenuItem
        '
        Me.QuickSelectKeyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Key1ToolStripMenuItem, Me.Key2ToolStripMenuItem, Me.Key3ToolStripMenuItem, Me.Key4ToolStripMenuItem, Me.Key5ToolStripMenuItem, Me.Key6ToolStripMenuItem, Me.Key7ToolStripMenuItem, Me.Key8ToolStripMenuItem, Me.Key9ToolStripMenuItem})
        Me.QuickSelectKeyToolStripMenuItem.Name = "QuickSelectKeyToolStripMenuItem"
        Me.QuickSelectKeyToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.QuickSelectKeyToolStripMenuItem.Text = "Quick Select key"
        '
        'Key1ToolStripMenuItem
        '
        Me.Key1ToolStripMenuItem.Name = "Key1ToolStripMenuItem"
        Me.Key1ToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.Key1ToolStripMenuItem.Text = "Key 1"
        '
        'Key2ToolStripMenuItem
        '
        Me.Key2ToolStripMenuItem.Name = "Key2ToolStripMenuItem"
        Me.Key2ToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.Key2ToolStripMenuItem.Text = "Key 2"
        '
        'Key3ToolStripMenuItem
        '
        Me.Key3ToolStripMenuItem.Name = "Key3ToolStripMenuItem"
        Me.Key3ToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.Key3ToolStripMenuItem.Text = "Key 3"
        '
        'Key4ToolStripMenuItem
        '
        Me.Key4ToolStripMenuItem.Name = "Key4ToolStripMenuItem"
        Me.Key4ToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.Key4ToolStripMenuItem.Text = "Key 4"
        '
        'Key5ToolStripMenuItem
        '
        Me.Key5ToolStripMenuItem.Name = "Key5ToolStripMenuItem"
        Me.Key5ToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.Key5ToolStripMenuItem.Text = "Key 5"
        '
        'Key6ToolStripMenuItem
        '
        Me.Key6ToolStripMenuItem.Name = "Key6ToolStripMenuItem"
        Me.Key6ToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.Key6ToolStripMenuItem.Text = "Key 6"
        '
        'Key7ToolStripMenuItem
        '
        Me.Key7ToolStripMenuItem.Name = "Key7ToolStripMenuItem"
        Me.Key7ToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.Key7ToolStripMenuItem.Text = "Key 7"
        '
        'Key8ToolStripMenuItem
        '
        Me.Key8ToolStripMenuItem.Name = "Key8ToolStripMenuItem"
        Me.Key8ToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.Key8ToolStripMenuItem.Text = "Key 8"
        '
        'Key9ToolStripMenuItem
        '
        Me.Key9ToolStripMenuItem.Name = "Key9ToolStripMenuItem"
        Me.Key9ToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.Key9ToolStripMenuItem.Text = "Key 9"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem1, Me.SelectToolStripMenuItem, Me.ScreenToolStripMenuItem, Me.PathToolStripMenuItem1, Me.ColoursToolStripMenuItem, Me.ECMColoursToolStripMenuItem, Me.WindowsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(872, 24)
        Me.MenuStrip1.TabIndex = 44
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadCharacterSetToolStripMenuItem, Me.ToolStripSeparator1, Me.ExportBASICToolStripMenuItem, Me.ExportPBASICToolStripMenuItem, Me.ExportAssemblerToolStripMenuItem, Me.SaveAsGraphicToolStripMenuItem, Me.ExportRawToolStripMenuItem, Me.ToolStripSeparator22, Me.ImportCharpadFileToolStripMenuItem, Me.ToolStripSeparator6, Me.SaveToolStripMenuItem, Me.ToolStripSeparator19, Me.ExToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'LoadCharacterSetToolStripMenuItem
        '
        Me.LoadCharacterSetToolStripMenuItem.Image = My.Resources.Resources.openHS
        Me.LoadCharacterSetToolStripMenuItem.Name = "LoadCharacterSetToolStripMenuItem"
        Me.LoadCharacterSetToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.LoadCharacterSetToolStripMenuItem.Text = "Load character set..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(176, 6)
        '
        'ExportBASICToolStripMenuItem
        '
        Me.ExportBASICToolStripMenuItem.Image = CType(resources.GetObject("ExportBASICToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportBASICToolStripMenuItem.Name = "ExportBASICToolStripMenuItem"
        Me.ExportBASICToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ExportBASICToolStripMenuItem.Text = "Export BASIC"
        '
        'ExportPBASICToolStripMenuItem
        '
        Me.ExportPBASICToolStripMenuItem.Name = "ExportPBASICToolStripMenuItem"
        Me.ExportPBASICToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ExportPBASICToolStripMenuItem.Text = "Export pBASIC"
        '
        'ExportAssemblerToolStripMenuItem
        '
        Me.ExportAssemblerToolStripMenuItem.Image = CType(resources.GetObject("ExportAssemblerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportAssemblerToolStripMenuItem.Name = "ExportAssemblerToolStripMenuItem"
        Me.ExportAssemblerToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ExportAssemblerToolStripMenuItem.Text = "Export Assembler"
        '
        'SaveAsGraphicToolStripMenuItem
        '
        Me.SaveAsGraphicToolStripMenuItem.Name = "SaveAsGraphicToolStripMenuItem"
        Me.SaveAsGraphicToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.SaveAsGraphicToolStripMenuItem.Text = "Export as Graphic"
        '
        'ExportRawToolStripMenuItem
        '
        Me.ExportRawToolStripMenuItem.Name = "ExportRawToolStripMenuItem"
        Me.ExportRawToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ExportRawToolStripMenuItem.Text = "Export Raw"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(176, 6)
        '
        'ImportCharpadFileToolStripMenuItem
        '
        Me.ImportCharpadFileToolStripMenuItem.Name = "ImportCharpadFileToolStripMenuItem"
        Me.ImportCharpadFileToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ImportCharpadFileToolStripMenuItem.Text = "Import from file..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(176, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = My.Resources.Resources.saveHS
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(176, 6)
        '
        'ExToolStripMenuItem
        '
        Me.ExToolStripMenuItem.Name = "ExToolStripMenuItem"
        Me.ExToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ExToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem1
        '
        Me.EditToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem})
        Me.EditToolStripMenuItem1.Name = "EditToolStripMenuItem1"
        Me.EditToolStripMenuItem1.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem1.Text = "Edit"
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
        'SelectToolStripMenuItem
        '
        Me.SelectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator3, Me.FillToolStripMenuItem1, Me.ClearToolStripMenuItem1, Me.RecolourToolStripMenuItem, Me.ToolStripSeparator18, Me.ReplaceToolStripMenuItem1, Me.ToolStripSeparator7, Me.ShiftUpToolStripMenuItem, Me.ShiftDownToolStripMenuItem, Me.ShiftRightToolStripMenuItem, Me.ShiftLeftToolStripMenuItem, Me.ToolStripSeparator28, Me.ConvertToolStripMenuItem, Me.ToolStripSeparator16, Me.ReverseGraphicsToolStripMenuItem, Me.FlashToolStripMenuItem, Me.UnderlineToolStripMenuItem})
        Me.SelectToolStripMenuItem.Name = "SelectToolStripMenuItem"
        Me.SelectToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.SelectToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.SelectToolStripMenuItem.Text = "Selection"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = My.Resources.Resources.CutHS
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = My.Resources.Resources.CopyHS
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = My.Resources.Resources.PasteHS
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(194, 6)
        '
        'FillToolStripMenuItem1
        '
        Me.FillToolStripMenuItem1.Name = "FillToolStripMenuItem1"
        Me.FillToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.FillToolStripMenuItem1.Text = "Fill"
        '
        'ClearToolStripMenuItem1
        '
        Me.ClearToolStripMenuItem1.Name = "ClearToolStripMenuItem1"
        Me.ClearToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.ClearToolStripMenuItem1.Text = "Clear"
        '
        'RecolourToolStripMenuItem
        '
        Me.RecolourToolStripMenuItem.Name = "RecolourToolStripMenuItem"
        Me.RecolourToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RecolourToolStripMenuItem.Text = "Re-colour"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(194, 6)
        '
        'ReplaceToolStripMenuItem1
        '
        Me.ReplaceToolStripMenuItem1.Name = "ReplaceToolStripMenuItem1"
        Me.ReplaceToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.ReplaceToolStripMenuItem1.Text = "Replace..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(194, 6)
        '
        'ShiftUpToolStripMenuItem
        '
        Me.ShiftUpToolStripMenuItem.Name = "ShiftUpToolStripMenuItem"
        Me.ShiftUpToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.ShiftUpToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up), System.Windows.Forms.Keys)
        Me.ShiftUpToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ShiftUpToolStripMenuItem.Text = "Shift Up"
        '
        'ShiftDownToolStripMenuItem
        '
        Me.ShiftDownToolStripMenuItem.Name = "ShiftDownToolStripMenuItem"
        Me.ShiftDownToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys)
        Me.ShiftDownToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ShiftDownToolStripMenuItem.Text = "Shift Down"
        '
        'ShiftRightToolStripMenuItem
        '
        Me.ShiftRightToolStripMenuItem.Name = "ShiftRightToolStripMenuItem"
        Me.ShiftRightToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.ShiftRightToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ShiftRightToolStripMenuItem.Text = "Shift Right"
        '
        'ShiftLeftToolStripMenuItem
        '
        Me.ShiftLeftToolStripMenuItem.Name = "ShiftLeftToolStripMenuItem"
        Me.ShiftLeftToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.ShiftLeftToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ShiftLeftToolStripMenuItem.Text = "Shift Left"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(194, 6)
        '
        'ConvertToolStripMenuItem
        '
        Me.ConvertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToSingleColourToolStripMenuItem, Me.ToMulticolourToolStripMenuItem})
        Me.ConvertToolStripMenuItem.Name = "ConvertToolStripMenuItem"
        Me.ConvertToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ConvertToolStripMenuItem.Text = "Convert"
        '
        'ToSingleColourToolStripMenuItem
        '
        Me.ToSingleColourToolStripMenuItem.Name = "ToSingleColourToolStripMenuItem"
        Me.ToSingleColourToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.ToSingleColourToolStripMenuItem.Text = "To single colour"
        '
        'ToMulticolourToolStripMenuItem
        '
        Me.ToMulticolourToolStripMenuItem.Name = "ToMulticolourToolStripMenuItem"
        Me.ToMulticolourToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.ToMulticolourToolStripMenuItem.Text = "To multicolour"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(194, 6)
        '
        'ReverseGraphicsToolStripMenuItem
        '
        Me.ReverseGraphicsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnToolStripMenuItem2, Me.OffToolStripMenuItem2})
        Me.ReverseGraphicsToolStripMenuItem.Name = "ReverseGraphicsToolStripMenuItem"
        Me.ReverseGraphicsToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ReverseGraphicsToolStripMenuItem.Text = "Reverse"
        '
        'OnToolStripMenuItem2
        '
        Me.OnToolStripMenuItem2.Name = "OnToolStripMenuItem2"
        Me.OnToolStripMenuItem2.Size = New System.Drawing.Size(91, 22)
        Me.OnToolStripMenuItem2.Text = "On"
        '
        'OffToolStripMenuItem2
        '
        Me.OffToolStripMenuItem2.Name = "OffToolStripMenuItem2"
        Me.OffToolStripMenuItem2.Size = New System.Drawing.Size(91, 22)
        Me.OffToolStripMenuItem2.Text = "Off"
        '
        'FlashToolStripMenuItem
        '
        Me.FlashToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnToolStripMenuItem, Me.OffToolStripMenuItem})
        Me.FlashToolStripMenuItem.Name = "FlashToolStripMenuItem"
        Me.FlashToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.FlashToolStripMenuItem.Text = "Flash"
        '
        'OnToolStripMenuItem
        '
        Me.OnToolStripMenuItem.Name = "OnToolStripMenuItem"
        Me.OnToolStripMenuItem.Size = New System.Drawing.Size(91, 22)
        Me.OnToolStripMenuItem.Text = "On"
        '
        'OffToolStripMenuItem
        '
        Me.OffToolStripMenuItem.Name = "OffToolStripMenuItem"
        Me.OffToolStripMenuItem.Size = New System.Drawing.Size(91, 22)
        Me.OffToolStripMenuItem.Text = "Off"
        '
        'UnderlineToolStripMenuItem
        '
        Me.UnderlineToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnToolStripMenuItem1, Me.OffToolStripMenuItem1})
        Me.UnderlineToolStripMenuItem.Name = "UnderlineToolStripMenuItem"
        Me.UnderlineToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.UnderlineToolStripMenuItem.Text = "Underline"
        '
        'OnToolStripMenuItem1
        '
        Me.OnToolStripMenuItem1.Name = "OnToolStripMenuItem1"
        Me.OnToolStripMenuItem1.Size = New System.Drawing.Size(91, 22)
        Me.OnToolStripMenuItem1.Text = "On"
        '
        'OffToolStripMenuItem1
        '
        Me.OffToolStripMenuItem1.Name = "OffToolStripMenuItem1"
        Me.OffToolStripMenuItem1.Size = New System.Drawing.Size(91, 22)
        Me.OffToolStripMenuItem1.Text = "Off"
        '
        'ScreenToolStripMenuItem
        '
        Me.ScreenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewToolStripMenuItem, Me.FillToolStripMenuItem, Me.ClearToolStripMenuItem, Me.ToolStripSeparator17, Me.CopyToolStripMenuItem2, Me.PasteToolStripMenuItem2, Me.ToolStripSeparator24, Me.ReplaceToolStripMenuItem, Me.ToolStripSeparator2, Me.DeleteToolStripMenuItem, Me.DeleteAllToolStripMenuItem, Me.ToolStripSeparator5, Me.ShowGridToolStripMenuItem, Me.PathToolStripMenuItem, Me.BorderToolStripMenuItem, Me.StencilToolStripMenuItem, Me.ToolStripSeparator4, Me.ModeToolStripMenuItem, Me.ToolStripSeparator20, Me.SetSizeToolStripMenuItem, Me.ColumnsToolStripMenuItem, Me.ToolStripSeparator21, Me.ImportScratchpadToolStripMenuItem, Me.ToolStripSeparator26, Me.ToolStripMenuItemDigitiser, Me.ToolStripSeparator27, Me.OptionsToolStripMenuItem})
        Me.ScreenToolStripMenuItem.Name = "ScreenToolStripMenuItem"
        Me.ScreenToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.ScreenToolStripMenuItem.Text = "Screen"
        '
        'AddNewToolStripMenuItem
        '
        Me.AddNewToolStripMenuItem.Name = "AddNewToolStripMenuItem"
        Me.AddNewToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.AddNewToolStripMenuItem.Text = "Add New"
        '
        'FillToolStripMenuItem
        '
        Me.FillToolStripMenuItem.Name = "FillToolStripMenuItem"
        Me.FillToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.FillToolStripMenuItem.Text = "Fill"
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(171, 6)
        '
        'CopyToolStripMenuItem2
        '
        Me.CopyToolStripMenuItem2.Name = "CopyToolStripMenuItem2"
        Me.CopyToolStripMenuItem2.Size = New System.Drawing.Size(174, 22)
        Me.CopyToolStripMenuItem2.Text = "Copy"
        '
        'PasteToolStripMenuItem2
        '
        Me.PasteToolStripMenuItem2.Name = "PasteToolStripMenuItem2"
        Me.PasteToolStripMenuItem2.Size = New System.Drawing.Size(174, 22)
        Me.PasteToolStripMenuItem2.Text = "Paste"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(171, 6)
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(171, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'DeleteAllToolStripMenuItem
        '
        Me.DeleteAllToolStripMenuItem.Name = "DeleteAllToolStripMenuItem"
        Me.DeleteAllToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.DeleteAllToolStripMenuItem.Text = "Delete All"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(171, 6)
        '
        'ShowGridToolStripMenuItem
        '
        Me.ShowGridToolStripMenuItem.Checked = True
        Me.ShowGridToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowGridToolStripMenuItem.Name = "ShowGridToolStripMenuItem"
        Me.ShowGridToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ShowGridToolStripMenuItem.Text = "Grid"
        '
        'PathToolStripMenuItem
        '
        Me.PathToolStripMenuItem.Checked = True
        Me.PathToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PathToolStripMenuItem.Name = "PathToolStripMenuItem"
        Me.PathToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.PathToolStripMenuItem.Text = "Path"
        '
        'BorderToolStripMenuItem
        '
        Me.BorderToolStripMenuItem.Checked = True
        Me.BorderToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BorderToolStripMenuItem.Name = "BorderToolStripMenuItem"
        Me.BorderToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.BorderToolStripMenuItem.Text = "Border"
        '
        'StencilToolStripMenuItem
        '
        Me.StencilToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowToolStripMenuItem, Me.LoadToolStripMenuItem})
        Me.StencilToolStripMenuItem.Name = "StencilToolStripMenuItem"
        Me.StencilToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.StencilToolStripMenuItem.Text = "Stencil"
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.Enabled = False
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        Me.ShowToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.ShowToolStripMenuItem.Text = "Show"
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.LoadToolStripMenuItem.Text = "Load..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(171, 6)
        '
        'ModeToolStripMenuItem
        '
        Me.ModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SingleColourToolStripMenuItem, Me.MulticolourToolStripMenuItem1, Me.ExtendedColourToolStripMenuItem})
        Me.ModeToolStripMenuItem.Name = "ModeToolStripMenuItem"
        Me.ModeToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ModeToolStripMenuItem.Text = "Mode"
        '
        'SingleColourToolStripMenuItem
        '
        Me.SingleColourToolStripMenuItem.Name = "SingleColourToolStripMenuItem"
        Me.SingleColourToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SingleColourToolStripMenuItem.Text = "Single colour"
        '
        'MulticolourToolStripMenuItem1
        '
        Me.MulticolourToolStripMenuItem1.Name = "MulticolourToolStripMenuItem1"
        Me.MulticolourToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.MulticolourToolStripMenuItem1.Text = "Multi-colour"
        '
        'ExtendedColourToolStripMenuItem
        '
        Me.ExtendedColourToolStripMenuItem.Name = "ExtendedColourToolStripMenuItem"
        Me.ExtendedColourToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ExtendedColourToolStripMenuItem.Text = "Extended colour"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(171, 6)
        '
        'SetSizeToolStripMenuItem
        '
        Me.SetSizeToolStripMenuItem.Name = "SetSizeToolStripMenuItem"
        Me.SetSizeToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.SetSizeToolStripMenuItem.Text = "Set Size..."
        Me.SetSizeToolStripMenuItem.Visible = False
        '
        'ColumnsToolStripMenuItem
        '
        Me.ColumnsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.ColumnsToolStripMenuItem.Enabled = False
        Me.ColumnsToolStripMenuItem.Name = "ColumnsToolStripMenuItem"
        Me.ColumnsToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ColumnsToolStripMenuItem.Text = "Columns"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(86, 22)
        Me.ToolStripMenuItem2.Text = "40"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(86, 22)
        Me.ToolStripMenuItem3.Text = "80"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(171, 6)
        '
        'ImportScratchpadToolStripMenuItem
        '
        Me.ImportScratchpadToolStripMenuItem.Enabled = False
        Me.ImportScratchpadToolStripMenuItem.Name = "ImportScratchpadToolStripMenuItem"
        Me.ImportScratchpadToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ImportScratchpadToolStripMenuItem.Text = "Import scratch pad"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(171, 6)
        '
        'ToolStripMenuItemDigitiser
        '
        Me.ToolStripMenuItemDigitiser.Name = "ToolStripMenuItemDigitiser"
        Me.ToolStripMenuItemDigitiser.Size = New System.Drawing.Size(174, 22)
        Me.ToolStripMenuItemDigitiser.Text = "Digitiser..."
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(171, 6)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.OptionsToolStripMenuItem.Text = "Options..."
        '
        'PathToolStripMenuItem1
        '
        Me.PathToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UseFunctionToolStripMenuItem, Me.ToolStripSeparator10, Me.GenerateToolStripMenuItem, Me.TestToolStripMenuItem, Me.TranslateToolStripMenuItem, Me.ToolStripSeparator11, Me.ShowOrderToolStripMenuItem, Me.ToolStripSeparator14, Me.SubdivideToolStripMenuItem, Me.ToolStripSeparator13, Me.ClearToolStripMenuItem2})
        Me.PathToolStripMenuItem1.Name = "PathToolStripMenuItem1"
        Me.PathToolStripMenuItem1.Size = New System.Drawing.Size(43, 20)
        Me.PathToolStripMenuItem1.Text = "Path"
        '
        'UseFunctionToolStripMenuItem
        '
        Me.UseFunctionToolStripMenuItem.Image = CType(resources.GetObject("UseFunctionToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UseFunctionToolStripMenuItem.Name = "UseFunctionToolStripMenuItem"
        Me.UseFunctionToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.UseFunctionToolStripMenuItem.Text = "Use function..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(186, 6)
        '
        'GenerateToolStripMenuItem
        '
        Me.GenerateToolStripMenuItem.Image = My.Resources.Resources.GenBASICLoader
        Me.GenerateToolStripMenuItem.Name = "GenerateToolStripMenuItem"
        Me.GenerateToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.GenerateToolStripMenuItem.Text = "Generate..."
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Image = My.Resources.Resources.CodeSnippet
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.TestToolStripMenuItem.Text = "Convert to Characters"
        '
        'TranslateToolStripMenuItem
        '
        Me.TranslateToolStripMenuItem.Name = "TranslateToolStripMenuItem"
        Me.TranslateToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.TranslateToolStripMenuItem.Text = "Translate..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(186, 6)
        '
        'ShowOrderToolStripMenuItem
        '
        Me.ShowOrderToolStripMenuItem.Image = CType(resources.GetObject("ShowOrderToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowOrderToolStripMenuItem.Name = "ShowOrderToolStripMenuItem"
        Me.ShowOrderToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ShowOrderToolStripMenuItem.Text = "Show order"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(186, 6)
        '
        'SubdivideToolStripMenuItem
        '
        Me.SubdivideToolStripMenuItem.Image = CType(resources.GetObject("SubdivideToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SubdivideToolStripMenuItem.Name = "SubdivideToolStripMenuItem"
        Me.SubdivideToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.SubdivideToolStripMenuItem.Text = "Subdivide"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(186, 6)
        '
        'ClearToolStripMenuItem2
        '
        Me.ClearToolStripMenuItem2.Image = My.Resources.Resources.DeleteHS
        Me.ClearToolStripMenuItem2.Name = "ClearToolStripMenuItem2"
        Me.ClearToolStripMenuItem2.Size = New System.Drawing.Size(189, 22)
        Me.ClearToolStripMenuItem2.Text = "Clear"
        '
        'ColoursToolStripMenuItem
        '
        Me.ColoursToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetCharacterColourToolStripMenuItem, Me.SetColour2ColourToolStripMenuItem, Me.SetColour3ColourToolStripMenuItem, Me.SetBackgroundColourToolStripMenuItem, Me.SetBorderColourToolStripMenuItem, Me.ToolStripSeparator15, Me.ColourToolStripMenuItem, Me.ToolStripSeparator29, Me.RecolourToolStripMenuItem1, Me.ToolStripSeparator25, Me.QuickChangeIsToolStripMenuItem, Me.MapToolStripMenuItem})
        Me.ColoursToolStripMenuItem.Name = "ColoursToolStripMenuItem"
        Me.ColoursToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.ColoursToolStripMenuItem.Text = "Colours"
        '
        'SetCharacterColourToolStripMenuItem
        '
        Me.SetCharacterColourToolStripMenuItem.Name = "SetCharacterColourToolStripMenuItem"
        Me.SetCharacterColourToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SetCharacterColourToolStripMenuItem.Text = "Set Character Colour..."
        Me.SetCharacterColourToolStripMenuItem.Visible = False
        '
        'SetColour2ColourToolStripMenuItem
        '
        Me.SetColour2ColourToolStripMenuItem.Name = "SetColour2ColourToolStripMenuItem"
        Me.SetColour2ColourToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SetColour2ColourToolStripMenuItem.Text = "Set Colour 2 Colour..."
        Me.SetColour2ColourToolStripMenuItem.Visible = False
        '
        'SetColour3ColourToolStripMenuItem
        '
        Me.SetColour3ColourToolStripMenuItem.Name = "SetColour3ColourToolStripMenuItem"
        Me.SetColour3ColourToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SetColour3ColourToolStripMenuItem.Text = "Set Colour 3 Colour..."
        Me.SetColour3ColourToolStripMenuItem.Visible = False
        '
        'SetBackgroundColourToolStripMenuItem
        '
        Me.SetBackgroundColourToolStripMenuItem.Name = "SetBackgroundColourToolStripMenuItem"
        Me.SetBackgroundColourToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SetBackgroundColourToolStripMenuItem.Text = "Set Background Colour..."
        '
        'SetBorderColourToolStripMenuItem
        '
        Me.SetBorderColourToolStripMenuItem.Name = "SetBorderColourToolStripMenuItem"
        Me.SetBorderColourToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SetBorderColourToolStripMenuItem.Text = "Set Border Colour..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(202, 6)
        '
        'ColourToolStripMenuItem
        '
        Me.ColourToolStripMenuItem.Name = "ColourToolStripMenuItem"
        Me.ColourToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ColourToolStripMenuItem.Text = "Path / Node Colour..."
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(202, 6)
        '
        'RecolourToolStripMenuItem1
        '
        Me.RecolourToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowCharColoursToolStripMenuItem, Me.SetColourToolStripMenuItem})
        Me.RecolourToolStripMenuItem1.Name = "RecolourToolStripMenuItem1"
        Me.RecolourToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.RecolourToolStripMenuItem1.Text = "Re-colour"
        '
        'ShowCharColoursToolStripMenuItem
        '
        Me.ShowCharColoursToolStripMenuItem.Name = "ShowCharColoursToolStripMenuItem"
        Me.ShowCharColoursToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.ShowCharColoursToolStripMenuItem.Text = "Show Space Colour Values"
        '
        'SetColourToolStripMenuItem
        '
        Me.SetColourToolStripMenuItem.Name = "SetColourToolStripMenuItem"
        Me.SetColourToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.SetColourToolStripMenuItem.Text = "Set Colour"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(202, 6)
        '
        'QuickChangeIsToolStripMenuItem
        '
        Me.QuickChangeIsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundToolStripMenuItem, Me.Background1ToolStripMenuItem, Me.Background2ToolStripMenuItem, Me.CharacterColourToolStripMenuItem})
        Me.QuickChangeIsToolStripMenuItem.Name = "QuickChangeIsToolStripMenuItem"
        Me.QuickChangeIsToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.QuickChangeIsToolStripMenuItem.Text = "Quick change affects"
        '
        'BackgroundToolStripMenuItem
        '
        Me.BackgroundToolStripMenuItem.Name = "BackgroundToolStripMenuItem"
        Me.BackgroundToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.BackgroundToolStripMenuItem.Text = "[00] Background"
        '
        'Background1ToolStripMenuItem
        '
        Me.Background1ToolStripMenuItem.Name = "Background1ToolStripMenuItem"
        Me.Background1ToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.Background1ToolStripMenuItem.Text = "[01] Background 1"
        '
        'Background2ToolStripMenuItem
        '
        Me.Background2ToolStripMenuItem.Name = "Background2ToolStripMenuItem"
        Me.Background2ToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.Background2ToolStripMenuItem.Text = "[10] Background 2"
        '
        'CharacterColourToolStripMenuItem
        '
        Me.CharacterColourToolStripMenuItem.Checked = True
        Me.CharacterColourToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CharacterColourToolStripMenuItem.Name = "CharacterColourToolStripMenuItem"
        Me.CharacterColourToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.CharacterColourToolStripMenuItem.Text = "[11] Character Colour"
        '
        'MapToolStripMenuItem
        '
        Me.MapToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MapBackgroundToolStripMenuItem1, Me.MapCharacterToolStripMenuItem})
        Me.MapToolStripMenuItem.Name = "MapToolStripMenuItem"
        Me.MapToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.MapToolStripMenuItem.Text = "Map"
        Me.MapToolStripMenuItem.Visible = False
        '
        'MapBackgroundToolStripMenuItem1
        '
        Me.MapBackgroundToolStripMenuItem1.Name = "MapBackgroundToolStripMenuItem1"
        Me.MapBackgroundToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.MapBackgroundToolStripMenuItem1.Text = "Background..."
        '
        'MapCharacterToolStripMenuItem
        '
        Me.MapCharacterToolStripMenuItem.Name = "MapCharacterToolStripMenuItem"
        Me.MapCharacterToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.MapCharacterToolStripMenuItem.Text = "Character..."
        '
        'ECMColoursToolStripMenuItem
        '
        Me.ECMColoursToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetCharacterColourToolStripMenuItem1, Me.SetD021ColourToolStripMenuItem, Me.SetD022ColourToolStripMenuItem, Me.SetD023ColourToolStripMenuItem, Me.SetD024ColourToolStripMenuItem, Me.SetBorderColourToolStripMenuItem1, Me.ToolStripSeparator23, Me.PathNodeColourToolStripMenuItem})
        Me.ECMColoursToolStripMenuItem.Name = "ECMColoursToolStripMenuItem"
        Me.ECMColoursToolStripMenuItem.Size = New System.Drawing.Size(88, 20)
        Me.ECMColoursToolStripMenuItem.Text = "ECM Colours"
        Me.ECMColoursToolStripMenuItem.Visible = False
        '
        'SetCharacterColourToolStripMenuItem1
        '
        Me.SetCharacterColourToolStripMenuItem1.Name = "SetCharacterColourToolStripMenuItem1"
        Me.SetCharacterColourToolStripMenuItem1.Size = New System.Drawing.Size(192, 22)
        Me.SetCharacterColourToolStripMenuItem1.Text = "Set Character Colour..."
        '
        'SetD021ColourToolStripMenuItem
        '
        Me.SetD021ColourToolStripMenuItem.Name = "SetD021ColourToolStripMenuItem"
        Me.SetD021ColourToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SetD021ColourToolStripMenuItem.Text = "Set $D021 Colour..."
        '
        'SetD022ColourToolStripMenuItem
        '
        Me.SetD022ColourToolStripMenuItem.Name = "SetD022ColourToolStripMenuItem"
        Me.SetD022ColourToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SetD022ColourToolStripMenuItem.Text = "Set $D022 Colour..."
        '
        'SetD023ColourToolStripMenuItem
        '
        Me.SetD023ColourToolStripMenuItem.Name = "SetD023ColourToolStripMenuItem"
        Me.SetD023ColourToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SetD023ColourToolStripMenuItem.Text = "Set $D023 Colour..."
        '
        'SetD024ColourToolStripMenuItem
        '
        Me.SetD024ColourToolStripMenuItem.Name = "SetD024ColourToolStripMenuItem"
        Me.SetD024ColourToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SetD024ColourToolStripMenuItem.Text = "Set $D024 Colour..."
        '
        'SetBorderColourToolStripMenuItem1
        '
        Me.SetBorderColourToolStripMenuItem1.Name = "SetBorderColourToolStripMenuItem1"
        Me.SetBorderColourToolStripMenuItem1.Size = New System.Drawing.Size(192, 22)
        Me.SetBorderColourToolStripMenuItem1.Text = "Set Border Colour..."
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(189, 6)
        '
        'PathNodeColourToolStripMenuItem
        '
        Me.PathNodeColourToolStripMenuItem.Name = "PathNodeColourToolStripMenuItem"
        Me.PathNodeColourToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PathNodeColourToolStripMenuItem.Text = "Path / Node Colour..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkMulticolour)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.optPath)
        Me.GroupBox1.Controls.Add(Me.optText)
        Me.GroupBox1.Controls.Add(Me.optRecolour)
        Me.GroupBox1.Controls.Add(Me.optSelection)
        Me.GroupBox1.Controls.Add(Me.optDraw)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 473)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(354, 91)
        Me.GroupBox1.TabIndex = 48
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mode"
        '
        'chkMulticolour
        '
        Me.chkMulticolour.AutoSize = True
        Me.chkMulticolour.Location = New System.Drawing.Point(10, 70)
        Me.chkMulticolour.Name = "chkMulticolour"
        Me.chkMulticolour.Size = New System.Drawing.Size(77, 17)
        Me.chkMulticolour.TabIndex = 65
        Me.chkMulticolour.Text = "Multicolour"
        Me.chkMulticolour.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnConfigureBoxes)
        Me.Panel1.Controls.Add(Me.optBoxes)
        Me.Panel1.Controls.Add(Me.optChars)
        Me.Panel1.Controls.Add(Me.optLines)
        Me.Panel1.Location = New System.Drawing.Point(6, 42)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(339, 25)
        Me.Panel1.TabIndex = 64
        '
        'btnConfigureBoxes
        '
        Me.btnConfigureBoxes.Enabled = False
        Me.btnConfigureBoxes.Location = New System.Drawing.Point(260, 1)
        Me.btnConfigureBoxes.Name = "btnConfigureBoxes"
        Me.btnConfigureBoxes.Size = New System.Drawing.Size(69, 23)
        Me.btnConfigureBoxes.TabIndex = 9
        Me.btnConfigureBoxes.Text = "Configure"
        Me.btnConfigureBoxes.UseVisualStyleBackColor = True
        '
        'optBoxes
        '
        Me.optBoxes.AutoSize = True
        Me.optBoxes.Location = New System.Drawing.Point(131, 4)
        Me.optBoxes.Name = "optBoxes"
        Me.optBoxes.Size = New System.Drawing.Size(54, 17)
        Me.optBoxes.TabIndex = 8
        Me.optBoxes.TabStop = True
        Me.optBoxes.Text = "Boxes"
        Me.optBoxes.UseVisualStyleBackColor = True
        '
        'optChars
        '
        Me.optChars.AutoSize = True
        Me.optChars.Checked = True
        Me.optChars.Location = New System.Drawing.Point(4, 4)
        Me.optChars.Name = "optChars"
        Me.optChars.Size = New System.Drawing.Size(52, 17)
        Me.optChars.TabIndex = 6
        Me.optChars.TabStop = True
        Me.optChars.Text = "Chars"
        Me.optChars.UseVisualStyleBackColor = True
        '
        'optLines
        '
        Me.optLines.AutoSize = True
        Me.optLines.Location = New System.Drawing.Point(70, 4)
        Me.optLines.Name = "optLines"
        Me.optLines.Size = New System.Drawing.Size(50, 17)
        Me.optLines.TabIndex = 7
        Me.optLines.TabStop = True
        Me.optLines.Text = "Lines"
        Me.optLines.UseVisualStyleBackColor = True
        '
        'optPath
        '
        Me.optPath.AutoSize = True
        Me.optPath.Location = New System.Drawing.Point(266, 19)
        Me.optPath.Name = "optPath"
        Me.optPath.Size = New System.Drawing.Size(47, 17)
        Me.optPath.TabIndex = 4
        Me.optPath.Text = "Path"
        Me.optPath.UseVisualStyleBackColor = True
        '
        'optText
        '
        Me.optText.AutoSize = True
        Me.optText.Location = New System.Drawing.Point(214, 19)
        Me.optText.Name = "optText"
        Me.optText.Size = New System.Drawing.Size(46, 17)
        Me.optText.TabIndex = 3
        Me.optText.Text = "Text"
        Me.optText.UseVisualStyleBackColor = True
        '
        'optRecolour
        '
        Me.optRecolour.AutoSize = True
        Me.optRecolour.Location = New System.Drawing.Point(137, 19)
        Me.optRecolour.Name = "optRecolour"
        Me.optRecolour.Size = New System.Drawing.Size(71, 17)
        Me.optRecolour.TabIndex = 2
        Me.optRecolour.Text = "Re-colour"
        Me.optRecolour.UseVisualStyleBackColor = True
        '
        'optSelection
        '
        Me.optSelection.AutoSize = True
        Me.optSelection.Location = New System.Drawing.Point(76, 19)
        Me.optSelection.Name = "optSelection"
        Me.optSelection.Size = New System.Drawing.Size(55, 17)
        Me.optSelection.TabIndex = 1
        Me.optSelection.Text = "Select"
        Me.optSelection.UseVisualStyleBackColor = True
        '
        'optDraw
        '
        Me.optDraw.AutoSize = True
        Me.optDraw.Checked = True
        Me.optDraw.Location = New System.Drawing.Point(10, 19)
        Me.optDraw.Name = "optDraw"
        Me.optDraw.Size = New System.Drawing.Size(50, 17)
        Me.optDraw.TabIndex = 0
        Me.optDraw.TabStop = True
        Me.optDraw.Text = "Draw"
        Me.optDraw.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.Enabled = False
        Me.btnPrev.Location = New System.Drawing.Point(6, 30)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(32, 23)
        Me.btnPrev.TabIndex = 49
        Me.btnPrev.Text = "<--"
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(317, 30)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(32, 23)
        Me.btnNext.TabIndex = 50
        Me.btnNext.Text = "-->"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(44, 32)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(269, 20)
        Me.txtName.TabIndex = 51
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 677)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(872, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 58
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pbColour11)
        Me.GroupBox2.Controls.Add(Me.pbColour10)
        Me.GroupBox2.Controls.Add(Me.pbColour01)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.pbColour00)
        Me.GroupBox2.Location = New System.Drawing.Point(393, 405)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(355, 74)
        Me.GroupBox2.TabIndex = 59
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Colours"
        '
        'pbColour11
        '
        Me.pbColour11.Location = New System.Drawing.Point(292, 42)
        Me.pbColour11.Name = "pbColour11"
        Me.pbColour11.Size = New System.Drawing.Size(55, 20)
        Me.pbColour11.TabIndex = 3
        Me.pbColour11.TabStop = False
        '
        'pbColour10
        '
        Me.pbColour10.Location = New System.Drawing.Point(292, 16)
        Me.pbColour10.Name = "pbColour10"
        Me.pbColour10.Size = New System.Drawing.Size(55, 20)
        Me.pbColour10.TabIndex = 5
        Me.pbColour10.TabStop = False
        '
        'pbColour01
        '
        Me.pbColour01.Location = New System.Drawing.Point(122, 42)
        Me.pbColour01.Name = "pbColour01"
        Me.pbColour01.Size = New System.Drawing.Size(55, 20)
        Me.pbColour01.TabIndex = 4
        Me.pbColour01.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(180, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "[10] Bckgrnd 2 Colour"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "[01] Bckgrnd 1 Colour"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(180, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "[11] Character Colour"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "[00] Bckgrnd (erase)"
        '
        'pbColour00
        '
        Me.pbColour00.Location = New System.Drawing.Point(122, 16)
        Me.pbColour00.Name = "pbColour00"
        Me.pbColour00.Size = New System.Drawing.Size(55, 20)
        Me.pbColour00.TabIndex = 7
        Me.pbColour00.TabStop = False
        '
        'gbExtendedColour
        '
        Me.gbExtendedColour.Controls.Add(Me.pbECMCharColour)
        Me.gbExtendedColour.Controls.Add(Me.Label6)
        Me.gbExtendedColour.Controls.Add(Me.optD024)
        Me.gbExtendedColour.Controls.Add(Me.optD023)
        Me.gbExtendedColour.Controls.Add(Me.optD022)
        Me.gbExtendedColour.Controls.Add(Me.optD021)
        Me.gbExtendedColour.Controls.Add(Me.pbECMD024)
        Me.gbExtendedColour.Controls.Add(Me.pbECMD023)
        Me.gbExtendedColour.Controls.Add(Me.pbECMD022)
        Me.gbExtendedColour.Controls.Add(Me.pbECMD021)
        Me.gbExtendedColour.Location = New System.Drawing.Point(393, 488)
        Me.gbExtendedColour.Name = "gbExtendedColour"
        Me.gbExtendedColour.Size = New System.Drawing.Size(355, 75)
        Me.gbExtendedColour.TabIndex = 63
        Me.gbExtendedColour.TabStop = False
        Me.gbExtendedColour.Text = "Extended Mode Colours"
        Me.gbExtendedColour.Visible = False
        '
        'pbECMCharColour
        '
        Me.pbECMCharColour.Location = New System.Drawing.Point(194, 15)
        Me.pbECMCharColour.Name = "pbECMCharColour"
        Me.pbECMCharColour.Size = New System.Drawing.Size(40, 20)
        Me.pbECMCharColour.TabIndex = 13
        Me.pbECMCharColour.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(84, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Character Colour"
        '
        'optD024
        '
        Me.optD024.AutoSize = True
        Me.optD024.Location = New System.Drawing.Point(244, 42)
        Me.optD024.Name = "optD024"
        Me.optD024.Size = New System.Drawing.Size(57, 17)
        Me.optD024.TabIndex = 11
        Me.optD024.Text = "$D024"
        Me.optD024.UseVisualStyleBackColor = True
        '
        'optD023
        '
        Me.optD023.AutoSize = True
        Me.optD023.Location = New System.Drawing.Point(133, 42)
        Me.optD023.Name = "optD023"
        Me.optD023.Size = New System.Drawing.Size(57, 17)
        Me.optD023.TabIndex = 10
        Me.optD023.Text = "$D023"
        Me.optD023.UseVisualStyleBackColor = True
        '
        'optD022
        '
        Me.optD022.AutoSize = True
        Me.optD022.Location = New System.Drawing.Point(24, 42)
        Me.optD022.Name = "optD022"
        Me.optD022.Size = New System.Drawing.Size(57, 17)
        Me.optD022.TabIndex = 9
        Me.optD022.Text = "$D022"
        Me.optD022.UseVisualStyleBackColor = True
        '
        'optD021
        '
        Me.optD021.AutoSize = True
        Me.optD021.Checked = True
        Me.optD021.Location = New System.Drawing.Point(244, 18)
        Me.optD021.Name = "optD021"
        Me.optD021.Size = New System.Drawing.Size(57, 17)
        Me.optD021.TabIndex = 8
        Me.optD021.TabStop = True
        Me.optD021.Text = "$D021"
        Me.optD021.UseVisualStyleBackColor = True
        '
        'pbECMD024
        '
        Me.pbECMD024.Location = New System.Drawing.Point(307, 42)
        Me.pbECMD024.Name = "pbECMD024"
        Me.pbECMD024.Size = New System.Drawing.Size(40, 20)
        Me.pbECMD024.TabIndex = 3
        Me.pbECMD024.TabStop = False
        '
        'pbECMD023
        '
        Me.pbECMD023.Location = New System.Drawing.Point(194, 42)
        Me.pbECMD023.Name = "pbECMD023"
        Me.pbECMD023.Size = New System.Drawing.Size(40, 20)
        Me.pbECMD023.TabIndex = 5
        Me.pbECMD023.TabStop = False
        '
        'pbECMD022
        '
        Me.pbECMD022.Location = New System.Drawing.Point(87, 42)
        Me.pbECMD022.Name = "pbECMD022"
        Me.pbECMD022.Size = New System.Drawing.Size(40, 20)
        Me.pbECMD022.TabIndex = 4
        Me.pbECMD022.TabStop = False
        '
        'pbECMD021
        '
        Me.pbECMD021.Location = New System.Drawing.Point(307, 16)
        Me.pbECMD021.Name = "pbECMD021"
        Me.pbECMD021.Size = New System.Drawing.Size(40, 20)
        Me.pbECMD021.TabIndex = 7
        Me.pbECMD021.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tbScreen)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.btnPrev)
        Me.GroupBox3.Controls.Add(Me.btnNext)
        Me.GroupBox3.Controls.Add(Me.txtName)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 570)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(355, 104)
        Me.GroupBox3.TabIndex = 60
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Navigation"
        '
        'tbScreen
        '
        Me.tbScreen.AutoSize = False
        Me.tbScreen.Location = New System.Drawing.Point(6, 59)
        Me.tbScreen.Minimum = 1
        Me.tbScreen.Name = "tbScreen"
        Me.tbScreen.Size = New System.Drawing.Size(343, 39)
        Me.tbScreen.TabIndex = 53
        Me.tbScreen.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.tbScreen.Value = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(148, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Description"
        '
        'lblScreen
        '
        Me.lblScreen.AllowDrop = True
        Me.lblScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblScreen.Location = New System.Drawing.Point(422, 99)
        Me.lblScreen.Name = "lblScreen"
        Me.lblScreen.Size = New System.Drawing.Size(250, 183)
        Me.lblScreen.TabIndex = 61
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.optSet1)
        Me.GroupBox4.Controls.Add(Me.optSet2)
        Me.GroupBox4.Controls.Add(Me.chkUnderline)
        Me.GroupBox4.Controls.Add(Me.chkHoldFlash)
        Me.GroupBox4.Controls.Add(Me.chkFlashing)
        Me.GroupBox4.Controls.Add(Me.tbChars)
        Me.GroupBox4.Controls.Add(Me.chkReverse)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(354, 437)
        Me.GroupBox4.TabIndex = 62
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Characters"
        '
        'optSet1
        '
        Me.optSet1.AutoSize = True
        Me.optSet1.Checked = True
        Me.optSet1.Location = New System.Drawing.Point(10, 384)
        Me.optSet1.Name = "optSet1"
        Me.optSet1.Size = New System.Drawing.Size(75, 17)
        Me.optSet1.TabIndex = 7
        Me.optSet1.TabStop = True
        Me.optSet1.Text = "Char Set 1"
        Me.ToolTip1.SetToolTip(Me.optSet1, "Upper case and reverse characters")
        Me.optSet1.UseVisualStyleBackColor = True
        '
        'optSet2
        '
        Me.optSet2.AutoSize = True
        Me.optSet2.Location = New System.Drawing.Point(10, 407)
        Me.optSet2.Name = "optSet2"
        Me.optSet2.Size = New System.Drawing.Size(75, 17)
        Me.optSet2.TabIndex = 6
        Me.optSet2.Text = "Char Set 2"
        Me.ToolTip1.SetToolTip(Me.optSet2, "Upper / lower case and reverse characters")
        Me.optSet2.UseVisualStyleBackColor = True
        '
        'chkUnderline
        '
        Me.chkUnderline.AutoSize = True
        Me.chkUnderline.Location = New System.Drawing.Point(195, 385)
        Me.chkUnderline.Name = "chkUnderline"
        Me.chkUnderline.Size = New System.Drawing.Size(77, 17)
        Me.chkUnderline.TabIndex = 4
        Me.chkUnderline.Text = "Underlined"
        Me.chkUnderline.UseVisualStyleBackColor = True
        '
        'chkHoldFlash
        '
        Me.chkHoldFlash.AutoSize = True
        Me.chkHoldFlash.Enabled = False
        Me.chkHoldFlash.Location = New System.Drawing.Point(195, 408)
        Me.chkHoldFlash.Name = "chkHoldFlash"
        Me.chkHoldFlash.Size = New System.Drawing.Size(92, 17)
        Me.chkHoldFlash.TabIndex = 3
        Me.chkHoldFlash.Text = "Hold/Resume"
        Me.chkHoldFlash.UseVisualStyleBackColor = True
        '
        'chkFlashing
        '
        Me.chkFlashing.AutoSize = True
        Me.chkFlashing.Location = New System.Drawing.Point(94, 385)
        Me.chkFlashing.Name = "chkFlashing"
        Me.chkFlashing.Size = New System.Drawing.Size(65, 17)
        Me.chkFlashing.TabIndex = 2
        Me.chkFlashing.Text = "Flashing"
        Me.chkFlashing.UseVisualStyleBackColor = True
        '
        'tbChars
        '
        Me.tbChars.Controls.Add(Me.TabPage1)
        Me.tbChars.Controls.Add(Me.TabPage2)
        Me.tbChars.Controls.Add(Me.TabPage3)
        Me.tbChars.Location = New System.Drawing.Point(6, 19)
        Me.tbChars.Name = "tbChars"
        Me.tbChars.SelectedIndex = 0
        Me.tbChars.Size = New System.Drawing.Size(346, 359)
        Me.tbChars.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblCharSet)
        Me.TabPage1.Controls.Add(Me.dgChars)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(338, 333)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Grid"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblCharSet
        '
        Me.lblCharSet.AutoSize = True
        Me.lblCharSet.Location = New System.Drawing.Point(1, 7)
        Me.lblCharSet.Name = "lblCharSet"
        Me.lblCharSet.Size = New System.Drawing.Size(39, 13)
        Me.lblCharSet.TabIndex = 44
        Me.lblCharSet.Text = "Label6"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.optLayout2)
        Me.TabPage2.Controls.Add(Me.optLayout1)
        Me.TabPage2.Controls.Add(Me.pbKeyMap)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(338, 333)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Map"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'optLayout2
        '
        Me.optLayout2.AutoSize = True
        Me.optLayout2.Location = New System.Drawing.Point(86, 14)
        Me.optLayout2.Name = "optLayout2"
        Me.optLayout2.Size = New System.Drawing.Size(66, 17)
        Me.optLayout2.TabIndex = 3
        Me.optLayout2.Text = "Layout 2"
        Me.optLayout2.UseVisualStyleBackColor = True
        '
        'optLayout1
        '
        Me.optLayout1.AutoSize = True
        Me.optLayout1.Checked = True
        Me.optLayout1.Location = New System.Drawing.Point(8, 14)
        Me.optLayout1.Name = "optLayout1"
        Me.optLayout1.Size = New System.Drawing.Size(66, 17)
        Me.optLayout1.TabIndex = 2
        Me.optLayout1.TabStop = True
        Me.optLayout1.Text = "Layout 1"
        Me.optLayout1.UseVisualStyleBackColor = True
        '
        'pbKeyMap
        '
        Me.pbKeyMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbKeyMap.Location = New System.Drawing.Point(8, 47)
        Me.pbKeyMap.Name = "pbKeyMap"
        Me.pbKeyMap.Size = New System.Drawing.Size(321, 161)
        Me.pbKeyMap.TabIndex = 1
        Me.pbKeyMap.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkUseQuickSelect)
        Me.TabPage3.Controls.Add(Me.dgQuickSelect)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(338, 333)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Quick select"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'chkUseQuickSelect
        '
        Me.chkUseQuickSelect.AutoSize = True
        Me.chkUseQuickSelect.Location = New System.Drawing.Point(4, 3)
        Me.chkUseQuickSelect.Name = "chkUseQuickSelect"
        Me.chkUseQuickSelect.Size = New System.Drawing.Size(269, 17)
        Me.chkUseQuickSelect.TabIndex = 45
        Me.chkUseQuickSelect.Text = "Use quick select (will override quick colour change)"
        Me.chkUseQuickSelect.UseVisualStyleBackColor = True
        '
        'dgQuickSelect
        '
        Me.dgQuickSelect.AllowUserToAddRows = False
        Me.dgQuickSelect.AllowUserToDeleteRows = False
        Me.dgQuickSelect.AllowUserToResizeColumns = False
        Me.dgQuickSelect.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgQuickSelect.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgQuickSelect.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgQuickSelect.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgQuickSelect.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgQuickSelect.Location = New System.Drawing.Point(4, 23)
        Me.dgQuickSelect.MultiSelect = False
        Me.dgQuickSelect.Name = "dgQuickSelect"
        Me.dgQuickSelect.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgQuickSelect.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgQuickSelect.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgQuickSelect.Size = New System.Drawing.Size(331, 230)
        Me.dgQuickSelect.TabIndex = 44
        '
        'chkReverse
        '
        Me.chkReverse.AutoSize = True
        Me.chkReverse.Location = New System.Drawing.Point(94, 408)
        Me.chkReverse.Name = "chkReverse"
        Me.chkReverse.Size = New System.Drawing.Size(72, 17)
        Me.chkReverse.TabIndex = 1
        Me.chkReverse.Text = "Reversed"
        Me.chkReverse.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddPointAfterToolStripMenuItem, Me.ToolStripSeparator8, Me.DeletePointToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(155, 54)
        '
        'AddPointAfterToolStripMenuItem
        '
        Me.AddPointAfterToolStripMenuItem.Name = "AddPointAfterToolStripMenuItem"
        Me.AddPointAfterToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.AddPointAfterToolStripMenuItem.Text = "Add point after"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(151, 6)
        '
        'DeletePointToolStripMenuItem
        '
        Me.DeletePointToolStripMenuItem.Name = "DeletePointToolStripMenuItem"
        Me.DeletePointToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.DeletePointToolStripMenuItem.Text = "Delete point"
        '
        'CMSSelection
        '
        Me.CMSSelection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem1, Me.CopyToolStripMenuItem1, Me.PasteToolStripMenuItem1, Me.ToolStripSeparator9, Me.FillToolStripMenuItem2, Me.ClearToolStripMenuItem3, Me.ToolStripSeparator12, Me.ReverseGraphicToolStripMenuItem})
        Me.CMSSelection.Name = "CMSSelection"
        Me.CMSSelection.Size = New System.Drawing.Size(164, 148)
        '
        'CutToolStripMenuItem1
        '
        Me.CutToolStripMenuItem1.Name = "CutToolStripMenuItem1"
        Me.CutToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.CutToolStripMenuItem1.Text = "Cut"
        '
        'CopyToolStripMenuItem1
        '
        Me.CopyToolStripMenuItem1.Name = "CopyToolStripMenuItem1"
        Me.CopyToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.CopyToolStripMenuItem1.Text = "Copy"
        '
        'PasteToolStripMenuItem1
        '
        Me.PasteToolStripMenuItem1.Name = "PasteToolStripMenuItem1"
        Me.PasteToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.PasteToolStripMenuItem1.Text = "Paste"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(160, 6)
        '
        'FillToolStripMenuItem2
        '
        Me.FillToolStripMenuItem2.Name = "FillToolStripMenuItem2"
        Me.FillToolStripMenuItem2.Size = New System.Drawing.Size(163, 22)
        Me.FillToolStripMenuItem2.Text = "Fill"
        '
        'ClearToolStripMenuItem3
        '
        Me.ClearToolStripMenuItem3.Name = "ClearToolStripMenuItem3"
        Me.ClearToolStripMenuItem3.Size = New System.Drawing.Size(163, 22)
        Me.ClearToolStripMenuItem3.Text = "Clear"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(160, 6)
        '
        'ReverseGraphicToolStripMenuItem
        '
        Me.ReverseGraphicToolStripMenuItem.Name = "ReverseGraphicToolStripMenuItem"
        Me.ReverseGraphicToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ReverseGraphicToolStripMenuItem.Text = "Reverse Graphics"
        '
        'tmrFlash
        '
        Me.tmrFlash.Interval = 350
        '
        'cmsSelectionMode
        '
        Me.cmsSelectionMode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportScrachPadToolStripMenuItem})
        Me.cmsSelectionMode.Name = "ContextMenuStrip1"
        Me.cmsSelectionMode.Size = New System.Drawing.Size(175, 26)
        '
        'ImportScrachPadToolStripMenuItem
        '
        Me.ImportScrachPadToolStripMenuItem.Name = "ImportScrachPadToolStripMenuItem"
        Me.ImportScrachPadToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ImportScrachPadToolStripMenuItem.Text = "Import scratch pad"
        '
        'lblScreenMode
        '
        Me.lblScreenMode.AutoSize = True
        Me.lblScreenMode.Location = New System.Drawing.Point(379, 37)
        Me.lblScreenMode.Name = "lblScreenMode"
        Me.lblScreenMode.Size = New System.Drawing.Size(76, 13)
        Me.lblScreenMode.TabIndex = 63
        Me.lblScreenMode.Text = "Mode : Normal"
        '
        'lblBorder
        '
        Me.lblBorder.AllowDrop = True
        Me.lblBorder.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBorder.Location = New System.Drawing.Point(382, 59)
        Me.lblBorder.Name = "lblBorder"
        Me.lblBorder.Size = New System.Drawing.Size(250, 183)
        Me.lblBorder.TabIndex = 64
        '
        'WindowsToolStripMenuItem
        '
        Me.WindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BringToFrontToolStripMenuItem})
        Me.WindowsToolStripMenuItem.Name = "WindowsToolStripMenuItem"
        Me.WindowsToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.WindowsToolStripMenuItem.Text = "Windows"
        '
        'BringToFrontToolStripMenuItem
        '
        Me.BringToFrontToolStripMenuItem.Name = "BringToFrontToolStripMenuItem"
        Me.BringToFrontToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.BringToFrontToolStripMenuItem.Text = "Bring to front"
        '
        'frmScreenDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(872, 699)
        Me.Controls.Add(Me.lblScreen)
        Me.Controls.Add(Me.lblBorder)
        Me.Controls.Add(Me.lblScreenMode)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.gbExtendedColour)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScreenDesigner"
        Me.Text = "Screen Editor"
        CType(Me.dgChars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripTools.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pbColour11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColour10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColour01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColour00, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbExtendedColour.ResumeLayout(False)
        Me.gbExtendedColour.PerformLayout()
        CType(Me.pbECMCharColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbECMD024, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbECMD023, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbECMD022, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbECMD021, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.tbScreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tbChars.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.pbKeyMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.dgQuickSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.CMSSelection.ResumeLayout(False)
        Me.cmsSelectionMode.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
