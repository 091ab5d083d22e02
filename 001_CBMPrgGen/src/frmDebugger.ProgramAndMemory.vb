Imports System.IO
Imports System.Text.RegularExpressions
Imports FastColoredTextBoxNS

''' <summary>
''' The debugger's set-up and the commands its menus, tool strip and keys call: loading, running,
''' stepping, breakpoints, watches, memory and the windows it opens.
''' </summary>
Partial Public Class frmDebugger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A debugger on a 6502 (c6510CPU) or, with b65816, a 65816 (c65816CPU), with the program
    ''' szFile loaded when one is given (a .prg, or a .dbg from a build).
    ''' </summary>
    Public Sub New(ByVal szFile As String, ByVal b65816 As Boolean)

        InitializeComponent()

        m_b65816Mode = b65816
        If m_b65816Mode Then
            oEMU = New c65816CPU(0)
        Else
            oEMU = New c6510CPU(0)
        End If
        m_cBreakpoints = oEMU.GetBreakPointList()
        m_cMemoryViews = New Collection
        m_cVideoViews = New Collection
        m_nCycleCount = 0

        RedStyle = New TextStyle(Brushes.Red, Nothing, FontStyle.Regular)
        BlueStyle = New TextStyle(Brushes.Blue, Nothing, FontStyle.Regular)

        frmWatches = New frmWatches(Me)
        frmStack = New frmStack(Me)
        frmBreakpoints = New frmBreakpoints(Me)
        frmStateManager = New frmStateManager(Me)
        frmTranscript = New frmTranscript
        AddHandler frmWatches.AddWatchToolStripMenuItem2.Click, AddressOf AddWatchToolStripMenuItem2_Click
        AddHandler frmWatches.RemoveWatchToolStripMenuItem.Click, AddressOf RemoveWatchToolStripMenuItem_Click
        AddHandler frmWatches.ContextMenuStripWatches.Opening, AddressOf ContextMenuStripWatches_Opening

        tbDebugSpeed.Value = Math.Max(tbDebugSpeed.Minimum, Math.Min(tbDebugSpeed.Maximum, My.Settings.cfgDebuggerExecSpeed))
        ' Ctrl+K toggles skipping of KERNAL calls.
        SkipKernalCallsToolStripMenuItem.ShortcutKeys = Keys.Control Or Keys.K
        SkipKernalCallsToolStripMenuItem.Checked = oEMU.m_bSkipKernal
        lblSkipKernal.Visible = oEMU.m_bSkipKernal
        LogActionsToolStripMenuItem.Checked = My.Settings.cfgDebugLogTransactions
        btnNextBank.Visible = m_b65816Mode
        btnPrevBank.Visible = m_b65816Mode
        Location = My.Settings.cfgDebuggerPosition

        PreLoad()

        If szFile <> "" Then
            LoadProgramFile(szFile)
        Else
            fctbSource.Text = oEMU.ShowDisassembly(0)
            txtRegisters.Text = oEMU.ShowRegisters()
        End If

    End Sub

    ''' <summary>
    ''' The tool windows stay with the debugger; memory and video windows left open last time are
    ''' opened again when cfgDebugPersistWindows is set.
    ''' </summary>
    Private Sub frmDebugger_Load(sender As Object, e As EventArgs) Handles Me.Load
        frmWatches.Show(Me)
        frmStack.Show(Me)
        frmBreakpoints.Show(Me)
        frmStateManager.Show(Me)
        frmTranscript.Show(Me)
        frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
        frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)
        frmBreakpoints.ShowBreakpoints()

        If My.Settings.cfgDebugPersistWindows Then
            For Each szView As String In My.Settings.cfgDebugWindows
                If szView <> "empty" Then ViewMemory(szView)
            Next
            For Each szView As String In My.Settings.cfgVideoDebugWindows
                If szView <> "empty" Then ViewVideoMemory(szView)
            Next
        End If
        UpdateCycleCount()
    End Sub

