Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' Debug Project hands the editor's breakpoints to the debugger with their addresses, the 65816
''' emulator keeps its register widths in native mode, and the console's "?" knows the labels
''' and variables of the last build.
''' </summary>
Public Class DebuggerTests

    ''' <summary>
    ''' Builds the project as Debug > Debug Project does and returns the debugger it opens.
    ''' </summary>
    Private Function DebugProject(ByVal oProject As Project) As frmDebugger
        oProject.BuildToDebugger()
        Return Application.OpenForms.OfType(Of frmDebugger)().Last()
    End Function

    ''' <summary>
    ''' Sets a breakpoint on a line (counted from 0) of a file, as the editor's Toggle Breakpoint does.
    ''' </summary>
    Private Sub SetBreakpoint(ByVal oProject As Project, ByVal szFile As String, ByVal nLine As Integer)
        oProject.FindSourceFile(szFile).m_cBreakpoints.Add(New cBreakpoint With {
            .eSource = cBreakpoint.BreakPointSource.BPPC, .eType = cBreakpoint.BreakPointType.EqualTo, .bEnabled = True, .nSourceLine = nLine})
    End Sub

    ''' <summary>
    ''' The second file of a 6502 project builds after the first ($C000 before $C100); a breakpoint
    ''' on its third line (inx, after the two bytes of ldx #2) is listed by the debugger at $C102.
    ''' </summary>
    <Fact>
    Public Sub DebugProjectGivesASecondFileBreakpointItsAddress()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "*=$c000", " lda #1", " jsr sub", " rts"),
            "sub.asm", String.Join(vbCrLf, "*=$c100", "sub ldx #2", " inx", " rts"))
        SetBreakpoint(oProject, "sub.asm", 2)

        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            Dim aBreakpoints() As cBreakpoint = frm.m_cBreakpoints.Cast(Of cBreakpoint)().ToArray()
            Assert.Single(aBreakpoints)
            Assert.Equal(&HC102, aBreakpoints(0).nValue)
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A 65816 project debugged to a breakpoint in its second file: in native mode with 16-bit
    ''' registers, tax leaves the accumulator 16 bits wide (M clear), so sta stores both bytes.
    ''' </summary>
    <Fact>
    Public Sub Runs65816SixteenBitLoadsAndStores()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " clc", " xce", " rep #$30", " longa on", " longi on",
                                    " lda #$1234", " tax", " ldy #$5678", " jmp $2100"),
            "store.asm", String.Join(vbCrLf, "*=$2100", " sta $3000", " stx $3002", " sty $3004", " brk"))
        SetBreakpoint(oProject, "store.asm", 4)

        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            Dim oCPU As c65816CPU = frm.oEMU
            Dim nSteps As Integer = 0
            Do While oCPU.ExecuteInstruction(True)
                ' From rep #$30 (ending at $2004) on, bit 5 of native mode is the accumulator
                ' width and stays clear; checked at each step, before a set one makes sta throw.
                If oCPU.PCReg >= &H2004 Then Assert.Equal(0, oCPU.SRReg And &H20)
                nSteps += 1
                Assert.True(nSteps < 20, "no stop at the breakpoint")
            Loop

            Assert.Equal(Constants.DBGHaltReason.Breakpoint, oCPU.HaltReason())
            Assert.Equal(&H2109, oCPU.PCReg)
            Assert.Equal(&H1234, oCPU.AReg)
            Assert.Equal(&H1234, oCPU.XReg)
            Assert.Equal(&H5678, oCPU.YReg)
            Assert.Equal(Bytes("34 12 34 12 78 56"), oCPU.GetRAMBuffer(&H3000, &H3005))
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' XCE swaps carry and the emulation bit as the debugger steps it: clc / xce goes native with
    ''' carry set, and sec / xce goes back to emulation with carry clear.
    ''' </summary>
    <Fact>
    Public Sub XCESwapsCarryAndTheEmulationBit()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " clc", " xce", " rep #$30", " sec", " xce", " brk"))
        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            Dim oCPU As c65816CPU = frm.oEMU
            Dim anStatus As New List(Of Integer)
            For n As Integer = 1 To 5
                oCPU.ExecuteInstruction(True)
                anStatus.Add(oCPU.SRReg)
            Next
            Assert.Equal(&H31, anStatus(1))
            Assert.Equal(&H1, anStatus(2))
            Assert.Equal(0, anStatus(4) And &H1)
            ' Back in emulation mode the stack pointer is cut to page one: $2050 becomes $0150.
            Dim oNative As c65816CPU = New65816(&H2000, "18 FB C2 30 A2 50 20 9A 38 FB")
            For n As Integer = 1 To 7
                oNative.ExecuteInstruction(False)
            Next
            Assert.Equal(&H150, oNative.SPReg)
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' After a build the console's "?" evaluates the build's labels and variables (the command
    ''' comes upper-cased) alongside numbers; a name the build does not hold stays unknown.
    ''' </summary>
    <Fact>
    Public Sub ConsoleEvaluatesLabelsAfterABuild()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "main.asm", String.Join(vbCrLf,
            "border = $d020", "*=$c000", "start lda #1", "loop sta border", " jmp loop"))
        Assert.NotNull(Build(oProject))

        Dim oParser As New CmdParser
        oParser.ParseCommand("? loop+1")
        Assert.Equal("LOOP+1 = $c003", oParser.CmdResult())
        oParser.ParseCommand("? border")
        Assert.Equal("BORDER = $d020", oParser.CmdResult())
        oParser.ParseCommand("? nowhere")
        Assert.Equal("Unknown symbol: NOWHERE", oParser.CmdResult())
    End Sub

    ''' <summary>
    ''' Loads hex bytes at an address of a new 6510 and sets the PC there.
    ''' </summary>
    Private Function New6510(ByVal nAddress As Integer, ByVal szHex As String) As c6510CPU
        Dim oCPU As New c6510CPU(nAddress)
        Dim aby() As Byte = Bytes(szHex)
        For n As Integer = 0 To aby.Length - 1
            oCPU.SetMemory(nAddress + n, aby(n))
        Next
        Return oCPU
    End Function

    ''' <summary>
    ''' 6510 steps: dex from 0 stops at a breakpoint on X = $FF and iny from $FF at one on Y = 0;
    ''' adc ($fe,x) with X = 1 takes its pointer from $FF and $00; sbc sets V on a signed overflow,
    ''' and decimal sbc takes off the borrow and keeps carry set when nothing is borrowed; a taken
    ''' bne at $C0FE whose target is on the page after it costs 3 cycles.
    ''' </summary>
    <Fact>
    Public Sub Runs6510WrapsAndSubtractions()
        Dim oCPU As c6510CPU = New6510(&HC000, "A0 FF CA A2 01 C8 A0 02 A9 01 18 61 FE 38 A9 50 E9 B0 F8 38 A9 50 E9 25 18 A9 50 E9 25 D8")
        oCPU.AddBreakpoint(cBreakpoint.BreakPointSource.BPXReg, cBreakpoint.BreakPointType.EqualTo, &HFF, 0, True)
        oCPU.AddBreakpoint(cBreakpoint.BreakPointSource.BPYReg, cBreakpoint.BreakPointType.EqualTo, 0, 0, True)
        oCPU.SetMemory(&HFF, &H34)
        oCPU.SetMemory(&H0, &H12)
        oCPU.SetMemory(&H100, &HC1)
        oCPU.SetMemory(&H1234, &H10)
        Dim abRun As New List(Of Boolean), anA As New List(Of Integer), anSR As New List(Of Integer)
        For n As Integer = 1 To 19
            abRun.Add(oCPU.ExecuteInstruction(True))
            anA.Add(oCPU.AReg) : anSR.Add(oCPU.SRReg)
        Next
        Assert.Equal({True, False, True, False, True}, abRun.Take(5))
        Assert.Equal(&H11, anA(7))
        Assert.Equal(&HA0, anA(10))
        Assert.Equal(&H40, anSR(10) And &H41)
        Assert.Equal(&H25, anA(14))
        Assert.Equal(1, anSR(14) And 1)
        Assert.Equal(&H24, anA(17))
        Assert.Equal(1, anSR(17) And 1)

        oCPU.SetMemory(&HC0FE, &HD0)
        oCPU.SetMemory(&HC0FF, &H2)
        oCPU.PCReg = &HC0FE
        oCPU.ExecuteInstruction(True)
        Assert.Equal(&HC102, oCPU.PCReg)
        Assert.Equal(3, oCPU.m_nLastInstructionCycles)
    End Sub

    ''' <summary>
    ''' The debugger's views of a 6510: bne with operand $80 at $C000 is listed as a branch back to
    ''' $BF82; the effective address of lda $c000 reads the same twice; the stack marks an even SP
    ''' in words; and loading a state twice leaves its one label once.
    ''' </summary>
    <Fact>
    Public Sub Shows6510BranchesAddressesStackAndState()
        Dim oCPU As c6510CPU = New6510(&HC000, "D0 80 AD 00 C0 48")
        Assert.Contains("BNE $BF82", oCPU.ShowDisassembly(&HC000).ToUpper())

        oCPU.PCReg = &HC002
        oCPU.m_bGetEffectiveAddress = True
        oCPU.ExecuteInstruction(False)
        oCPU.m_bGetEffectiveAddress = False
        Dim szFirst As String = oCPU.EffectiveAddress
        Assert.Equal(szFirst, oCPU.EffectiveAddress)

        oCPU.PCReg = &HC005
        oCPU.ExecuteInstruction(True)
        Assert.Equal(&HFE, oCPU.SPReg)
        Assert.Contains("-->", oCPU.ShowStack(True))

        Dim szState As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        IO.File.WriteAllText(szState, "<DebuggerState><Labels><Label><LabelText>start</LabelText><LabelValue>49152</LabelValue></Label></Labels></DebuggerState>")
        Assert.Equal(1, oCPU.LoadState(szState))
        Assert.Equal(1, oCPU.LoadState(szState))
        Assert.Equal(1, oCPU.GetLabelList().Count)
    End Sub

    ''' <summary>
    ''' 65816 with 8-bit index registers: dex from 0 gives $FF and iny from $FF gives 0; after pld
    ''' sets the direct page to $0100, sta $10 stores at $0110.
    ''' </summary>
    <Fact>
    Public Sub Runs65816IndexWrapAndDirectPage()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " clc", " xce", " sep #$30", " ldx #0", " dex", " ldy #$ff", " iny",
                                    " pea $0100", " pld", " lda #$42", " sta $10", " brk"))
        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            Dim oCPU As c65816CPU = frm.oEMU
            For n As Integer = 1 To 11
                oCPU.ExecuteInstruction(True)
            Next
            Assert.Equal(&HFF, oCPU.XReg)
            Assert.Equal(0, oCPU.YReg)
            Assert.Equal(Bytes("00 42"), oCPU.GetRAMBuffer(&H10, &H10).Concat(oCPU.GetRAMBuffer(&H110, &H110)).ToArray())
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Steps 65816 machine code from $2000. In emulation mode asl a keeps A a byte ($81 gives $02
    ''' and carry). In native 16-bit mode phd / pld give D back, and trb clears the bits of A.
    ''' </summary>
    <Fact>
    Public Sub Runs65816ShiftsStackAndBitInstructions()
        Dim oCPU As New c65816CPU(&H2000)
        Dim aCode() As Byte = Bytes("A9 81 0A")
        For n As Integer = 0 To aCode.Length - 1
            oCPU.SetMemory(&H2000 + n, aCode(n))
        Next
        For n As Integer = 1 To 2
            oCPU.ExecuteInstruction(False)
        Next
        Assert.Equal(&H2, oCPU.AReg)
        Assert.Equal(1, oCPU.SRReg And 1)

        ' clc xce rep #$30, lda #$1234 tcd phd, lda #0 tcd pld tdc sta $3000, lda #$000f trb $3002
        oCPU = New c65816CPU(&H2000)
        aCode = Bytes("18 FB C2 30 A9 34 12 5B 0B A9 00 00 5B 2B 7B 8D 00 30 A9 0F 00 1C 02 30")
        For n As Integer = 0 To aCode.Length - 1
            oCPU.SetMemory(&H2000 + n, aCode(n))
        Next
        oCPU.SetMemory(&H3002, &HFF) : oCPU.SetMemory(&H3003, &HFF)
        For n As Integer = 1 To 13
            oCPU.ExecuteInstruction(False)
        Next
        Assert.Equal(&H2018, oCPU.PCReg)
        Assert.Equal(Bytes("34 12 F0 FF"), oCPU.GetRAMBuffer(&H3000, &H3003))
    End Sub

    ''' <summary>
    ''' The debugger's Copy Memory with the destination inside the source block copies the block,
    ''' on both emulators: $1000-$1003 holding 1 2 3 4 copied to $1001 gives 1 1 2 3 4.
    ''' </summary>
    <Fact>
    Public Sub CopyMemoryCopiesOntoAnOverlappingDestination()
        Dim o65816 As New c65816CPU(0)
        Dim o6510 As New c6510CPU(0)
        For n As Integer = 0 To 3
            o65816.SetMemory(&H1000 + n, CByte(n + 1))
            o6510.SetMemory(&H1000 + n, CByte(n + 1))
        Next
        o65816.CopyMemory(&H1000, &H1003, &H1001)
        o6510.CopyMemory(&H1000, &H1003, &H1001)
        Assert.Equal(Bytes("01 01 02 03 04"), o65816.GetRAMBuffer(&H1000, &H1004))
        Assert.Equal(Bytes("01 01 02 03 04"), o6510.GetRAMBuffer(&H1000, &H1004))
    End Sub

    ''' <summary>
    ''' A VIC 20 snapshot laid under a loaded program (unexpanded: 1 KB at $0000, 4 KB at $1000,
    ''' colour RAM, then KERNAL, BASIC and character ROM) keeps its RAM next to the ROM it brings.
    ''' </summary>
    <Fact>
    Public Sub LoadsAVIC20SnapshotUnderAProgram()
        Dim oProject As Project = NewProject(Constants.targetMachine.VIC20)
        Dim Fill = Function(nCount As Integer, byValue As Byte) Enumerable.Repeat(byValue, nCount)
        Dim Block = Function(szName As String, abyData As IEnumerable(Of Byte)) Text.Encoding.ASCII.GetBytes(szName.PadRight(16, ChrW(0))).
            Concat(Bytes("01 00")).Concat(BitConverter.GetBytes(abyData.Count() + 22)).Concat(abyData)
        Dim szSnapshot As String = oProject.Location & "vic.vsf"
        IO.File.WriteAllBytes(szSnapshot, Text.Encoding.ASCII.GetBytes("VICE Snapshot File" & ChrW(26)).Concat(Bytes("02 00")).
            Concat(Text.Encoding.ASCII.GetBytes("VIC20".PadRight(16, ChrW(0)))).
            Concat(Block("VIC20MEM", Bytes("00").Concat(Fill(1024, &H11)).Concat(Fill(4096, &H22)).Concat(Fill(2048, &H3)))).
            Concat(Block("VIC20ROM", Bytes("07").Concat(Fill(8192, &HEE)).Concat(Fill(8192, &HBB)).Concat(Fill(4096, &HCC)))).ToArray())
        IO.File.WriteAllBytes(oProject.Location & "p.prg", Bytes("00 18 EA 60"))
        CBMPrgGen.My.Settings.cfgOverlay = szSnapshot
        CBMPrgGen.My.Settings.cfgUseOverlay = True

        Dim frm As New frmDebugger("", False)
        Try
            frm.Show()
            frm.LoadProgramFile(oProject.Location & "p.prg")
            Dim oCPU As c6510CPU = frm.oEMU
            Assert.Equal(Bytes("11 22 EA EE BB CC"), {&H10, &H1000, &H1800, &HE000, &HC000, &H8000}.Select(Function(n) CByte(oCPU.GetMemory(n))))
        Finally
            CBMPrgGen.My.Settings.cfgUseOverlay = False
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the debugger's program, which stays in bank 0, until it stops (at a brk) and returns
    ''' its CPU.
    ''' </summary>
    Private Function RunToBrk(ByVal frm As frmDebugger) As c65816CPU
        Dim oCPU As c65816CPU = frm.oEMU
        Dim nSteps As Integer = 0
        Do While oCPU.ExecuteInstruction(True)
            nSteps += 1
            Assert.True(nSteps < 100 And oCPU.PCReg < &H10000, "no stop at a brk in bank 0")
        Loop
        Return oCPU
    End Function

    ''' <summary>
    ''' With 16-bit registers, absolute loads and ADC/AND/EOR/ORA take both bytes, the immediate
    ''' forms are three bytes long, CPX/CPY keep their 16-bit result, BIT # leaves V alone and
    ''' ADC ($20,X) is two bytes long.
    ''' </summary>
    <Fact>
    Public Sub Runs65816SixteenBitImmediateAndAbsoluteOperations()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " clc", " xce", " rep #$30", " longa on", " longi on",
                                    " ldx data", " ldy data+2", " cpx #$1234", " bne bad", " cpy #$0200", " bcs bad",
                                    " lda data+4", " and #$0ff0", " eor #$1001", " ora #$2000", " and data+6", " eor data+8",
                                    " ora data+10", " clc", " adc data+12", " clv", " bit #$4000", " bvs bad", " beq bad",
                                    " sta $3000", " ldx data+14", " adc ($20,x)", " sta $3002", " brk", "bad brk",
                                    "data word $1234,$0100,$ff0f,$fff0,$0101,$4000,$0100,0"))
        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            Dim oCPU As c65816CPU = RunToBrk(frm)
            Assert.Equal(&H100, oCPU.YReg)
            Assert.Equal(&H7F01, oCPU.AReg)
            Assert.Equal(Bytes("01 7F 01 7F"), oCPU.GetRAMBuffer(&H3000, &H3003))
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' RTI takes the low byte of a stacked return address first, RTS stays in the program bank
    ''' whatever the data bank, STZ $10,X clears $14 with X=4, RTS comes back after a JSR, and TXS
    ''' leaves the flags alone.
    ''' </summary>
    <Fact>
    Public Sub Returns65816FromStackedAddressesAndStoresZeroPageIndexed()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " lda #>back", " pha", " lda #<back", " pha", " php", " rti", " brk",
                                    "back lda #$01", " pha", " plb", " pea home-1", " rts", " brk",
                                    "home lda #$55", " sta $14", " sta $15", " ldx #$04", " stz $10,x", " jsr sub",
                                    " ldx #$ff", " lda #$01", " txs", " brk", "sub rts"))
        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            Dim oCPU As c65816CPU = RunToBrk(frm)
            Assert.Equal(1, oCPU.AReg)
            Assert.Equal(Bytes("00 55"), oCPU.GetRAMBuffer(&H14, &H15))
            Assert.Equal(0, oCPU.SRReg And &H82)
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The listing shows BRL $FFFD and BRA $80 as backward branches; in data bank 1 the window up
    ''' to $FFFF is found, also when it starts fewer than 22 lines before it, and the last page is
    ''' read from bank 1.
    ''' </summary>
    <Fact>
    Public Sub Lists65816BackwardBranchesAndBankWindows()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " byte $82,$fd,$ff,$80,$80", " brk"))
        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            Dim oCPU As c65816CPU = frm.oEMU
            Dim szListing As String = oCPU.ShowDisassembly(&H2000)
            Assert.Contains("BRL $2000", szListing)
            Assert.Contains("BRA $1F85", szListing)
            oCPU.DBReg = 1
            oCPU.SetMemory(&H1FFFF, &HEA)
            Assert.Contains("FFFF ", oCPU.ShowDisassemblyRenderEndWindow(&HFFA5, &HFFFF))
            Assert.StartsWith("FFF0 ", oCPU.ShowDisassemblyRenderEndWindow(&HFFF0, &HFFFF))
            Assert.Contains("NOP", oCPU.ShowDisassemblyRenderBackwards(&HFFFF))
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads hex bytes at an address of a new 65816 and sets the PC there.
    ''' </summary>
    Private Function New65816(ByVal nAddress As Integer, ByVal szHex As String) As c65816CPU
        Dim oCPU As New c65816CPU(nAddress)
        Dim aby() As Byte = Bytes(szHex)
        For n As Integer = 0 To aby.Length - 1
            oCPU.SetMemory(nAddress + n, aby(n))
        Next
        Return oCPU
    End Function

    ''' <summary>
    ''' A program loaded without debug info has no width changes recorded, and still lists.
    ''' </summary>
    <Fact>
    Public Sub Lists65816CodeLoadedWithoutDebugInfo()
        Assert.Contains("NOP", New65816(&H2000, "EA 00").ShowDisassembly(&H2000))
    End Sub

    ''' <summary>
    ''' Block moves copy A + 1 bytes: mvn with A = 3 copies $1000-$1003 to $1100 and leaves X and Y
    ''' one past the last byte; mvp copies $1003 down to $1000 into $1203-$1200 and leaves them one
    ''' below it.
    ''' </summary>
    <Fact>
    Public Sub Runs65816BlockMoves()
        For Each szCode As String In {"54 00 00", "44 00 00"}
            Dim oCPU As c65816CPU = New65816(&H2000, szCode)
            For n As Integer = 0 To 3
                oCPU.SetMemory(&H1000 + n, CByte(n + 1))
            Next
            Dim bForward As Boolean = szCode.StartsWith("54")
            oCPU.AReg = 3
            oCPU.XReg = If(bForward, &H1000, &H1003)
            oCPU.YReg = If(bForward, &H1100, &H1203)
            oCPU.ExecuteInstruction(False)
            Dim nTo As Integer = If(bForward, &H1100, &H1200)
            Assert.Equal(Bytes("01 02 03 04"), oCPU.GetRAMBuffer(nTo, nTo + 3))
            Assert.Equal(If(bForward, &H1004, &HFFF), oCPU.XReg)
            Assert.Equal(If(bForward, &H1104, &H11FF), oCPU.YReg)
        Next
    End Sub

    ''' <summary>
    ''' jsr (table,x) at $2002 and jmp (table,x) at $2005 take their target from the table entry
    ''' that X picks, two at $200A, and its rts comes back to the jmp after the jsr.
    ''' </summary>
    <Fact>
    Public Sub Runs65816IndexedIndirectJumps()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " ldx #2", " jsr (table,x)", " jmp (table,x)", " brk",
                                    "one brk", "two iny", " rts", "table word one, two"))
        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            Dim oCPU As c65816CPU = frm.oEMU
            Dim anPC As New List(Of Integer)
            For n As Integer = 1 To 5
                oCPU.ExecuteInstruction(True)
                anPC.Add(oCPU.PCReg)
            Next
            Assert.Equal({&H2002, &H200A, &H200B, &H2005, &H200A}, anPC)
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' pei ($10) with the direct page at $0100 pushes the word at $0110, and pld takes it back.
    ''' </summary>
    <Fact>
    Public Sub Runs65816PushEffectiveIndirect()
        Dim oCPU As c65816CPU = New65816(&H2000, "D4 10 2B")
        oCPU.DPReg = &H100
        oCPU.SetMemory(&H110, &H34) : oCPU.SetMemory(&H111, &H12)
        oCPU.ExecuteInstruction(False)
        oCPU.ExecuteInstruction(False)
        Assert.Equal(&H1234, oCPU.DPReg)
    End Sub

    ''' <summary>
    ''' With 16-bit registers the indexed and indirect stores write both bytes of A, X and Y.
    ''' </summary>
    <Fact>
    Public Sub Runs65816SixteenBitIndexedAndIndirectStores()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " clc", " xce", " rep #$30", " longa on", " longi on",
                                    " lda #$3000", " sta $10", " lda #$1234", " ldx #2", " ldy #4", " sta ($10)", " sta ($10),y",
                                    " sta $3006,x", " sta $3008,y", " sta ($0e,x)", " sta $20,x", " stx $30,y", " sty $40,x", " brk"))
        Dim frm As frmDebugger = DebugProject(oProject)
        ' A failed step shows its error in a message box; closing it stops the run.
        Dim tmr As Timer = AnswerModal(Of Form)(Sub(dlg) dlg.Close(), Function(f) f.Modal)
        Try
            Dim oCPU As c65816CPU = RunToBrk(frm)
            Assert.Equal(Bytes("34 12 00 00 34 12 00 00 34 12 00 00 34 12"), oCPU.GetRAMBuffer(&H3000, &H300D))
            Assert.Equal(Bytes("34 12"), oCPU.GetRAMBuffer(&H22, &H23))
            Assert.Equal(Bytes("02 00"), oCPU.GetRAMBuffer(&H34, &H35))
            Assert.Equal(Bytes("04 00"), oCPU.GetRAMBuffer(&H42, &H43))
        Finally
            tmr.Stop()
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The listing up to $FFFF steps back over instructions of their own length: with lda #5 at
    ''' $FFFA, sta $d020 at $FFFC and nop at $FFFF, both emulators list the lda and sta lines where
    ''' they start and no line at $FFFE.
    ''' </summary>
    <Fact>
    Public Sub ListsBackwardOverInstructionsOfDifferentLengths()
        Dim o6510 As c6510CPU = New6510(&HFFFA, "A9 05 8D 20 D0 EA")
        Dim frm As frmDebugger = DebugProject(NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$fffa", " lda #5", " sta $d020", " nop")))
        Try
            Dim o65816 As c65816CPU = frm.oEMU
            For Each szListing As String In {o6510.ShowDisassemblyRenderBackwards(&HFFFF), o65816.ShowDisassemblyRenderBackwards(&HFFFF)}
                Assert.Matches("FFFC .*8D 20 D0 +STA \$D020", szListing)
                Assert.Matches("FFFA .*A9 05 +LDA #\$05", szListing)
                Assert.DoesNotContain("FFFE ", szListing)
            Next
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' With a 16-bit accumulator lsr a shifts $1234 to $091A, and ror a with carry set gives $848D
    ''' and clears carry.
    ''' </summary>
    <Fact>
    Public Sub Runs65816SixteenBitShiftsRight()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " clc", " xce", " rep #$30", " longa on", " longi on",
                                    " lda #$1234", " lsr a", " sta $3000", " sec", " ror a", " sta $3002", " brk"))
        Dim frm As frmDebugger = DebugProject(oProject)
        ' A failed step shows its error in a message box; closing it stops the run.
        Dim tmr As Timer = AnswerModal(Of Form)(Sub(dlg) dlg.Close(), Function(f) f.Modal)
        Try
            Dim oCPU As c65816CPU = RunToBrk(frm)
            Assert.Equal(Bytes("1A 09 8D 84"), oCPU.GetRAMBuffer(&H3000, &H3003))
            Assert.Equal(0, oCPU.SRReg And 1)
        Finally
            tmr.Stop()
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Stack relative operands lie above SP, where PHA and PEA put their bytes: with 1 pushed, $FF
    ''' adc 1,s in 8-bit emulation mode gives 0 with carry and zero set, ora 1,s then clears zero,
    ''' and lda (1,s),y after pea $3000 with Y = 2 reads $3002.
    ''' </summary>
    <Fact>
    Public Sub Runs65816StackRelativeOperands()
        Dim oCPU As c65816CPU = New65816(&H2000, "A9 01 48 A9 FF 18 63 01 03 01 F4 00 30 A0 02 B3 01")
        oCPU.SetMemory(&H3002, &H5A)
        For n As Integer = 1 To 5
            oCPU.ExecuteInstruction(False)
        Next
        Assert.Equal(0, oCPU.AReg)
        Assert.Equal(3, oCPU.SRReg And 3)
        oCPU.ExecuteInstruction(False)
        Assert.Equal(1, oCPU.AReg)
        Assert.Equal(0, oCPU.SRReg And 2)
        For n As Integer = 1 To 3
            oCPU.ExecuteInstruction(False)
        Next
        Assert.Equal(&H5A, oCPU.AReg)
    End Sub

    ''' <summary>
    ''' Skip moves a 65816 program's PC past each instruction without running it: adc ($10,x), a
    ''' 16-bit lda #, jmp and rts.
    ''' </summary>
    <Fact>
    Public Sub Skips65816InstructionsWithoutRunningThem()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " clc", " xce", " rep #$30", " longa on", " longi on",
                                    " adc ($10,x)", " lda #$1234", " jmp $3000", " rts", " brk"))
        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            For n As Integer = 1 To 3
                frm.StepProgram()
            Next
            Dim anPC As New List(Of Integer)
            For n As Integer = 1 To 4
                frm.StepProgramNoRun()
                anPC.Add(frm.oEMU.PCReg)
            Next
            Assert.Equal({&H2006, &H2009, &H200C, &H200D}, anPC)
            Assert.Equal(0, frm.oEMU.AReg)
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A listing that starts between the program's start and a width change reads the immediate
    ''' there with the width in force at its start, whatever a longer listing before left set.
    ''' </summary>
    <Fact>
    Public Sub Lists65816ImmediatesBeforeAWidthChangeFromAnyStart()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "supercpu", "*=$2000", " clc", " lda #$12", " rep #$20", " longa on", " lda #$1234", " nop"))
        Dim frm As frmDebugger = DebugProject(oProject)
        Try
            Dim oCPU As c65816CPU = frm.oEMU
            oCPU.ShowDisassembly(&H2000)
            Dim szListing As String = oCPU.ShowDisassembly(&H2001)
            Assert.Matches("2001 .*A9 12 +LDA #\$12", szListing)
            Assert.Matches("2005 .*A9 34 12 +LDA #\$1234", szListing)
        Finally
            frm.Close()
        End Try
    End Sub

End Class
