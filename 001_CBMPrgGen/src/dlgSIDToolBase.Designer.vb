Partial Class dlgSIDToolBase
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSIDToolBase))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpEnvelope = New System.Windows.Forms.TabPage()
        Me.grpMIDIMonitor = New System.Windows.Forms.GroupBox()
        Me.lblV3Map = New System.Windows.Forms.Label()
        Me.lblV2Map = New System.Windows.Forms.Label()
        Me.lblV1Map = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblMIDIDbg = New System.Windows.Forms.Label()
        Me.btnKeyboard = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cboCopyV3 = New System.Windows.Forms.ComboBox()
        Me.cboCopyV2 = New System.Windows.Forms.ComboBox()
        Me.cboCopyV1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtFilterHi = New System.Windows.Forms.TextBox()
        Me.txtFilterLo = New System.Windows.Forms.TextBox()
        Me.tbFilter = New System.Windows.Forms.TrackBar()
        Me.txtFilterValue = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtMode = New System.Windows.Forms.TextBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.chkFiltLowPass = New System.Windows.Forms.CheckBox()
        Me.chkFiltBandPass = New System.Windows.Forms.CheckBox()
        Me.udVolume = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkFiltHighPass = New System.Windows.Forms.CheckBox()
        Me.chkCutOffV3 = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.chkFilterV3 = New System.Windows.Forms.CheckBox()
        Me.chkFilterV2 = New System.Windows.Forms.CheckBox()
        Me.udResonance = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkFilterV1 = New System.Windows.Forms.CheckBox()
        Me.chkFiltExt = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.txtV3NoteInfo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboV3Note = New System.Windows.Forms.ComboBox()
        Me.cboV1Octave = New System.Windows.Forms.ComboBox()
        Me.txtV1NoteInfo = New System.Windows.Forms.TextBox()
        Me.cboV3Octave = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboV2Note = New System.Windows.Forms.ComboBox()
        Me.cboV1Note = New System.Windows.Forms.ComboBox()
        Me.txtV2NoteInfo = New System.Windows.Forms.TextBox()
        Me.cboV2Octave = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtV3Percent = New System.Windows.Forms.TextBox()
        Me.lblHi = New System.Windows.Forms.Label()
        Me.lblLo = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.udV3PulseLo = New System.Windows.Forms.NumericUpDown()
        Me.udV1PulseHi = New System.Windows.Forms.NumericUpDown()
        Me.udV1PulseLo = New System.Windows.Forms.NumericUpDown()
        Me.udV3PulseHi = New System.Windows.Forms.NumericUpDown()
        Me.txtV1Percent = New System.Windows.Forms.TextBox()
        Me.udV2PulseHi = New System.Windows.Forms.NumericUpDown()
        Me.udV2PulseLo = New System.Windows.Forms.NumericUpDown()
        Me.txtV2Percent = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkV3Tri = New System.Windows.Forms.CheckBox()
        Me.chkV3Saw = New System.Windows.Forms.CheckBox()
        Me.chkV3Pulse = New System.Windows.Forms.CheckBox()
        Me.chkV3Noise = New System.Windows.Forms.CheckBox()
        Me.chkV2Tri = New System.Windows.Forms.CheckBox()
        Me.chkV2Saw = New System.Windows.Forms.CheckBox()
        Me.chkV2Pulse = New System.Windows.Forms.CheckBox()
        Me.chkV2Noise = New System.Windows.Forms.CheckBox()
        Me.chkV1Tri = New System.Windows.Forms.CheckBox()
        Me.chkV1Saw = New System.Windows.Forms.CheckBox()
        Me.chkV1Pulse = New System.Windows.Forms.CheckBox()
        Me.chkV1Noise = New System.Windows.Forms.CheckBox()
        Me.chkV3Sync = New System.Windows.Forms.CheckBox()
        Me.chkV3Ring = New System.Windows.Forms.CheckBox()
        Me.chkV2Sync = New System.Windows.Forms.CheckBox()
        Me.chkV2Ring = New System.Windows.Forms.CheckBox()
        Me.chkV1Sync = New System.Windows.Forms.CheckBox()
        Me.chkV1Ring = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.udV1Attack = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.udV1Release = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkV3Output = New System.Windows.Forms.CheckBox()
        Me.udV1Sustain = New System.Windows.Forms.NumericUpDown()
        Me.udV2Decay = New System.Windows.Forms.NumericUpDown()
        Me.chkV1Output = New System.Windows.Forms.CheckBox()
        Me.udV1Decay = New System.Windows.Forms.NumericUpDown()
        Me.chkV2Output = New System.Windows.Forms.CheckBox()
        Me.udV2Sustain = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.udV2Release = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.udV2Attack = New System.Windows.Forms.NumericUpDown()
        Me.udV3Decay = New System.Windows.Forms.NumericUpDown()
        Me.udV3Attack = New System.Windows.Forms.NumericUpDown()
        Me.udV3Sustain = New System.Windows.Forms.NumericUpDown()
        Me.udV3Release = New System.Windows.Forms.NumericUpDown()
        Me.tpGenration = New System.Windows.Forms.TabPage()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.chkClearSID = New System.Windows.Forms.CheckBox()
        Me.chkComment = New System.Windows.Forms.CheckBox()
        Me.optUseVar = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.txtVarName = New System.Windows.Forms.TextBox()
        Me.GroupBoxOptions = New System.Windows.Forms.GroupBox()
        Me.txtIncrement = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtStart = New System.Windows.Forms.TextBox()
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.optGenAssy = New System.Windows.Forms.RadioButton()
        Me.optGenBASIC = New System.Windows.Forms.RadioButton()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.chkVolume = New System.Windows.Forms.CheckBox()
        Me.chkNotes = New System.Windows.Forms.CheckBox()
        Me.chkGenV3 = New System.Windows.Forms.CheckBox()
        Me.chkGenV2 = New System.Windows.Forms.CheckBox()
        Me.chkGenV1 = New System.Windows.Forms.CheckBox()
        Me.chkFilter = New System.Windows.Forms.CheckBox()
        Me.btnSetup = New System.Windows.Forms.Button()
        Me.btnPresetSave = New System.Windows.Forms.Button()
        Me.cboPresets = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.txtCodeBuffer = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.chkLock = New System.Windows.Forms.CheckBox()
        Me.mnuSID = New System.Windows.Forms.MenuStrip()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIDIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIDIToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetectDeviceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpEnvelope.SuspendLayout()
        Me.grpMIDIMonitor.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.tbFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.udVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.udResonance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.udV3PulseLo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV1PulseHi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV1PulseLo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV3PulseHi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV2PulseHi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV2PulseLo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.udV1Attack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV1Release, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV1Sustain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV2Decay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV1Decay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV2Sustain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV2Release, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV2Attack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV3Decay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV3Attack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV3Sustain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udV3Release, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpGenration.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBoxOptions.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.mnuSID.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpEnvelope)
        Me.TabControl1.Controls.Add(Me.tpGenration)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'tpEnvelope
        '
        Me.tpEnvelope.BackColor = System.Drawing.SystemColors.Control
        Me.tpEnvelope.Controls.Add(Me.grpMIDIMonitor)
        Me.tpEnvelope.Controls.Add(Me.btnKeyboard)
        Me.tpEnvelope.Controls.Add(Me.Label22)
        Me.tpEnvelope.Controls.Add(Me.cboCopyV3)
        Me.tpEnvelope.Controls.Add(Me.cboCopyV2)
        Me.tpEnvelope.Controls.Add(Me.cboCopyV1)
        Me.tpEnvelope.Controls.Add(Me.GroupBox5)
        Me.tpEnvelope.Controls.Add(Me.GroupBox12)
        Me.tpEnvelope.Controls.Add(Me.GroupBox4)
        Me.tpEnvelope.Controls.Add(Me.GroupBox3)
        resources.ApplyResources(Me.tpEnvelope, "tpEnvelope")
        Me.tpEnvelope.Name = "tpEnvelope"
        '
        'grpMIDIMonitor
        '
        Me.grpMIDIMonitor.Controls.Add(Me.lblV3Map)
        Me.grpMIDIMonitor.Controls.Add(Me.lblV2Map)
        Me.grpMIDIMonitor.Controls.Add(Me.lblV1Map)
        Me.grpMIDIMonitor.Controls.Add(Me.Label14)
        Me.grpMIDIMonitor.Controls.Add(Me.lblMIDIDbg)
        resources.ApplyResources(Me.grpMIDIMonitor, "grpMIDIMonitor")
        Me.grpMIDIMonitor.Name = "grpMIDIMonitor"
        Me.grpMIDIMonitor.TabStop = False
        '
        'lblV3Map
        '
        resources.ApplyResources(Me.lblV3Map, "lblV3Map")
        Me.lblV3Map.Name = "lblV3Map"
        '
        'lblV2Map
        '
        resources.ApplyResources(Me.lblV2Map, "lblV2Map")
        Me.lblV2Map.Name = "lblV2Map"
        '
        'lblV1Map
        '
        resources.ApplyResources(Me.lblV1Map, "lblV1Map")
        Me.lblV1Map.Name = "lblV1Map"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'lblMIDIDbg
        '
        resources.ApplyResources(Me.lblMIDIDbg, "lblMIDIDbg")
        Me.lblMIDIDbg.Name = "lblMIDIDbg"
        '
        'btnKeyboard
        '
        resources.ApplyResources(Me.btnKeyboard, "btnKeyboard")
        Me.btnKeyboard.Name = "btnKeyboard"
        Me.btnKeyboard.UseVisualStyleBackColor = True
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'cboCopyV3
        '
        Me.cboCopyV3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCopyV3.FormattingEnabled = True
        Me.cboCopyV3.Items.AddRange(New Object() {resources.GetString("cboCopyV3.Items"), resources.GetString("cboCopyV3.Items1"), resources.GetString("cboCopyV3.Items2"), resources.GetString("cboCopyV3.Items3")})
        resources.ApplyResources(Me.cboCopyV3, "cboCopyV3")
        Me.cboCopyV3.Name = "cboCopyV3"
        '
        'cboCopyV2
        '
        Me.cboCopyV2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCopyV2.FormattingEnabled = True
        Me.cboCopyV2.Items.AddRange(New Object() {resources.GetString("cboCopyV2.Items"), resources.GetString("cboCopyV2.Items1"), resources.GetString("cboCopyV2.Items2"), resources.GetString("cboCopyV2.Items3")})
        resources.ApplyResources(Me.cboCopyV2, "cboCopyV2")
        Me.cboCopyV2.Name = "cboCopyV2"
        '
        'cboCopyV1
        '
        Me.cboCopyV1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCopyV1.FormattingEnabled = True
        Me.cboCopyV1.Items.AddRange(New Object() {resources.GetString("cboCopyV1.Items"), resources.GetString("cboCopyV1.Items1"), resources.GetString("cboCopyV1.Items2"), resources.GetString("cboCopyV1.Items3")})
        resources.ApplyResources(Me.cboCopyV1, "cboCopyV1")
        Me.cboCopyV1.Name = "cboCopyV1"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtFilterHi)
        Me.GroupBox5.Controls.Add(Me.txtFilterLo)
        Me.GroupBox5.Controls.Add(Me.tbFilter)
        Me.GroupBox5.Controls.Add(Me.txtFilterValue)
        Me.GroupBox5.Controls.Add(Me.GroupBox8)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.GroupBox7)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.Label18)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'txtFilterHi
        '
        resources.ApplyResources(Me.txtFilterHi, "txtFilterHi")
        Me.txtFilterHi.Name = "txtFilterHi"
        '
        'txtFilterLo
        '
        resources.ApplyResources(Me.txtFilterLo, "txtFilterLo")
        Me.txtFilterLo.Name = "txtFilterLo"
        '
        'tbFilter
        '
        resources.ApplyResources(Me.tbFilter, "tbFilter")
        Me.tbFilter.LargeChange = 1
        Me.tbFilter.Maximum = 767
        Me.tbFilter.Name = "tbFilter"
        Me.tbFilter.TickFrequency = 128
        Me.tbFilter.Value = 330
        '
        'txtFilterValue
        '
        resources.ApplyResources(Me.txtFilterValue, "txtFilterValue")
        Me.txtFilterValue.Name = "txtFilterValue"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtMode)
        Me.GroupBox8.Controls.Add(Me.lblMode)
        Me.GroupBox8.Controls.Add(Me.chkFiltLowPass)
        Me.GroupBox8.Controls.Add(Me.chkFiltBandPass)
        Me.GroupBox8.Controls.Add(Me.udVolume)
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.chkFiltHighPass)
        Me.GroupBox8.Controls.Add(Me.chkCutOffV3)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'txtMode
        '
        resources.ApplyResources(Me.txtMode, "txtMode")
        Me.txtMode.Name = "txtMode"
        '
        'lblMode
        '
        resources.ApplyResources(Me.lblMode, "lblMode")
        Me.lblMode.Name = "lblMode"
        '
        'chkFiltLowPass
        '
        resources.ApplyResources(Me.chkFiltLowPass, "chkFiltLowPass")
        Me.chkFiltLowPass.Name = "chkFiltLowPass"
        Me.chkFiltLowPass.UseVisualStyleBackColor = True
        '
        'chkFiltBandPass
        '
        resources.ApplyResources(Me.chkFiltBandPass, "chkFiltBandPass")
        Me.chkFiltBandPass.Name = "chkFiltBandPass"
        Me.chkFiltBandPass.UseVisualStyleBackColor = True
        '
        'udVolume
        '
        resources.ApplyResources(Me.udVolume, "udVolume")
        Me.udVolume.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udVolume.Name = "udVolume"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'chkFiltHighPass
        '
        resources.ApplyResources(Me.chkFiltHighPass, "chkFiltHighPass")
        Me.chkFiltHighPass.Name = "chkFiltHighPass"
        Me.chkFiltHighPass.UseVisualStyleBackColor = True
        '
        'chkCutOffV3
        '
        resources.ApplyResources(Me.chkCutOffV3, "chkCutOffV3")
        Me.chkCutOffV3.Name = "chkCutOffV3"
        Me.chkCutOffV3.UseVisualStyleBackColor = True
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtFilter)
        Me.GroupBox7.Controls.Add(Me.lblFilter)
        Me.GroupBox7.Controls.Add(Me.chkFilterV3)
        Me.GroupBox7.Controls.Add(Me.chkFilterV2)
        Me.GroupBox7.Controls.Add(Me.udResonance)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.chkFilterV1)
        Me.GroupBox7.Controls.Add(Me.chkFiltExt)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'txtFilter
        '
        resources.ApplyResources(Me.txtFilter, "txtFilter")
        Me.txtFilter.Name = "txtFilter"
        '
        'lblFilter
        '
        resources.ApplyResources(Me.lblFilter, "lblFilter")
        Me.lblFilter.Name = "lblFilter"
        '
        'chkFilterV3
        '
        resources.ApplyResources(Me.chkFilterV3, "chkFilterV3")
        Me.chkFilterV3.Name = "chkFilterV3"
        Me.chkFilterV3.UseVisualStyleBackColor = True
        '
        'chkFilterV2
        '
        resources.ApplyResources(Me.chkFilterV2, "chkFilterV2")
        Me.chkFilterV2.Name = "chkFilterV2"
        Me.chkFilterV2.UseVisualStyleBackColor = True
        '
        'udResonance
        '
        resources.ApplyResources(Me.udResonance, "udResonance")
        Me.udResonance.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udResonance.Name = "udResonance"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'chkFilterV1
        '
        resources.ApplyResources(Me.chkFilterV1, "chkFilterV1")
        Me.chkFilterV1.Name = "chkFilterV1"
        Me.chkFilterV1.UseVisualStyleBackColor = True
        '
        'chkFiltExt
        '
        resources.ApplyResources(Me.chkFiltExt, "chkFiltExt")
        Me.chkFiltExt.Name = "chkFiltExt"
        Me.chkFiltExt.UseVisualStyleBackColor = True
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.txtV3NoteInfo)
        Me.GroupBox12.Controls.Add(Me.Label5)
        Me.GroupBox12.Controls.Add(Me.Label4)
        Me.GroupBox12.Controls.Add(Me.cboV3Note)
        Me.GroupBox12.Controls.Add(Me.cboV1Octave)
        Me.GroupBox12.Controls.Add(Me.txtV1NoteInfo)
        Me.GroupBox12.Controls.Add(Me.cboV3Octave)
        Me.GroupBox12.Controls.Add(Me.Label1)
        Me.GroupBox12.Controls.Add(Me.cboV2Note)
        Me.GroupBox12.Controls.Add(Me.cboV1Note)
        Me.GroupBox12.Controls.Add(Me.txtV2NoteInfo)
        Me.GroupBox12.Controls.Add(Me.cboV2Octave)
        resources.ApplyResources(Me.GroupBox12, "GroupBox12")
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.TabStop = False
        '
        'txtV3NoteInfo
        '
        resources.ApplyResources(Me.txtV3NoteInfo, "txtV3NoteInfo")
        Me.txtV3NoteInfo.Name = "txtV3NoteInfo"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'cboV3Note
        '
        Me.cboV3Note.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboV3Note.FormattingEnabled = True
        Me.cboV3Note.Items.AddRange(New Object() {resources.GetString("cboV3Note.Items"), resources.GetString("cboV3Note.Items1"), resources.GetString("cboV3Note.Items2"), resources.GetString("cboV3Note.Items3"), resources.GetString("cboV3Note.Items4"), resources.GetString("cboV3Note.Items5"), resources.GetString("cboV3Note.Items6"), resources.GetString("cboV3Note.Items7"), resources.GetString("cboV3Note.Items8"), resources.GetString("cboV3Note.Items9"), resources.GetString("cboV3Note.Items10"), resources.GetString("cboV3Note.Items11")})
        resources.ApplyResources(Me.cboV3Note, "cboV3Note")
        Me.cboV3Note.Name = "cboV3Note"
        '
        'cboV1Octave
        '
        Me.cboV1Octave.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboV1Octave.FormattingEnabled = True
        Me.cboV1Octave.Items.AddRange(New Object() {resources.GetString("cboV1Octave.Items"), resources.GetString("cboV1Octave.Items1"), resources.GetString("cboV1Octave.Items2"), resources.GetString("cboV1Octave.Items3"), resources.GetString("cboV1Octave.Items4"), resources.GetString("cboV1Octave.Items5"), resources.GetString("cboV1Octave.Items6"), resources.GetString("cboV1Octave.Items7")})
        resources.ApplyResources(Me.cboV1Octave, "cboV1Octave")
        Me.cboV1Octave.Name = "cboV1Octave"
        '
        'txtV1NoteInfo
        '
        resources.ApplyResources(Me.txtV1NoteInfo, "txtV1NoteInfo")
        Me.txtV1NoteInfo.Name = "txtV1NoteInfo"
        '
        'cboV3Octave
        '
        Me.cboV3Octave.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboV3Octave.FormattingEnabled = True
        Me.cboV3Octave.Items.AddRange(New Object() {resources.GetString("cboV3Octave.Items"), resources.GetString("cboV3Octave.Items1"), resources.GetString("cboV3Octave.Items2"), resources.GetString("cboV3Octave.Items3"), resources.GetString("cboV3Octave.Items4"), resources.GetString("cboV3Octave.Items5"), resources.GetString("cboV3Octave.Items6"), resources.GetString("cboV3Octave.Items7")})
        resources.ApplyResources(Me.cboV3Octave, "cboV3Octave")
        Me.cboV3Octave.Name = "cboV3Octave"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cboV2Note
        '
        Me.cboV2Note.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboV2Note.FormattingEnabled = True
        Me.cboV2Note.Items.AddRange(New Object() {resources.GetString("cboV2Note.Items"), resources.GetString("cboV2Note.Items1"), resources.GetString("cboV2Note.Items2"), resources.GetString("cboV2Note.Items3"), resources.GetString("cboV2Note.Items4"), resources.GetString("cboV2Note.Items5"), resources.GetString("cboV2Note.Items6"), resources.GetString("cboV2Note.Items7"), resources.GetString("cboV2Note.Items8"), resources.GetString("cboV2Note.Items9"), resources.GetString("cboV2Note.Items10"), resources.GetString("cboV2Note.Items11")})
        resources.ApplyResources(Me.cboV2Note, "cboV2Note")
        Me.cboV2Note.Name = "cboV2Note"
        '
        'cboV1Note
        '
        Me.cboV1Note.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboV1Note.FormattingEnabled = True
        Me.cboV1Note.Items.AddRange(New Object() {resources.GetString("cboV1Note.Items"), resources.GetString("cboV1Note.Items1"), resources.GetString("cboV1Note.Items2"), resources.GetString("cboV1Note.Items3"), resources.GetString("cboV1Note.Items4"), resources.GetString("cboV1Note.Items5"), resources.GetString("cboV1Note.Items6"), resources.GetString("cboV1Note.Items7"), resources.GetString("cboV1Note.Items8"), resources.GetString("cboV1Note.Items9"), resources.GetString("cboV1Note.Items10"), resources.GetString("cboV1Note.Items11")})
        resources.ApplyResources(Me.cboV1Note, "cboV1Note")
        Me.cboV1Note.Name = "cboV1Note"
        '
        'txtV2NoteInfo
        '
        resources.ApplyResources(Me.txtV2NoteInfo, "txtV2NoteInfo")
        Me.txtV2NoteInfo.Name = "txtV2NoteInfo"
        '
        'cboV2Octave
        '
        Me.cboV2Octave.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboV2Octave.FormattingEnabled = True
        Me.cboV2Octave.Items.AddRange(New Object() {resources.GetString("cboV2Octave.Items"), resources.GetString("cboV2Octave.Items1"), resources.GetString("cboV2Octave.Items2"), resources.GetString("cboV2Octave.Items3"), resources.GetString("cboV2Octave.Items4"), resources.GetString("cboV2Octave.Items5"), resources.GetString("cboV2Octave.Items6"), resources.GetString("cboV2Octave.Items7")})
        resources.ApplyResources(Me.cboV2Octave, "cboV2Octave")
        Me.cboV2Octave.Name = "cboV2Octave"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtV3Percent)
        Me.GroupBox4.Controls.Add(Me.lblHi)
        Me.GroupBox4.Controls.Add(Me.lblLo)
        Me.GroupBox4.Controls.Add(Me.lblPercent)
        Me.GroupBox4.Controls.Add(Me.udV3PulseLo)
        Me.GroupBox4.Controls.Add(Me.udV1PulseHi)
        Me.GroupBox4.Controls.Add(Me.udV1PulseLo)
        Me.GroupBox4.Controls.Add(Me.udV3PulseHi)
        Me.GroupBox4.Controls.Add(Me.txtV1Percent)
        Me.GroupBox4.Controls.Add(Me.udV2PulseHi)
        Me.GroupBox4.Controls.Add(Me.udV2PulseLo)
        Me.GroupBox4.Controls.Add(Me.txtV2Percent)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'txtV3Percent
        '
        resources.ApplyResources(Me.txtV3Percent, "txtV3Percent")
        Me.txtV3Percent.Name = "txtV3Percent"
        '
        'lblHi
        '
        resources.ApplyResources(Me.lblHi, "lblHi")
        Me.lblHi.Name = "lblHi"
        '
        'lblLo
        '
        resources.ApplyResources(Me.lblLo, "lblLo")
        Me.lblLo.Name = "lblLo"
        '
        'lblPercent
        '
        resources.ApplyResources(Me.lblPercent, "lblPercent")
        Me.lblPercent.Name = "lblPercent"
        '
        'udV3PulseLo
        '
        resources.ApplyResources(Me.udV3PulseLo, "udV3PulseLo")
        Me.udV3PulseLo.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.udV3PulseLo.Name = "udV3PulseLo"
        '
        'udV1PulseHi
        '
        resources.ApplyResources(Me.udV1PulseHi, "udV1PulseHi")
        Me.udV1PulseHi.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV1PulseHi.Name = "udV1PulseHi"
        '
        'udV1PulseLo
        '
        resources.ApplyResources(Me.udV1PulseLo, "udV1PulseLo")
        Me.udV1PulseLo.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.udV1PulseLo.Name = "udV1PulseLo"
        '
        'udV3PulseHi
        '
        resources.ApplyResources(Me.udV3PulseHi, "udV3PulseHi")
        Me.udV3PulseHi.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV3PulseHi.Name = "udV3PulseHi"
        '
        'txtV1Percent
        '
        resources.ApplyResources(Me.txtV1Percent, "txtV1Percent")
        Me.txtV1Percent.Name = "txtV1Percent"
        '
        'udV2PulseHi
        '
        resources.ApplyResources(Me.udV2PulseHi, "udV2PulseHi")
        Me.udV2PulseHi.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV2PulseHi.Name = "udV2PulseHi"
        '
        'udV2PulseLo
        '
        resources.ApplyResources(Me.udV2PulseLo, "udV2PulseLo")
        Me.udV2PulseLo.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.udV2PulseLo.Name = "udV2PulseLo"
        '
        'txtV2Percent
        '
        resources.ApplyResources(Me.txtV2Percent, "txtV2Percent")
        Me.txtV2Percent.Name = "txtV2Percent"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkV3Tri)
        Me.GroupBox3.Controls.Add(Me.chkV3Saw)
        Me.GroupBox3.Controls.Add(Me.chkV3Pulse)
        Me.GroupBox3.Controls.Add(Me.chkV3Noise)
        Me.GroupBox3.Controls.Add(Me.chkV2Tri)
        Me.GroupBox3.Controls.Add(Me.chkV2Saw)
        Me.GroupBox3.Controls.Add(Me.chkV2Pulse)
        Me.GroupBox3.Controls.Add(Me.chkV2Noise)
        Me.GroupBox3.Controls.Add(Me.chkV1Tri)
        Me.GroupBox3.Controls.Add(Me.chkV1Saw)
        Me.GroupBox3.Controls.Add(Me.chkV1Pulse)
        Me.GroupBox3.Controls.Add(Me.chkV1Noise)
        Me.GroupBox3.Controls.Add(Me.chkV3Sync)
        Me.GroupBox3.Controls.Add(Me.chkV3Ring)
        Me.GroupBox3.Controls.Add(Me.chkV2Sync)
        Me.GroupBox3.Controls.Add(Me.chkV2Ring)
        Me.GroupBox3.Controls.Add(Me.chkV1Sync)
        Me.GroupBox3.Controls.Add(Me.chkV1Ring)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.udV1Attack)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.udV1Release)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.chkV3Output)
        Me.GroupBox3.Controls.Add(Me.udV1Sustain)
        Me.GroupBox3.Controls.Add(Me.udV2Decay)
        Me.GroupBox3.Controls.Add(Me.chkV1Output)
        Me.GroupBox3.Controls.Add(Me.udV1Decay)
        Me.GroupBox3.Controls.Add(Me.chkV2Output)
        Me.GroupBox3.Controls.Add(Me.udV2Sustain)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.udV2Release)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.udV2Attack)
        Me.GroupBox3.Controls.Add(Me.udV3Decay)
        Me.GroupBox3.Controls.Add(Me.udV3Attack)
        Me.GroupBox3.Controls.Add(Me.udV3Sustain)
        Me.GroupBox3.Controls.Add(Me.udV3Release)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'chkV3Tri
        '
        resources.ApplyResources(Me.chkV3Tri, "chkV3Tri")
        Me.chkV3Tri.Name = "chkV3Tri"
        Me.chkV3Tri.UseVisualStyleBackColor = True
        '
        'chkV3Saw
        '
        resources.ApplyResources(Me.chkV3Saw, "chkV3Saw")
        Me.chkV3Saw.Name = "chkV3Saw"
        Me.chkV3Saw.UseVisualStyleBackColor = True
        '
        'chkV3Pulse
        '
        resources.ApplyResources(Me.chkV3Pulse, "chkV3Pulse")
        Me.chkV3Pulse.Name = "chkV3Pulse"
        Me.chkV3Pulse.UseVisualStyleBackColor = True
        '
        'chkV3Noise
        '
        resources.ApplyResources(Me.chkV3Noise, "chkV3Noise")
        Me.chkV3Noise.Name = "chkV3Noise"
        Me.chkV3Noise.UseVisualStyleBackColor = True
        '
        'chkV2Tri
        '
        resources.ApplyResources(Me.chkV2Tri, "chkV2Tri")
        Me.chkV2Tri.Name = "chkV2Tri"
        Me.chkV2Tri.UseVisualStyleBackColor = True
        '
        'chkV2Saw
        '
        resources.ApplyResources(Me.chkV2Saw, "chkV2Saw")
        Me.chkV2Saw.Name = "chkV2Saw"
        Me.chkV2Saw.UseVisualStyleBackColor = True
        '
        'chkV2Pulse
        '
        resources.ApplyResources(Me.chkV2Pulse, "chkV2Pulse")
        Me.chkV2Pulse.Name = "chkV2Pulse"
        Me.chkV2Pulse.UseVisualStyleBackColor = True
        '
        'chkV2Noise
        '
        resources.ApplyResources(Me.chkV2Noise, "chkV2Noise")
        Me.chkV2Noise.Name = "chkV2Noise"
        Me.chkV2Noise.UseVisualStyleBackColor = True
        '
        'chkV1Tri
        '
        resources.ApplyResources(Me.chkV1Tri, "chkV1Tri")
        Me.chkV1Tri.Name = "chkV1Tri"
        Me.chkV1Tri.UseVisualStyleBackColor = True
        '
        'chkV1Saw
        '
        resources.ApplyResources(Me.chkV1Saw, "chkV1Saw")
        Me.chkV1Saw.Name = "chkV1Saw"
        Me.chkV1Saw.UseVisualStyleBackColor = True
        '
        'chkV1Pulse
        '
        resources.ApplyResources(Me.chkV1Pulse, "chkV1Pulse")
        Me.chkV1Pulse.Name = "chkV1Pulse"
        Me.chkV1Pulse.UseVisualStyleBackColor = True
        '
        'chkV1Noise
        '
        resources.ApplyResources(Me.chkV1Noise, "chkV1Noise")
        Me.chkV1Noise.Name = "chkV1Noise"
        Me.chkV1Noise.UseVisualStyleBackColor = True
        '
        'chkV3Sync
        '
        resources.ApplyResources(Me.chkV3Sync, "chkV3Sync")
        Me.chkV3Sync.Name = "chkV3Sync"
        Me.chkV3Sync.UseVisualStyleBackColor = True
        '
        'chkV3Ring
        '
        resources.ApplyResources(Me.chkV3Ring, "chkV3Ring")
        Me.chkV3Ring.Name = "chkV3Ring"
        Me.chkV3Ring.UseVisualStyleBackColor = True
        '
        'chkV2Sync
        '
        resources.ApplyResources(Me.chkV2Sync, "chkV2Sync")
        Me.chkV2Sync.Name = "chkV2Sync"
        Me.chkV2Sync.UseVisualStyleBackColor = True
        '
        'chkV2Ring
        '
        resources.ApplyResources(Me.chkV2Ring, "chkV2Ring")
        Me.chkV2Ring.Name = "chkV2Ring"
        Me.chkV2Ring.UseVisualStyleBackColor = True
        '
        'chkV1Sync
        '
        resources.ApplyResources(Me.chkV1Sync, "chkV1Sync")
        Me.chkV1Sync.Name = "chkV1Sync"
        Me.chkV1Sync.UseVisualStyleBackColor = True
        '
        'chkV1Ring
        '
        resources.ApplyResources(Me.chkV1Ring, "chkV1Ring")
        Me.chkV1Ring.Name = "chkV1Ring"
        Me.chkV1Ring.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'udV1Attack
        '
        resources.ApplyResources(Me.udV1Attack, "udV1Attack")
        Me.udV1Attack.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV1Attack.Name = "udV1Attack"
        Me.udV1Attack.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'udV1Release
        '
        resources.ApplyResources(Me.udV1Release, "udV1Release")
        Me.udV1Release.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV1Release.Name = "udV1Release"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'chkV3Output
        '
        resources.ApplyResources(Me.chkV3Output, "chkV3Output")
        Me.chkV3Output.Name = "chkV3Output"
        Me.chkV3Output.UseVisualStyleBackColor = True
        '
        'udV1Sustain
        '
        resources.ApplyResources(Me.udV1Sustain, "udV1Sustain")
        Me.udV1Sustain.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV1Sustain.Name = "udV1Sustain"
        '
        'udV2Decay
        '
        resources.ApplyResources(Me.udV2Decay, "udV2Decay")
        Me.udV2Decay.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV2Decay.Name = "udV2Decay"
        '
        'chkV1Output
        '
        resources.ApplyResources(Me.chkV1Output, "chkV1Output")
        Me.chkV1Output.Name = "chkV1Output"
        Me.chkV1Output.UseVisualStyleBackColor = True
        '
        'udV1Decay
        '
        resources.ApplyResources(Me.udV1Decay, "udV1Decay")
        Me.udV1Decay.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV1Decay.Name = "udV1Decay"
        '
        'chkV2Output
        '
        resources.ApplyResources(Me.chkV2Output, "chkV2Output")
        Me.chkV2Output.Name = "chkV2Output"
        Me.chkV2Output.UseVisualStyleBackColor = True
        '
        'udV2Sustain
        '
        resources.ApplyResources(Me.udV2Sustain, "udV2Sustain")
        Me.udV2Sustain.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV2Sustain.Name = "udV2Sustain"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'udV2Release
        '
        resources.ApplyResources(Me.udV2Release, "udV2Release")
        Me.udV2Release.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV2Release.Name = "udV2Release"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'udV2Attack
        '
        resources.ApplyResources(Me.udV2Attack, "udV2Attack")
        Me.udV2Attack.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV2Attack.Name = "udV2Attack"
        Me.udV2Attack.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'udV3Decay
        '
        resources.ApplyResources(Me.udV3Decay, "udV3Decay")
        Me.udV3Decay.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV3Decay.Name = "udV3Decay"
        '
        'udV3Attack
        '
        resources.ApplyResources(Me.udV3Attack, "udV3Attack")
        Me.udV3Attack.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV3Attack.Name = "udV3Attack"
        Me.udV3Attack.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'udV3Sustain
        '
        resources.ApplyResources(Me.udV3Sustain, "udV3Sustain")
        Me.udV3Sustain.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV3Sustain.Name = "udV3Sustain"
        '
        'udV3Release
        '
        resources.ApplyResources(Me.udV3Release, "udV3Release")
        Me.udV3Release.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.udV3Release.Name = "udV3Release"
        '
        'tpGenration
        '
        Me.tpGenration.BackColor = System.Drawing.SystemColors.Control
        Me.tpGenration.Controls.Add(Me.GroupBox11)
        Me.tpGenration.Controls.Add(Me.GroupBoxOptions)
        Me.tpGenration.Controls.Add(Me.btnGenerate)
        Me.tpGenration.Controls.Add(Me.GroupBox10)
        Me.tpGenration.Controls.Add(Me.GroupBox9)
        resources.ApplyResources(Me.tpGenration, "tpGenration")
        Me.tpGenration.Name = "tpGenration"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.chkClearSID)
        Me.GroupBox11.Controls.Add(Me.chkComment)
        Me.GroupBox11.Controls.Add(Me.optUseVar)
        Me.GroupBox11.Controls.Add(Me.RadioButton2)
        Me.GroupBox11.Controls.Add(Me.txtVarName)
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.TabStop = False
        '
        'chkClearSID
        '
        resources.ApplyResources(Me.chkClearSID, "chkClearSID")
        Me.chkClearSID.Name = "chkClearSID"
        Me.ToolTip1.SetToolTip(Me.chkClearSID, resources.GetString("chkClearSID.ToolTip"))
        Me.chkClearSID.UseVisualStyleBackColor = True
        '
        'chkComment
        '
        resources.ApplyResources(Me.chkComment, "chkComment")
        Me.chkComment.Name = "chkComment"
        Me.ToolTip1.SetToolTip(Me.chkComment, resources.GetString("chkComment.ToolTip"))
        Me.chkComment.UseVisualStyleBackColor = True
        '
        'optUseVar
        '
        resources.ApplyResources(Me.optUseVar, "optUseVar")
        Me.optUseVar.Name = "optUseVar"
        Me.optUseVar.TabStop = True
        Me.ToolTip1.SetToolTip(Me.optUseVar, resources.GetString("optUseVar.ToolTip"))
        Me.optUseVar.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadioButton2, resources.GetString("RadioButton2.ToolTip"))
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'txtVarName
        '
        resources.ApplyResources(Me.txtVarName, "txtVarName")
        Me.txtVarName.Name = "txtVarName"
        '
        'GroupBoxOptions
        '
        Me.GroupBoxOptions.Controls.Add(Me.txtIncrement)
        Me.GroupBoxOptions.Controls.Add(Me.Label3)
        Me.GroupBoxOptions.Controls.Add(Me.Label13)
        Me.GroupBoxOptions.Controls.Add(Me.txtStart)
        resources.ApplyResources(Me.GroupBoxOptions, "GroupBoxOptions")
        Me.GroupBoxOptions.Name = "GroupBoxOptions"
        Me.GroupBoxOptions.TabStop = False
        '
        'txtIncrement
        '
        resources.ApplyResources(Me.txtIncrement, "txtIncrement")
        Me.txtIncrement.Name = "txtIncrement"
        Me.ToolTip1.SetToolTip(Me.txtIncrement, resources.GetString("txtIncrement.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'txtStart
        '
        resources.ApplyResources(Me.txtStart, "txtStart")
        Me.txtStart.Name = "txtStart"
        Me.ToolTip1.SetToolTip(Me.txtStart, resources.GetString("txtStart.ToolTip"))
        '
        'btnGenerate
        '
        resources.ApplyResources(Me.btnGenerate, "btnGenerate")
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.optGenAssy)
        Me.GroupBox10.Controls.Add(Me.optGenBASIC)
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = False
        '
        'optGenAssy
        '
        resources.ApplyResources(Me.optGenAssy, "optGenAssy")
        Me.optGenAssy.Name = "optGenAssy"
        Me.optGenAssy.TabStop = True
        Me.ToolTip1.SetToolTip(Me.optGenAssy, resources.GetString("optGenAssy.ToolTip"))
        Me.optGenAssy.UseVisualStyleBackColor = True
        '
        'optGenBASIC
        '
        resources.ApplyResources(Me.optGenBASIC, "optGenBASIC")
        Me.optGenBASIC.Name = "optGenBASIC"
        Me.optGenBASIC.TabStop = True
        Me.ToolTip1.SetToolTip(Me.optGenBASIC, resources.GetString("optGenBASIC.ToolTip"))
        Me.optGenBASIC.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkVolume)
        Me.GroupBox9.Controls.Add(Me.chkNotes)
        Me.GroupBox9.Controls.Add(Me.chkGenV3)
        Me.GroupBox9.Controls.Add(Me.chkGenV2)
        Me.GroupBox9.Controls.Add(Me.chkGenV1)
        Me.GroupBox9.Controls.Add(Me.chkFilter)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'chkVolume
        '
        resources.ApplyResources(Me.chkVolume, "chkVolume")
        Me.chkVolume.Name = "chkVolume"
        Me.chkVolume.UseVisualStyleBackColor = True
        '
        'chkNotes
        '
        resources.ApplyResources(Me.chkNotes, "chkNotes")
        Me.chkNotes.Name = "chkNotes"
        Me.ToolTip1.SetToolTip(Me.chkNotes, resources.GetString("chkNotes.ToolTip"))
        Me.chkNotes.UseVisualStyleBackColor = True
        '
        'chkGenV3
        '
        resources.ApplyResources(Me.chkGenV3, "chkGenV3")
        Me.chkGenV3.Name = "chkGenV3"
        Me.chkGenV3.UseVisualStyleBackColor = True
        '
        'chkGenV2
        '
        resources.ApplyResources(Me.chkGenV2, "chkGenV2")
        Me.chkGenV2.Name = "chkGenV2"
        Me.chkGenV2.UseVisualStyleBackColor = True
        '
        'chkGenV1
        '
        resources.ApplyResources(Me.chkGenV1, "chkGenV1")
        Me.chkGenV1.Name = "chkGenV1"
        Me.chkGenV1.UseVisualStyleBackColor = True
        '
        'chkFilter
        '
        resources.ApplyResources(Me.chkFilter, "chkFilter")
        Me.chkFilter.Name = "chkFilter"
        Me.chkFilter.UseVisualStyleBackColor = True
        '
        'btnSetup
        '
        resources.ApplyResources(Me.btnSetup, "btnSetup")
        Me.btnSetup.Name = "btnSetup"
        Me.btnSetup.UseVisualStyleBackColor = True
        '
        'btnPresetSave
        '
        resources.ApplyResources(Me.btnPresetSave, "btnPresetSave")
        Me.btnPresetSave.Name = "btnPresetSave"
        Me.btnPresetSave.UseVisualStyleBackColor = True
        '
        'cboPresets
        '
        Me.cboPresets.FormattingEnabled = True
        Me.cboPresets.Items.AddRange(New Object() {resources.GetString("cboPresets.Items"), resources.GetString("cboPresets.Items1"), resources.GetString("cboPresets.Items2"), resources.GetString("cboPresets.Items3"), resources.GetString("cboPresets.Items4")})
        resources.ApplyResources(Me.cboPresets, "cboPresets")
        Me.cboPresets.Name = "cboPresets"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'btnReset
        '
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.Name = "btnReset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'txtCodeBuffer
        '
        resources.ApplyResources(Me.txtCodeBuffer, "txtCodeBuffer")
        Me.txtCodeBuffer.Name = "txtCodeBuffer"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'btnPlay
        '
        resources.ApplyResources(Me.btnPlay, "btnPlay")
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'chkLock
        '
        resources.ApplyResources(Me.chkLock, "chkLock")
        Me.chkLock.Name = "chkLock"
        Me.chkLock.UseVisualStyleBackColor = True
        '
        'mnuSID
        '
        Me.mnuSID.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.MIDIToolStripMenuItem1})
        resources.ApplyResources(Me.mnuSID, "mnuSID")
        Me.mnuSID.Name = "mnuSID"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MIDIToolStripMenuItem, Me.ToolStripSeparator2, Me.LoadToolStripMenuItem, Me.ToolStripSeparator1, Me.SaveToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        resources.ApplyResources(Me.SettingsToolStripMenuItem, "SettingsToolStripMenuItem")
        '
        'MIDIToolStripMenuItem
        '
        Me.MIDIToolStripMenuItem.Name = "MIDIToolStripMenuItem"
        resources.ApplyResources(Me.MIDIToolStripMenuItem, "MIDIToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        resources.ApplyResources(Me.LoadToolStripMenuItem, "LoadToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = My.Resources.Resources.saveHS
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        resources.ApplyResources(Me.SaveToolStripMenuItem, "SaveToolStripMenuItem")
        '
        'MIDIToolStripMenuItem1
        '
        Me.MIDIToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetectDeviceToolStripMenuItem})
        Me.MIDIToolStripMenuItem1.Name = "MIDIToolStripMenuItem1"
        resources.ApplyResources(Me.MIDIToolStripMenuItem1, "MIDIToolStripMenuItem1")
        '
        'DetectDeviceToolStripMenuItem
        '
        Me.DetectDeviceToolStripMenuItem.Name = "DetectDeviceToolStripMenuItem"
        resources.ApplyResources(Me.DetectDeviceToolStripMenuItem, "DetectDeviceToolStripMenuItem")
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'dlgSIDToolBase
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkLock)
        Me.Controls.Add(Me.btnSetup)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.txtCodeBuffer)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnPresetSave)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.mnuSID)
        Me.Controls.Add(Me.cboPresets)
        Me.Controls.Add(Me.Label15)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuSID
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSIDToolBase"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tpEnvelope.ResumeLayout(False)
        Me.tpEnvelope.PerformLayout()
        Me.grpMIDIMonitor.ResumeLayout(False)
        Me.grpMIDIMonitor.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.tbFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.udVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.udResonance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.udV3PulseLo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV1PulseHi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV1PulseLo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV3PulseHi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV2PulseHi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV2PulseLo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.udV1Attack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV1Release, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV1Sustain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV2Decay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV1Decay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV2Sustain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV2Release, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV2Attack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV3Decay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV3Attack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV3Sustain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udV3Release, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpGenration.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBoxOptions.ResumeLayout(False)
        Me.GroupBoxOptions.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.mnuSID.ResumeLayout(False)
        Me.mnuSID.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
