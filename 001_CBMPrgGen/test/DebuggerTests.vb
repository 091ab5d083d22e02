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

End Class