#Region "Program"

    ''' <summary>
    ''' Loads a program into the emulator (a file dialog asks when szFile is empty). With
    ''' cfgUseOverlay set the VICE snapshot cfgOverlay goes into memory first, under the program.
    ''' </summary>
    Public Sub LoadProgramFile(Optional ByVal szFile As String = "")
        If My.Settings.cfgUseOverlay Then LoadVICESnapshot()

        Dim nStart As Integer = oEMU.LoadProgram(szFile, True)
        If nStart = -1 Then Exit Sub

        m_szFilename = szFile
        m_bProgramLoaded = True
        Me.Text = "Debugger - " & Path.GetFileName(szFile)
        m_cBreakpoints = oEMU.GetBreakPointList()

        txtRegisters.Text = oEMU.ShowRegisters()
        frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)
        frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
        frmBreakpoints.ShowBreakpoints()

        ScrollBarEx1.Value = oEMU.PCReg And &HFFFF
        fctbSource.Text = oEMU.ShowDisassembly(ScrollBarEx1.Value)
        lblStatus.Text = "Status : Loaded"
        tssHelpLabel.Text = "Loaded " & szFile
        RefreshDebugMemory()
    End Sub

    ''' <summary>
    ''' Runs from the PC, one instruction a timer tick at the speed the slider sets, until a
    ''' breakpoint, an illegal instruction or Stop.
    ''' </summary>
    Public Sub RunProgram()
        m_bKeepRunning = True
        SetRunningState(True)
        Timer1.Interval = Math.Max(1, My.Settings.cfgDebugSlowExecTime + 1 - tbDebugSpeed.Value)
        Timer1.Start()
        frmTranscript.Log("Run")
    End Sub

    ''' <summary>
    ''' Runs from the PC as fast as the emulator goes, until a breakpoint, an illegal instruction
    ''' or Stop (the window is serviced between instructions so Stop can be pressed).
    ''' </summary>
    Private Sub RunProgramWarp()
        m_bKeepRunning = True
        m_bPrgRunning = True
        SetRunningState(True)
        Dim nCount As Integer = 0
        Do While m_bKeepRunning
            If oEMU.ExecuteInstruction(True) = False Then Exit Do
            m_nCycleCount += oEMU.m_nLastInstructionCycles
            nCount += 1
            If nCount Mod 2000 = 0 Then Application.DoEvents()
        Loop
        m_nCycleCount += oEMU.m_nLastInstructionCycles
        ProgramStopped()
    End Sub

    Public Sub StopProgram()
        Timer1.Stop()
        m_bKeepRunning = False
        ProgramStopped()
        frmTranscript.Log("Stop")
    End Sub

    ''' <summary>
    ''' Executes the one instruction at the PC.
    ''' </summary>
    Public Sub StepProgram()
        If m_bPrgRunning Then Exit Sub
        oEMU.ExecuteInstruction(False)
        m_nCycleCount += oEMU.m_nLastInstructionCycles
        ShowState()
    End Sub

    ''' <summary>
    ''' Moves the PC past the instruction there without executing it (a JSR is skipped, not
    ''' called).
    ''' </summary>
    Public Sub StepProgramNoRun()
        If m_bPrgRunning Then Exit Sub
        oEMU.m_bExecute = False
        oEMU.ExecuteInstruction(False)
        oEMU.m_bExecute = True
        ShowState()
        frmTranscript.Log("Skip")
    End Sub

    ''' <summary>
    ''' A JSR (or the 65816's JSL) is run to its return: a one-shot breakpoint goes on the next
    ''' instruction and the program runs. Any other instruction is stepped.
    ''' </summary>
    Public Sub StepOverJSR()
        If m_bPrgRunning Then Exit Sub
        Dim nLength As Integer = 0
        Select Case oEMU.CurrentInstruction()
            Case &H20
                nLength = 3
            Case &H22, &HFC
                If m_b65816Mode Then nLength = If(oEMU.CurrentInstruction() = &H22, 4, 3)
        End Select
        If nLength = 0 Then
            StepProgram()
            Exit Sub
        End If
        oEMU.AddBreakpoint(cBreakpoint.BreakPointSource.BPPC, cBreakpoint.BreakPointType.EqualTo, oEMU.PCReg + nLength, 0, True, True)
        m_bSteppingOverJSR = True
        RunProgram()
    End Sub

    ''' <summary>
    ''' The run controls while running (only Stop) or stopped.
    ''' </summary>
    Private Sub SetRunningState(ByVal bRunning As Boolean)
        tsBtnRun.Enabled = Not bRunning
        tsBtnStep.Enabled = Not bRunning
        tsBtnStepOver.Enabled = Not bRunning
        tsBtnStop.Enabled = bRunning
        RunProgramToolStripMenuItem.Enabled = Not bRunning
        StopProgramToolStripMenuItem.Enabled = bRunning
        StepProgramToolStripMenuItem.Enabled = Not bRunning
        StepOverToolStripMenuItem.Enabled = Not bRunning
        If bRunning Then lblStatus.Text = "Status : Running..."
    End Sub

    Private Sub ProgramStopped()
        m_bPrgRunning = False
        SetRunningState(False)
        ShowState(True)
    End Sub

    ''' <summary>
    ''' Registers, stack, watches, status, cycles, memory views and the listing after a step or a
    ''' stop; with bFollowPC the listing moves to the PC.
    ''' </summary>
    Private Sub ShowState(Optional ByVal bFollowPC As Boolean = False)
        txtRegisters.Text = oEMU.ShowRegisters()
        frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)
        frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
        UpdateStatus()
        UpdateCycleCount()
        RefreshDebugMemory()
        RerenderDisassemblyDisplay(bFollowPC)
        fctbSource.Refresh()
    End Sub

    ''' <summary>
    ''' Why the program stopped, the effective address of the next instruction, and the
    ''' breakpoints (a one-shot breakpoint is gone once hit).
    ''' </summary>
    Private Sub UpdateStatus()
        If Not m_bPrgRunning Then
            m_bSteppingOverJSR = False
            Select Case oEMU.HaltReason()
                Case Constants.DBGHaltReason.Breakpoint
                    lblStatus.Text = "Status : Breakpoint at $" & CInt(oEMU.PCReg And &HFFFF).ToString("X4")
                Case Constants.DBGHaltReason.IllegalInstruction
                    lblStatus.Text = "Status : Illegal instruction at $" & CInt(oEMU.PCReg And &HFFFF).ToString("X4")
                Case Constants.DBGHaltReason.StackFull
                    lblStatus.Text = "Status : Stack full"
                Case Constants.DBGHaltReason.StackEmpty
                    lblStatus.Text = "Status : Stack empty"
                Case Else
                    lblStatus.Text = "Status : Stopped"
            End Select

            oEMU.m_bGetEffectiveAddress = True
            oEMU.ExecuteInstruction(False)
            oEMU.m_bGetEffectiveAddress = False
            lblEffectiveAddress.Text = oEMU.EffectiveAddress
        End If
        ToolStripStatusLabel1.Text = If(m_bPrgRunning, "Running", "Idle")
        m_cBreakpoints = oEMU.GetBreakPointList()
        frmBreakpoints.ShowBreakpoints()
    End Sub

    ''' <summary>
    ''' Saves the debugger's settings and the memory and video windows open, and stops any run.
    ''' Called both by Exit and by the closing form, so it may run twice.
    ''' </summary>
    Public Sub CloseDebugger()
        Timer1.Stop()
        m_bKeepRunning = False
        m_bPrgRunning = False

        My.Settings.cfgDebuggerPosition = Me.Location
        My.Settings.cfgDebuggerExecSpeed = tbDebugSpeed.Value

        Dim cViews As New Specialized.StringCollection
        For Each oView As frmDBGMemory In m_cMemoryViews
            If Not oView.IsDisposed Then cViews.Add(oView.GetViewInfo())
        Next
        If cViews.Count = 0 Then cViews.Add("empty")
        My.Settings.cfgDebugWindows = cViews

        Dim cVideo As New Specialized.StringCollection
        For Each oView As frmScreenRAM In m_cVideoViews
            If Not oView.IsDisposed Then cVideo.Add(oView.GetViewInfo())
        Next
        If cVideo.Count = 0 Then cVideo.Add("empty")
        My.Settings.cfgVideoDebugWindows = cVideo
    End Sub

