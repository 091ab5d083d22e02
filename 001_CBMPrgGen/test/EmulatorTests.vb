Imports System.IO
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' The debugger's 6510 emulator runs a loaded program until a breakpoint.
''' </summary>
Public Class EmulatorTests

    ''' <summary>
    ''' $C000: lda #0, ldx #5, loop: clc, adc #3, dex, bne loop, sta $0200, brk. A breakpoint on
    ''' the brk stops the run there, with five additions done and stored.
    ''' </summary>
    <Fact>
    Public Sub RunsAProgramToABreakpoint()
        NewProject(Constants.targetMachine.C64)
        Dim szPrg As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".prg")
        File.WriteAllBytes(szPrg, Bytes("00 C0 A9 00 A2 05 18 69 03 CA D0 FA 8D 00 02 00"))

        Dim oCPU As New c6510CPU(0)
        Assert.Equal(&HC000, oCPU.LoadProgram(szPrg, True))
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
