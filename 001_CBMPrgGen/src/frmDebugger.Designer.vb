Partial Class frmDebugger
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDebugger))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetPCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetMemoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillMemoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMemoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopySourceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddBreakpointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddWatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.RunToAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugSpeedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarpSpeedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtRegisters = New System.Windows.Forms.TextBox()
        Me.MenuStripMain = New System.Windows.Forms.MenuStrip()
        Me.ProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.LoadStateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveStateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StepProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StepOverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.SkipKernalCallsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogActionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetStackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MemoryToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideoRAMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BreakpointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnableAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteAllToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WatchListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddWatchToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BringToFrontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkUpdate = New System.Windows.Forms.CheckBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsBtnLoad = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnRun = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnStop = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnStep = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnStepOver = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnGotoPC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnAddWatch = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnAddBreakpoint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbViewMemory = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.tbDebugSpeed = New System.Windows.Forms.TrackBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCycles = New System.Windows.Forms.Label()
        Me.btnResetCycles = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssHelpLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ScrollBarEx1 = New CustomScrollBar.ScrollBarEx()
        Me.fctbSource = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSkipKernal = New System.Windows.Forms.Label()
        Me.lblEffectiveAddress = New System.Windows.Forms.Label()
        Me.btnNextBank = New System.Windows.Forms.Button()
        Me.btnPrevBank = New System.Windows.Forms.Button()
        Me.txtCopyBuffer = New System.Windows.Forms.TextBox()
        Me.lblReturn = New System.Windows.Forms.Label()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStripMain.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.tbDebugSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.fctbSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetPCToolStripMenuItem, Me.ToolStripSeparator12, Me.SetMemoryToolStripMenuItem, Me.FillMemoryToolStripMenuItem, Me.CopyMemoryToolStripMenuItem, Me.ToolStripSeparator1, Me.CopySourceToolStripMenuItem, Me.ToolStripSeparator17, Me.AddBreakpointToolStripMenuItem, Me.AddWatchToolStripMenuItem, Me.ToolStripSeparator9, Me.RunToAddressToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(213, 204)
        '
        'SetPCToolStripMenuItem
        '
        Me.SetPCToolStripMenuItem.Name = "SetPCToolStripMenuItem"
        Me.SetPCToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.SetPCToolStripMenuItem.Text = "Set PC"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(209, 6)
        '
        'SetMemoryToolStripMenuItem
        '
        Me.SetMemoryToolStripMenuItem.Name = "SetMemoryToolStripMenuItem"
        Me.SetMemoryToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.SetMemoryToolStripMenuItem.Text = "Set Memory..."
        '
        'FillMemoryToolStripMenuItem
        '
        Me.FillMemoryToolStripMenuItem.Name = "FillMemoryToolStripMenuItem"
        Me.FillMemoryToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.FillMemoryToolStripMenuItem.Text = "Fill Memory..."
        '
        'CopyMemoryToolStripMenuItem
        '
        Me.CopyMemoryToolStripMenuItem.Name = "CopyMemoryToolStripMenuItem"
        Me.CopyMemoryToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.CopyMemoryToolStripMenuItem.Text = "Copy Memory..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(209, 6)
        '
        'CopySourceToolStripMenuItem
        '
        Me.CopySourceToolStripMenuItem.Name = "CopySourceToolStripMenuItem"
        Me.CopySourceToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopySourceToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.CopySourceToolStripMenuItem.Text = "Copy Disassembly"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(209, 6)
        '
        'AddBreakpointToolStripMenuItem
        '
        Me.AddBreakpointToolStripMenuItem.Name = "AddBreakpointToolStripMenuItem"
        Me.AddBreakpointToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.AddBreakpointToolStripMenuItem.Text = "Toggle Breakpoint"
        '
        'AddWatchToolStripMenuItem
        '
        Me.AddWatchToolStripMenuItem.Name = "AddWatchToolStripMenuItem"
        Me.AddWatchToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.AddWatchToolStripMenuItem.Text = "Add Watch"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(209, 6)
        '
        'RunToAddressToolStripMenuItem
        '
        Me.RunToAddressToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DebugSpeedToolStripMenuItem, Me.WarpSpeedToolStripMenuItem})
        Me.RunToAddressToolStripMenuItem.Name = "RunToAddressToolStripMenuItem"
        Me.RunToAddressToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.RunToAddressToolStripMenuItem.Text = "Run to Address"
        '
        'DebugSpeedToolStripMenuItem
        '
        Me.DebugSpeedToolStripMenuItem.Name = "DebugSpeedToolStripMenuItem"
        Me.DebugSpeedToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.DebugSpeedToolStripMenuItem.Text = "Debug Speed"
        '
        'WarpSpeedToolStripMenuItem
        '
        Me.WarpSpeedToolStripMenuItem.Name = "WarpSpeedToolStripMenuItem"
        Me.WarpSpeedToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.WarpSpeedToolStripMenuItem.Text = "Warp Speed"
        '
        'txtRegisters
        '
        Me.txtRegisters.BackColor = System.Drawing.SystemColors.Window
        Me.txtRegisters.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegisters.Location = New System.Drawing.Point(12, 0)
        Me.txtRegisters.Multiline = True
        Me.txtRegisters.Name = "txtRegisters"
        Me.txtRegisters.ReadOnly = True
        Me.txtRegisters.Size = New System.Drawing.Size(500, 49)
        Me.txtRegisters.TabIndex = 1
        '
        'MenuStripMain
        '
        Me.MenuStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgramToolStripMenuItem, Me.DebugToolStripMenuItem, Me.RegistersToolStripMenuItem, Me.MemoryToolStripMenuItem1, Me.BreakpointsToolStripMenuItem, Me.WatchListToolStripMenuItem, Me.WindowsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStripMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripMain.Name = "MenuStripMain"
        Me.MenuStripMain.Size = New System.Drawing.Size(526, 24)
        Me.MenuStripMain.TabIndex = 3
        Me.MenuStripMain.Text = "MenuStrip1"
        '
        'ProgramToolStripMenuItem
        '
        Me.ProgramToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStripMenuItem, Me.ToolStripSeparator4, Me.LoadStateToolStripMenuItem, Me.SaveStateToolStripMenuItem, Me.ToolStripSeparator15, Me.ExitToolStripMenuItem})
        Me.ProgramToolStripMenuItem.Name = "ProgramToolStripMenuItem"
        Me.ProgramToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.ProgramToolStripMenuItem.Text = "File"
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Image = CType(resources.GetObject("LoadToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.LoadToolStripMenuItem.Text = "Load"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(126, 6)
        '
        'LoadStateToolStripMenuItem
        '
        Me.LoadStateToolStripMenuItem.Name = "LoadStateToolStripMenuItem"
        Me.LoadStateToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.LoadStateToolStripMenuItem.Text = "Load State"
        '
        'SaveStateToolStripMenuItem
        '
        Me.SaveStateToolStripMenuItem.Name = "SaveStateToolStripMenuItem"
        Me.SaveStateToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.SaveStateToolStripMenuItem.Text = "Save State"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(126, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RunProgramToolStripMenuItem, Me.StopProgramToolStripMenuItem, Me.StepProgramToolStripMenuItem, Me.StepOverToolStripMenuItem, Me.ToolStripSeparator8, Me.SkipKernalCallsToolStripMenuItem, Me.ToolStripSeparator18, Me.LogActionsToolStripMenuItem})
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.DebugToolStripMenuItem.Text = "Debug"
        '
        'RunProgramToolStripMenuItem
        '
        Me.RunProgramToolStripMenuItem.Image = CType(resources.GetObject("RunProgramToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RunProgramToolStripMenuItem.Name = "RunProgramToolStripMenuItem"
        Me.RunProgramToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RunProgramToolStripMenuItem.Text = "Run Program"
        '
        'StopProgramToolStripMenuItem
        '
        Me.StopProgramToolStripMenuItem.Enabled = False
        Me.StopProgramToolStripMenuItem.Image = CType(resources.GetObject("StopProgramToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StopProgramToolStripMenuItem.Name = "StopProgramToolStripMenuItem"
        Me.StopProgramToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.StopProgramToolStripMenuItem.Text = "Stop Program"
        '
        'StepProgramToolStripMenuItem
        '
        Me.StepProgramToolStripMenuItem.Image = CType(resources.GetObject("StepProgramToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StepProgramToolStripMenuItem.Name = "StepProgramToolStripMenuItem"
        Me.StepProgramToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.StepProgramToolStripMenuItem.Text = "Step Program"
        '
        'StepOverToolStripMenuItem
        '
        Me.StepOverToolStripMenuItem.Image = CType(resources.GetObject("StepOverToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StepOverToolStripMenuItem.Name = "StepOverToolStripMenuItem"
        Me.StepOverToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.StepOverToolStripMenuItem.Text = "Step Over"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(177, 6)
        '
        'SkipKernalCallsToolStripMenuItem
        '
        Me.SkipKernalCallsToolStripMenuItem.Name = "SkipKernalCallsToolStripMenuItem"
        Me.SkipKernalCallsToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SkipKernalCallsToolStripMenuItem.Text = "Skip Kernal Calls"
        '
        'LogActionsToolStripMenuItem
        '
        Me.LogActionsToolStripMenuItem.Name = "LogActionsToolStripMenuItem"
        Me.LogActionsToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.LogActionsToolStripMenuItem.Text = "Log Actions"
        '
        'RegistersToolStripMenuItem
        '
        Me.RegistersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetToolStripMenuItem, Me.ToolStripSeparator2, Me.ClearToolStripMenuItem, Me.ToolStripSeparator16, Me.ResetStackToolStripMenuItem})
        Me.RegistersToolStripMenuItem.Name = "RegistersToolStripMenuItem"
        Me.RegistersToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.RegistersToolStripMenuItem.Text = "Registers"
        '
        'SetToolStripMenuItem
        '
        Me.SetToolStripMenuItem.Name = "SetToolStripMenuItem"
        Me.SetToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.SetToolStripMenuItem.Text = "Set..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(139, 6)
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(139, 6)
        '
        'ResetStackToolStripMenuItem
        '
        Me.ResetStackToolStripMenuItem.Name = "ResetStackToolStripMenuItem"
        Me.ResetStackToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ResetStackToolStripMenuItem.Text = "Reset Stack..."
        '
        'MemoryToolStripMenuItem1
        '
        Me.MemoryToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FillToolStripMenuItem, Me.SetToolStripMenuItem1, Me.CopyToolStripMenuItem, Me.ToolStripSeparator13, Me.ViewToolStripMenuItem, Me.VideoRAMToolStripMenuItem, Me.ToolStripSeparator3, Me.FindToolStripMenuItem})
        Me.MemoryToolStripMenuItem1.Name = "MemoryToolStripMenuItem1"
        Me.MemoryToolStripMenuItem1.Size = New System.Drawing.Size(64, 20)
        Me.MemoryToolStripMenuItem1.Text = "Memory"
        '
        'FillToolStripMenuItem
        '
        Me.FillToolStripMenuItem.Name = "FillToolStripMenuItem"
        Me.FillToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.FillToolStripMenuItem.Text = "Fill..."
        '
        'SetToolStripMenuItem1
        '
        Me.SetToolStripMenuItem1.Name = "SetToolStripMenuItem1"
        Me.SetToolStripMenuItem1.Size = New System.Drawing.Size(146, 22)
        Me.SetToolStripMenuItem1.Text = "Set..."
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.CopyToolStripMenuItem.Text = "Copy..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(143, 6)
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ViewToolStripMenuItem.Text = "View..."
        '
        'VideoRAMToolStripMenuItem
        '
        Me.VideoRAMToolStripMenuItem.Name = "VideoRAMToolStripMenuItem"
        Me.VideoRAMToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.VideoRAMToolStripMenuItem.Text = "Video RAM..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(143, 6)
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.FindToolStripMenuItem.Text = "Find..."
        '
        'BreakpointsToolStripMenuItem
        '
        Me.BreakpointsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ToolStripSeparator6, Me.EnableAllToolStripMenuItem, Me.DisableAllToolStripMenuItem, Me.ToolStripSeparator7, Me.DeleteAllToolStripMenuItem1})
        Me.BreakpointsToolStripMenuItem.Name = "BreakpointsToolStripMenuItem"
        Me.BreakpointsToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.BreakpointsToolStripMenuItem.Text = "Breakpoints"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Image = CType(resources.GetObject("AddToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.AddToolStripMenuItem.Text = "Toggle"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(126, 6)
        '
        'EnableAllToolStripMenuItem
        '
        Me.EnableAllToolStripMenuItem.Name = "EnableAllToolStripMenuItem"
        Me.EnableAllToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.EnableAllToolStripMenuItem.Text = "Enable All"
        '
        'DisableAllToolStripMenuItem
        '
        Me.DisableAllToolStripMenuItem.Name = "DisableAllToolStripMenuItem"
        Me.DisableAllToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.DisableAllToolStripMenuItem.Text = "Disable All"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(126, 6)
        '
        'DeleteAllToolStripMenuItem1
        '
        Me.DeleteAllToolStripMenuItem1.Name = "DeleteAllToolStripMenuItem1"
        Me.DeleteAllToolStripMenuItem1.Size = New System.Drawing.Size(129, 22)
        Me.DeleteAllToolStripMenuItem1.Text = "Delete All"
        '
        'WatchListToolStripMenuItem
        '
        Me.WatchListToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddWatchToolStripMenuItem1, Me.DefaultsToolStripMenuItem, Me.ToolStripSeparator5, Me.ClearToolStripMenuItem1})
        Me.WatchListToolStripMenuItem.Name = "WatchListToolStripMenuItem"
        Me.WatchListToolStripMenuItem.Size = New System.Drawing.Size(74, 20)
        Me.WatchListToolStripMenuItem.Text = "Watch List"
        '
        'AddWatchToolStripMenuItem1
        '
        Me.AddWatchToolStripMenuItem1.Image = CType(resources.GetObject("AddWatchToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AddWatchToolStripMenuItem1.Name = "AddWatchToolStripMenuItem1"
        Me.AddWatchToolStripMenuItem1.Size = New System.Drawing.Size(131, 22)
        Me.AddWatchToolStripMenuItem1.Text = "Add watch"
        '
        'DefaultsToolStripMenuItem
        '
        Me.DefaultsToolStripMenuItem.Name = "DefaultsToolStripMenuItem"
        Me.DefaultsToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.DefaultsToolStripMenuItem.Text = "Defaults"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(128, 6)
        '
        'ClearToolStripMenuItem1
        '
        Me.ClearToolStripMenuItem1.Name = "ClearToolStripMenuItem1"
        Me.ClearToolStripMenuItem1.Size = New System.Drawing.Size(131, 22)
        Me.ClearToolStripMenuItem1.Text = "Clear"
        '
        'WindowsToolStripMenuItem
        '
        Me.WindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreToolStripMenuItem, Me.BringToFrontToolStripMenuItem})
        Me.WindowsToolStripMenuItem.Name = "WindowsToolStripMenuItem"
        Me.WindowsToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.WindowsToolStripMenuItem.Text = "Windows"
        '
        'RestoreToolStripMenuItem
        '
        Me.RestoreToolStripMenuItem.Name = "RestoreToolStripMenuItem"
        Me.RestoreToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.RestoreToolStripMenuItem.Text = "Restore position"
        '
        'BringToFrontToolStripMenuItem
        '
        Me.BringToFrontToolStripMenuItem.Name = "BringToFrontToolStripMenuItem"
        Me.BringToFrontToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.BringToFrontToolStripMenuItem.Text = "Bring to front"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'chkUpdate
        '
        Me.chkUpdate.AutoSize = True
        Me.chkUpdate.Location = New System.Drawing.Point(428, 51)
        Me.chkUpdate.Name = "chkUpdate"
        Me.chkUpdate.Size = New System.Drawing.Size(84, 17)
        Me.chkUpdate.TabIndex = 6
        Me.chkUpdate.Text = "Live Update"
        Me.chkUpdate.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(6, 55)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(28, 13)
        Me.lblStatus.TabIndex = 15
        Me.lblStatus.Text = "Idle"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnLoad, Me.ToolStripSeparator10, Me.tsBtnRun, Me.tsBtnStop, Me.tsBtnStep, Me.tsBtnStepOver, Me.tsBtnGotoPC, Me.ToolStripSeparator11, Me.tsBtnAddWatch, Me.tsBtnAddBreakpoint, Me.ToolStripSeparator14, Me.tsbViewMemory, Me.ToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(526, 25)
        Me.ToolStrip1.TabIndex = 17
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsBtnLoad
        '
        Me.tsBtnLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnLoad.Image = CType(resources.GetObject("tsBtnLoad.Image"), System.Drawing.Image)
        Me.tsBtnLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnLoad.Name = "tsBtnLoad"
        Me.tsBtnLoad.Size = New System.Drawing.Size(23, 22)
        Me.tsBtnLoad.Text = "ToolStripButton1"
        Me.tsBtnLoad.ToolTipText = "Load Program"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'tsBtnRun
        '
        Me.tsBtnRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnRun.Image = CType(resources.GetObject("tsBtnRun.Image"), System.Drawing.Image)
        Me.tsBtnRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRun.Name = "tsBtnRun"
        Me.tsBtnRun.Size = New System.Drawing.Size(23, 22)
        Me.tsBtnRun.Text = "ToolStripButton1"
        Me.tsBtnRun.ToolTipText = "Run Program"
        '
        'tsBtnStop
        '
        Me.tsBtnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnStop.Enabled = False
        Me.tsBtnStop.Image = CType(resources.GetObject("tsBtnStop.Image"), System.Drawing.Image)
        Me.tsBtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnStop.Name = "tsBtnStop"
        Me.tsBtnStop.Size = New System.Drawing.Size(23, 22)
        Me.tsBtnStop.Text = "ToolStripButton1"
        Me.tsBtnStop.ToolTipText = "Stop Program"
        '
        'tsBtnStep
        '
        Me.tsBtnStep.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnStep.Image = CType(resources.GetObject("tsBtnStep.Image"), System.Drawing.Image)
        Me.tsBtnStep.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnStep.Name = "tsBtnStep"
        Me.tsBtnStep.Size = New System.Drawing.Size(23, 22)
        Me.tsBtnStep.Text = "ToolStripButton1"
        Me.tsBtnStep.ToolTipText = "Single Step Program"
        '
        'tsBtnStepOver
        '
        Me.tsBtnStepOver.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnStepOver.Image = CType(resources.GetObject("tsBtnStepOver.Image"), System.Drawing.Image)
        Me.tsBtnStepOver.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnStepOver.Name = "tsBtnStepOver"
        Me.tsBtnStepOver.Size = New System.Drawing.Size(23, 22)
        Me.tsBtnStepOver.Text = "Step Over Instruction"
        '
        'tsBtnGotoPC
        '
        Me.tsBtnGotoPC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnGotoPC.Image = Global.CBMPrgGen.My.Resources.Resources.GoToNextHS
        Me.tsBtnGotoPC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnGotoPC.Name = "tsBtnGotoPC"
        Me.tsBtnGotoPC.Size = New System.Drawing.Size(23, 22)
        Me.tsBtnGotoPC.Text = "ToolStripButton1"
        Me.tsBtnGotoPC.ToolTipText = "Goto Current PC"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'tsBtnAddWatch
        '
        Me.tsBtnAddWatch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnAddWatch.Image = CType(resources.GetObject("tsBtnAddWatch.Image"), System.Drawing.Image)
        Me.tsBtnAddWatch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnAddWatch.Name = "tsBtnAddWatch"
        Me.tsBtnAddWatch.Size = New System.Drawing.Size(23, 22)
        Me.tsBtnAddWatch.Text = "ToolStripButton1"
        Me.tsBtnAddWatch.ToolTipText = "Add Watch"
        '
        'tsBtnAddBreakpoint
        '
        Me.tsBtnAddBreakpoint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnAddBreakpoint.Image = CType(resources.GetObject("tsBtnAddBreakpoint.Image"), System.Drawing.Image)
        Me.tsBtnAddBreakpoint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnAddBreakpoint.Name = "tsBtnAddBreakpoint"
        Me.tsBtnAddBreakpoint.Size = New System.Drawing.Size(23, 22)
        Me.tsBtnAddBreakpoint.Text = "ToolStripButton1"
        Me.tsBtnAddBreakpoint.ToolTipText = "Add Breakpoint"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'tsbViewMemory
        '
        Me.tsbViewMemory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbViewMemory.Image = CType(resources.GetObject("tsbViewMemory.Image"), System.Drawing.Image)
        Me.tsbViewMemory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbViewMemory.Name = "tsbViewMemory"
        Me.tsbViewMemory.Size = New System.Drawing.Size(23, 22)
        Me.tsbViewMemory.Text = "Memory Viewer"
        Me.tsbViewMemory.ToolTipText = "Memory Viewer"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        '
        'tbDebugSpeed
        '
        Me.tbDebugSpeed.AutoSize = False
        Me.tbDebugSpeed.Location = New System.Drawing.Point(96, 475)
        Me.tbDebugSpeed.Maximum = 100
        Me.tbDebugSpeed.Minimum = 1
        Me.tbDebugSpeed.Name = "tbDebugSpeed"
        Me.tbDebugSpeed.Size = New System.Drawing.Size(412, 30)
        Me.tbDebugSpeed.TabIndex = 18
        Me.tbDebugSpeed.TickFrequency = 5
        Me.tbDebugSpeed.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.tbDebugSpeed.Value = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(2, 484)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Debugger Speed"
        '
        'lblCycles
        '
        Me.lblCycles.AutoSize = True
        Me.lblCycles.Location = New System.Drawing.Point(6, 76)
        Me.lblCycles.Name = "lblCycles"
        Me.lblCycles.Size = New System.Drawing.Size(101, 13)
        Me.lblCycles.TabIndex = 20
        Me.lblCycles.Text = "Cycles Executed : 0"
        '
        'btnResetCycles
        '
        Me.btnResetCycles.Location = New System.Drawing.Point(428, 71)
        Me.btnResetCycles.Name = "btnResetCycles"
        Me.btnResetCycles.Size = New System.Drawing.Size(80, 23)
        Me.btnResetCycles.TabIndex = 21
        Me.btnResetCycles.Text = "Reset Count"
        Me.btnResetCycles.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssHelpLabel, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 569)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(526, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 25
        '
        'tssHelpLabel
        '
        Me.tssHelpLabel.Name = "tssHelpLabel"
        Me.tssHelpLabel.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(26, 17)
        Me.ToolStripStatusLabel1.Text = "Idle"
        '
        'ScrollBarEx1
        '
        Me.ScrollBarEx1.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.ScrollBarEx1.Location = New System.Drawing.Point(489, 126)
        Me.ScrollBarEx1.Name = "ScrollBarEx1"
        Me.ScrollBarEx1.Size = New System.Drawing.Size(19, 312)
        Me.ScrollBarEx1.TabIndex = 26
        '
        'fctbSource
        '
        Me.fctbSource.AllowDrop = False
        Me.fctbSource.AllowMacroRecording = False
        Me.fctbSource.AutoCompleteBracketsList = New Char() {Global.Microsoft.VisualBasic.ChrW(40), Global.Microsoft.VisualBasic.ChrW(41), Global.Microsoft.VisualBasic.ChrW(123), Global.Microsoft.VisualBasic.ChrW(125), Global.Microsoft.VisualBasic.ChrW(91), Global.Microsoft.VisualBasic.ChrW(93), Global.Microsoft.VisualBasic.ChrW(34), Global.Microsoft.VisualBasic.ChrW(34), Global.Microsoft.VisualBasic.ChrW(39), Global.Microsoft.VisualBasic.ChrW(39)}
        Me.fctbSource.AutoIndent = False
        Me.fctbSource.AutoScrollMinSize = New System.Drawing.Size(184, 14)
        Me.fctbSource.BackBrush = Nothing
        Me.fctbSource.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.fctbSource.CharHeight = 14
        Me.fctbSource.CharWidth = 8
        Me.fctbSource.ContextMenuStrip = Me.ContextMenuStrip1
        Me.fctbSource.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.fctbSource.DisabledColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.fctbSource.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.fctbSource.IsReplaceMode = False
        Me.fctbSource.LeftPadding = 30
        Me.fctbSource.Location = New System.Drawing.Point(3, 126)
        Me.fctbSource.Name = "fctbSource"
        Me.fctbSource.Paddings = New System.Windows.Forms.Padding(0)
        Me.fctbSource.ReadOnly = True
        Me.fctbSource.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.fctbSource.ServiceColors = CType(resources.GetObject("fctbSource.ServiceColors"), FastColoredTextBoxNS.ServiceColors)
        Me.fctbSource.ShowLineNumbers = False
        Me.fctbSource.ShowScrollBars = False
        Me.fctbSource.Size = New System.Drawing.Size(486, 312)
        Me.fctbSource.TabIndex = 0
        Me.fctbSource.Text = "FastColoredTextBox1"
        Me.fctbSource.Zoom = 100
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.lblSkipKernal)
        Me.Panel1.Controls.Add(Me.lblEffectiveAddress)
        Me.Panel1.Controls.Add(Me.btnNextBank)
        Me.Panel1.Controls.Add(Me.btnPrevBank)
        Me.Panel1.Controls.Add(Me.txtCopyBuffer)
        Me.Panel1.Controls.Add(Me.lblReturn)
        Me.Panel1.Controls.Add(Me.txtRegisters)
        Me.Panel1.Controls.Add(Me.chkUpdate)
        Me.Panel1.Controls.Add(Me.btnResetCycles)
        Me.Panel1.Controls.Add(Me.lblCycles)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.ScrollBarEx1)
        Me.Panel1.Controls.Add(Me.fctbSource)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.tbDebugSpeed)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 49)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(526, 520)
        Me.Panel1.TabIndex = 27
        '
        'lblSkipKernal
        '
        Me.lblSkipKernal.AutoSize = True
        Me.lblSkipKernal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSkipKernal.Location = New System.Drawing.Point(6, 104)
        Me.lblSkipKernal.Name = "lblSkipKernal"
        Me.lblSkipKernal.Size = New System.Drawing.Size(127, 13)
        Me.lblSkipKernal.TabIndex = 32
        Me.lblSkipKernal.Text = "Skipping Kernal Calls"
        Me.lblSkipKernal.Visible = False
        '
        'lblEffectiveAddress
        '
        Me.lblEffectiveAddress.Location = New System.Drawing.Point(347, 100)
        Me.lblEffectiveAddress.Name = "lblEffectiveAddress"
        Me.lblEffectiveAddress.Size = New System.Drawing.Size(158, 23)
        Me.lblEffectiveAddress.TabIndex = 31
        '
        'btnNextBank
        '
        Me.btnNextBank.Location = New System.Drawing.Point(170, 444)
        Me.btnNextBank.Name = "btnNextBank"
        Me.btnNextBank.Size = New System.Drawing.Size(151, 23)
        Me.btnNextBank.TabIndex = 30
        Me.btnNextBank.Text = "Next Bank"
        Me.btnNextBank.UseVisualStyleBackColor = True
        '
        'btnPrevBank
        '
        Me.btnPrevBank.Location = New System.Drawing.Point(170, 99)
        Me.btnPrevBank.Name = "btnPrevBank"
        Me.btnPrevBank.Size = New System.Drawing.Size(151, 23)
        Me.btnPrevBank.TabIndex = 29
        Me.btnPrevBank.Text = "Previous Bank"
        Me.btnPrevBank.UseVisualStyleBackColor = True
        '
        'txtCopyBuffer
        '
        Me.txtCopyBuffer.Location = New System.Drawing.Point(370, 73)
        Me.txtCopyBuffer.Name = "txtCopyBuffer"
        Me.txtCopyBuffer.Size = New System.Drawing.Size(52, 20)
        Me.txtCopyBuffer.TabIndex = 28
        Me.txtCopyBuffer.Visible = False
        '
        'lblReturn
        '
        Me.lblReturn.AutoSize = True
        Me.lblReturn.Location = New System.Drawing.Point(6, 95)
        Me.lblReturn.Name = "lblReturn"
        Me.lblReturn.Size = New System.Drawing.Size(10, 13)
        Me.lblReturn.TabIndex = 27
        Me.lblReturn.Text = " "
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(177, 6)
        '
        'frmDebugger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 591)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStripMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStripMain
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDebugger"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Debugger"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStripMain.ResumeLayout(False)
        Me.MenuStripMain.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.tbDebugSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.fctbSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