#End Region

#Region "Listing"

    ''' <summary>
    ''' The address at the start of a listing line, or -1 for a line without one.
    ''' </summary>
    Private Function GetLineAddress(ByVal szLine As String) As Integer
        Dim mAddress As Match = Regex.Match(szLine, "^([0-9A-Fa-f]{4})\s")
        If Not mAddress.Success Then Return -1
        Return Convert.ToInt32(mAddress.Groups(1).Value, 16)
    End Function

    ''' <summary>
    ''' The addresses of the first and last lines shown. nAddressMode is Relative while the window
    ''' holds a full page that the next page follows on from, Absolute when the listing has run
    ''' into the end of memory.
    ''' </summary>
    Private Function GetAddressRangeFromWindow(ByRef nStartAddress As Integer, ByRef nEndAddress As Integer, ByRef nAddressMode As Integer) As Boolean
        Dim lAddresses As New List(Of Integer)
        For Each szLine As String In fctbSource.Lines
            Dim nAddress As Integer = GetLineAddress(szLine)
            If nAddress >= 0 Then lAddresses.Add(nAddress)
        Next
        If lAddresses.Count = 0 Then Return False
        nStartAddress = lAddresses(0)
        nEndAddress = lAddresses(lAddresses.Count - 1)
        If lAddresses.Count >= 22 Then
            nAddressMode = CBMDisAsm6502.AddressMode.Relative
        Else
            nAddressMode = CBMDisAsm6502.AddressMode.Absolute
        End If
        Return True
    End Function

    ''' <summary>
    ''' The address range of the selected listing lines: from the first line's address to the last
    ''' byte of the last line's instruction; with bFirstLineOnly, just the line the selection
    ''' starts on. In 65816 mode the data bank is added. Returns the index of that first line.
    ''' </summary>
    Private Function GetSelectedAddressRange(ByRef nStartAddress As Integer, ByRef nEndAddress As Integer, ByVal bFirstLineOnly As Boolean) As Integer
        Dim nFirst As Integer = Math.Min(fctbSource.Selection.Start.iLine, fctbSource.Selection.End.iLine)
        Dim nLast As Integer = Math.Max(fctbSource.Selection.Start.iLine, fctbSource.Selection.End.iLine)
        If bFirstLineOnly Then nLast = nFirst

        nStartAddress = Math.Max(0, GetLineAddress(fctbSource.Lines(nFirst)))
        Dim nLastAddress As Integer = Math.Max(0, GetLineAddress(fctbSource.Lines(nLast)))
        If bFirstLineOnly Then
            nEndAddress = nStartAddress
        Else
            nEndAddress = nLastAddress + Math.Max(1, InstructionLength(nLastAddress)) - 1
        End If

        If m_b65816Mode Then
            nStartAddress += oEMU.DBReg * 65536
            nEndAddress += oEMU.DBReg * 65536
        End If
        Return nFirst
    End Function

    ''' <summary>
    ''' The bytes of the instruction at an address, from the emulator's own listing.
    ''' </summary>
    Private Function InstructionLength(ByVal nAddress As Integer) As Integer
        Dim aszLines() As String = CStr(oEMU.ShowDisassembly(nAddress)).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        If aszLines.Length < 2 Then Return 0
        Return GetLineAddress(aszLines(1)) - GetLineAddress(aszLines(0))
    End Function

    ''' <summary>
    ''' How far a scroll moves the listing. Down: the first instruction (a line) or the last one (a
    ''' page, which then starts after it). Up: the bytes the window spans.
    ''' </summary>
    Private Function GetByteAdjust(ByVal nStartAddress As Integer, ByVal nEndAddress As Integer, ByVal bDown As Boolean, ByVal bLargeChange As Boolean) As Integer
        If Not bDown Then Return nEndAddress - nStartAddress
        If bLargeChange Then Return InstructionLength(nEndAddress)
        Return InstructionLength(nStartAddress)
    End Function

    Private Sub ScrollDownSmallChange()
        Dim nStartAddress As Integer
        Dim nEndAddress As Integer
        Dim nAddressMode As Integer
        If GetAddressRangeFromWindow(nStartAddress, nEndAddress, nAddressMode) AndAlso nAddressMode = CBMDisAsm6502.AddressMode.Relative Then
            Dim nAdj As Integer = GetByteAdjust(nStartAddress, nEndAddress, True, False)
            If nAdj > 0 Then fctbSource.Text = oEMU.ShowDisassembly(nStartAddress + nAdj)
        End If
    End Sub

    ''' <summary>
    ''' One line up: decoding starts a few bytes back, moving on a byte until it falls in step with
    ''' the instruction at the top.
    ''' </summary>
    Private Sub ScrollUpSmallChange()
        Dim nStartAddress As Integer
        Dim nEndAddress As Integer
        Dim nAddressMode As Integer
        If Not GetAddressRangeFromWindow(nStartAddress, nEndAddress, nAddressMode) OrElse nStartAddress = 0 Then Exit Sub
        For nBack As Integer = 8 To 1 Step -1
            Dim szContents As String = oEMU.ShowDisassemblyRenderWindow(Math.Max(0, nStartAddress - nBack), nStartAddress, False)
            If szContents <> "retry" Then
                fctbSource.Text = szContents
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Redraws the listing: in place while the PC is on it, otherwise (or when bFollowPC is set)
    ''' moved to the PC.
    ''' </summary>
    Public Sub RerenderDisassemblyDisplay(ByVal bFollowPC As Boolean)
        Dim nStartAddress As Integer
        Dim nEndAddress As Integer
        Dim nAddressMode As Integer
        Dim nPC As Integer = oEMU.PCReg And &HFFFF
        If Not bFollowPC AndAlso GetAddressRangeFromWindow(nStartAddress, nEndAddress, nAddressMode) AndAlso nPC >= nStartAddress AndAlso nPC <= nEndAddress Then
            fctbSource.Text = oEMU.ShowDisassembly(nStartAddress)
        Else
            RerenderDisassemblyDisplay(Math.Max(0, nPC - gnRenderAdjust), True)
        End If
    End Sub

    ''' <summary>
    ''' The listing from nAddress, decoded in step with the instructions around it; with
    ''' bMoveScrollBar the scroll bar follows.
    ''' </summary>
    Public Sub RerenderDisassemblyDisplay(ByVal nAddress As Integer, ByVal bMoveScrollBar As Boolean)
        fctbSource.Text = oEMU.RenderDebugWindow(nAddress)
        If bMoveScrollBar Then ScrollBarEx1.Value = nAddress And &HFFFF
    End Sub

#End Region

#Region "Breakpoints and watches"

    ''' <summary>
    ''' A PC breakpoint on the selected line's address is added, or removed when there is one.
    ''' </summary>
    Public Sub ToggleBreakpoint(ByVal bFirstLineOnly As Boolean)
        Dim nStartAddress As Integer = 0
        Dim nEndAddress As Integer = 0
        GetSelectedAddressRange(nStartAddress, nEndAddress, bFirstLineOnly)
        If oEMU.BreakpointExists(nStartAddress) Then
            oEMU.RemoveBreakpoint(nStartAddress)
        Else
            oEMU.AddBreakpoint(cBreakpoint.BreakPointSource.BPPC, cBreakpoint.BreakPointType.EqualTo, nStartAddress, 0, True)
        End If
        frmBreakpoints.BreakpointsChanged()
        frmTranscript.Log("Breakpoint $" & nStartAddress.ToString("X4"))
    End Sub

    ''' <summary>
    ''' Watches the memory the selected line's instruction uses (its last $ operand), or the
    ''' line's own address when it has none. A watch already there is not added twice.
    ''' </summary>
    Public Sub AddWatch()
        Dim nStartAddress As Integer = 0
        Dim nEndAddress As Integer = 0
        GetSelectedAddressRange(nStartAddress, nEndAddress, True)
        Dim mOperand As Match = Regex.Match(fctbSource.Lines(fctbSource.Selection.Start.iLine), "(?<!#)\$([0-9A-Fa-f]{2,4})\b(?!.*\$)")
        Dim nAddress As Integer = If(mOperand.Success, Convert.ToInt32(mOperand.Groups(1).Value, 16), nStartAddress)
        oEMU.AddWatch(nAddress)
        frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
        frmTranscript.Log("Watch $" & nAddress.ToString("X4"))
    End Sub

    ''' <summary>
    ''' A number written in hex ($ in front) or decimal; -1 when it is neither.
    ''' </summary>
    Private Function ParseAddress(ByVal szValue As String) As Integer
        szValue = Trim(szValue)
        Try
            If szValue.StartsWith("$") Then Return Convert.ToInt32(szValue.Substring(1), 16)
            Return Convert.ToInt32(szValue, 10)
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The numbers of a line such as "$C000 $C0FF $00", -1 for any that is not a number.
    ''' </summary>
    Private Function ParseAddressList(ByVal szValues As String) As List(Of Integer)
        Dim lValues As New List(Of Integer)
        For Each szValue As String In Trim(szValues).Split(New Char() {" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            lValues.Add(ParseAddress(szValue))
        Next
        Return lValues
    End Function

    ''' <summary>
    ''' Brings the window up to date after a saved state has been loaded into the emulator.
    ''' </summary>
    Public Sub RefreshAfterLoadState()
        m_cBreakpoints = oEMU.GetBreakPointList()
        ScrollBarEx1.Value = oEMU.PCReg And &HFFFF
        fctbSource.Text = oEMU.ShowDisassembly(ScrollBarEx1.Value)
        ShowState()
    End Sub

#End Region

#Region "Memory"

    ''' <summary>
    ''' Bytes written from the selected line's address on (dlgSetMemory).
    ''' </summary>
    Public Sub SetMemory()
        Dim nStartAddress As Integer = 0
        Dim nEndAddress As Integer = 0
        GetSelectedAddressRange(nStartAddress, nEndAddress, True)
        Dim dlg As New dlgSetMemory
        dlg.m_nStartAddr = nStartAddress And &HFFFF
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim nAddress As Integer = dlg.StartAddress
        For Each nValue As Integer In dlg.Values
            oEMU.SetMemory(nAddress, CByte(nValue))
            nAddress += 1
        Next
        frmTranscript.Log("Set $" & dlg.StartAddress.ToString("X4"))
        RefreshAfterMemoryChange()
    End Sub

    ''' <summary>
    ''' A block of memory filled with one value; the selected lines give the block by default.
    ''' </summary>
    Private Sub FillMemory()
        Dim nStartAddress As Integer = 0
        Dim nEndAddress As Integer = 0
        GetSelectedAddressRange(nStartAddress, nEndAddress, False)
        Dim lValues As List(Of Integer) = ParseAddressList(InputBox("Fill memory (start end value):", "Fill", "$" & nStartAddress.ToString("X4") & " $" & nEndAddress.ToString("X4") & " $00"))
        If lValues.Count <> 3 OrElse lValues.Contains(-1) OrElse lValues(2) > 255 OrElse lValues(1) < lValues(0) Then Exit Sub
        oEMU.SetMemory(lValues(0), lValues(1), CByte(lValues(2)))
        frmTranscript.Log("Fill $" & lValues(0).ToString("X4") & " $" & lValues(1).ToString("X4") & " $" & lValues(2).ToString("X2"))
        RefreshAfterMemoryChange()
    End Sub

    ''' <summary>
    ''' A block of memory copied to another address; the selected lines give the block by default.
    ''' </summary>
    Public Sub CopyMemory()
        Dim nStartAddress As Integer = 0
        Dim nEndAddress As Integer = 0
        GetSelectedAddressRange(nStartAddress, nEndAddress, False)
        Dim lValues As List(Of Integer) = ParseAddressList(InputBox("Copy memory (start end destination):", "Copy", "$" & nStartAddress.ToString("X4") & " $" & nEndAddress.ToString("X4") & " $"))
        If lValues.Count <> 3 OrElse lValues.Contains(-1) OrElse lValues(1) < lValues(0) Then Exit Sub
        oEMU.CopyMemory(lValues(0), lValues(1), lValues(2))
        frmTranscript.Log("Copy $" & lValues(0).ToString("X4") & " $" & lValues(1).ToString("X4") & " $" & lValues(2).ToString("X4"))
        RefreshAfterMemoryChange()
    End Sub

    ''' <summary>
    ''' Searches memory, after the selected line, for bytes ("$A9 00") or quoted text; the listing
    ''' and the memory windows move to the first match.
    ''' </summary>
    Private Sub FindInMemory()
        Dim nStartAddress As Integer = 0
        Dim nEndAddress As Integer = 0
        GetSelectedAddressRange(nStartAddress, nEndAddress, True)
        Dim szFind As String = Trim(InputBox("Find bytes (e.g. $A9 $00) or ""text"":", "Find"))
        If szFind = "" Then Exit Sub

        Dim lFind As New List(Of Byte)
        If szFind.StartsWith("""") Then
            For Each c As Char In szFind.Trim(""""c)
                lFind.Add(CByte(AscW(Char.ToUpper(c)) And &HFF))
            Next
        Else
            For Each nValue As Integer In ParseAddressList(szFind)
                If nValue < 0 Or nValue > 255 Then Exit Sub
                lFind.Add(CByte(nValue))
            Next
        End If
        If lFind.Count = 0 Then Exit Sub

        Dim abyMemory() As Byte = oEMU.GetMemBuffer()
        Dim nBase As Integer = nStartAddress And &HFF0000
        For nOffset As Integer = 1 To 65536
            Dim nAddress As Integer = ((nStartAddress And &HFFFF) + nOffset) And &HFFFF
            Dim bMatch As Boolean = True
            For i As Integer = 0 To lFind.Count - 1
                If abyMemory(nBase + ((nAddress + i) And &HFFFF)) <> lFind(i) Then
                    bMatch = False
                    Exit For
                End If
            Next
            If bMatch Then
                ScrollBarEx1.Value = nAddress
                fctbSource.Text = oEMU.ShowDisassembly(nAddress)
                For Each oView As frmDBGMemory In m_cMemoryViews
                    If Not oView.IsDisposed Then oView.ShowFrom(nBase + nAddress)
                Next
                tssHelpLabel.Text = "Found at $" & nAddress.ToString("X4")
                Exit Sub
            End If
        Next
        tssHelpLabel.Text = "Not found"
    End Sub

    Private Sub RefreshAfterMemoryChange()
        RefreshDebugMemory()
        fctbSource.Text = oEMU.ShowDisassembly(ScrollBarEx1.Value)
        frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
    End Sub

    ''' <summary>
    ''' Redraws the open memory and video windows from the emulator's memory.
    ''' </summary>
    Public Sub RefreshDebugMemory()
        For Each oView As frmDBGMemory In m_cMemoryViews
            If Not oView.IsDisposed Then oView.RefreshView()
        Next
        For Each oView As frmScreenRAM In m_cVideoViews
            If Not oView.IsDisposed Then oView.RefreshView()
        Next
    End Sub

    ''' <summary>
    ''' A new memory window: at the selected line's address, or as described by szViewInfo (a
    ''' window saved by CloseDebugger).
    ''' </summary>
    Public Sub ViewMemory(ByVal szViewInfo As String)
        Dim nStartAddress As Integer = 0
        Dim nEndAddress As Integer = 0
        If szViewInfo = "" Then GetSelectedAddressRange(nStartAddress, nEndAddress, True)
        m_nMemWinID += 1
        m_frmDBGMem = New frmDBGMemory(Me, nStartAddress, szViewInfo)
        m_frmDBGMem.Text = "Memory " & m_nMemWinID.ToString
        m_cMemoryViews.Add(m_frmDBGMem, m_nMemWinID.ToString)
        m_frmDBGMem.Show(Me)
    End Sub

    ''' <summary>
    ''' A new window showing the target's screen memory as characters, or one saved by
    ''' CloseDebugger (szViewInfo).
    ''' </summary>
    Public Sub ViewVideoMemory(ByVal szViewInfo As String)
        Dim oView As New frmScreenRAM(Me, szViewInfo)
        m_cVideoViews.Add(oView)
        oView.Show(Me)
    End Sub

#End Region

#Region "Menu items"

    Private Sub DebugSpeedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DebugSpeedToolStripMenuItem.Click
        RunToAddressToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Runs to the selected address at full speed.
    ''' </summary>
    Private Sub WarpSpeedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WarpSpeedToolStripMenuItem.Click
        Dim nAddr1 As Integer = 0
        Dim nAddr2 As Integer = 0
        GetSelectedAddressRange(nAddr1, nAddr2, True)
        oEMU.AddBreakpoint(cBreakpoint.BreakPointSource.BPPC, cBreakpoint.BreakPointType.EqualTo, nAddr1, 0, True, True)
        RunProgramWarp()
    End Sub

    Private Sub FillMemoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FillMemoryToolStripMenuItem.Click, FillToolStripMenuItem.Click
        FillMemory()
    End Sub

    Private Sub FindToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindToolStripMenuItem.Click
        FindInMemory()
    End Sub

    Private Sub LoadStateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadStateToolStripMenuItem.Click
        frmStateManager.LoadState()
    End Sub

    Private Sub SaveStateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveStateToolStripMenuItem.Click
        frmStateManager.SaveState()
    End Sub

    Private Sub LogActionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogActionsToolStripMenuItem.Click
        My.Settings.cfgDebugLogTransactions = Not My.Settings.cfgDebugLogTransactions
        LogActionsToolStripMenuItem.Checked = My.Settings.cfgDebugLogTransactions
    End Sub

    Private Sub SkipKernalCallsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SkipKernalCallsToolStripMenuItem.Click
        SetSkipKernalFromTranscript(Not oEMU.m_bSkipKernal)
        lblSkipKernal.Visible = oEMU.m_bSkipKernal
        frmTranscript.Log("SkipKernal " & If(oEMU.m_bSkipKernal, "On", "Off"))
    End Sub

#End Region

End Class
