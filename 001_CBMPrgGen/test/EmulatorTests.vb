Imports System.IO
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' Debug Project: the build hands the program to the debugger through its .dbg file, and the 6510
''' emulator runs it until a breakpoint.
''' </summary>
Public Class EmulatorTests

    ''' <summary>
    ''' $C000: lda #0, ldx #5, loop: clc, adc #3, dex, bne loop, sta $0200, brk. A breakpoint on
    ''' the brk stops the run there, with five additions done and stored.
    ''' </summary>
    <Fact>
    Public Sub RunsAProgramToABreakpoint()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "main.asm", String.Join(vbCrLf,
            "*=$c000", " lda #0", " ldx #5", "loop clc", " adc #3", " dex", " bne loop", " sta $0200", " brk"))
        oProject.BuildToDebugger()
        For Each frm As frmDebugger In Application.OpenForms.OfType(Of frmDebugger)().ToList()
            frm.Close()
        Next

        Dim oCPU As New c6510CPU(0)
        Assert.Equal(&HC000, oCPU.LoadProgram(Path.ChangeExtension(MiscFunctions.GetOutputPrgName(oProject.ExeName), ".dbg"), True))
        oCPU.AddBreakpoint(cBreakpoint.BreakPointSource.BPPC, cBreakpoint.BreakPointType.EqualTo, &HC00D, 0, True)
        Dim nSteps As Integer = 0
        Do While oCPU.ExecuteInstruction(True)
            nSteps += 1
            Assert.True(nSteps < 100, "no stop at the breakpoint")
        Loop

        Assert.Equal(Constants.DBGHaltReason.Breakpoint, oCPU.HaltReason())
        Assert.Equal(&HC00D, oCPU.PCReg)
        Assert.Equal(15, oCPU.AReg)
        Assert.Equal(0, oCPU.XReg)
        Assert.Equal(15, CInt(oCPU.GetMemory(&H200)))
        Assert.Equal(2, oCPU.SRReg And 3)
    End Sub

End Class
