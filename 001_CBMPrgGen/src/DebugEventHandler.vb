Option Explicit On

Module DebugEventHandler
    Sub DebugProject()
        frmMain.m_project.BuildToDebugger()
    End Sub
    Sub DebugProgram()
        DebugPrg()
    End Sub
    Sub DebugOpen()
        Select Case My.Settings.cfgDebugger
            Case eDebuggers.VICE
                LaunchVICEDebugger(frmMain.m_project.ExeName)
            Case eDebuggers.C64
                LaunchC64Debugger(frmMain.m_project.ExeName)
            Case Else
                ' Any other debugger setting opens the built-in window. Debug65816Open differs
                ' only by passing True.
                Dim frmDbg As New frmDebugger("", False)
                frmDbg.Show()
        End Select
    End Sub
    Sub Debug65816Open()
        Dim frmDbg65816 As New frmDebugger("", True)
        frmDbg65816.Show()
    End Sub
    Sub DebugDisableAll()
        ' Breakpoints live on each file's open editor form. Files without a form are skipped and
        ' keep their breakpoints.
        For Each srcFile As SourceFile In frmMain.m_project.m_Source
            Dim frm As frmProgram = srcFile.m_frmProgram
            If frm IsNot Nothing Then
                For Each BrkPt As cBreakpoint In frm.Breakpoints
                    BrkPt.bEnabled = False
                Next
                ' Redraw so the editor shows the breakpoint markers in their new state.
                frm.FastColoredTextBox1.Refresh()
            End If
        Next
    End Sub

    Sub DebugDeleteAll()
        Dim iyn As Integer
        iyn = MessageBox.Show("Delete all breakpoints?", My.Settings.cfgAppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' Any answer other than Yes leaves every breakpoint in place.
        If iyn = DialogResult.Yes Then
            For Each srcFile As SourceFile In frmMain.m_project.m_Source
                Dim frm As frmProgram = srcFile.m_frmProgram
                If frm IsNot Nothing Then
                    frm.ClearBreakpoints()
                    frm.FastColoredTextBox1.Refresh()
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Debugs the file being edited: built for the chosen debugger, then opened in it. The built-in
    ''' debugger gets the program straight from the build (BuildDestination.ToDebugger); VICE and the
    ''' C64 debugger are started on the .prg the build wrote.
    ''' </summary>
    Sub DebugPrg()
        If frmMain.m_project.CurrentSource Is Nothing Then Exit Sub
        Select Case My.Settings.cfgDebugger
            Case eDebuggers.VICE
                ProgramEventHandler.GeneratePrgToFile()
                If IO.File.Exists(MiscFunctions.GetAutoPrgName) Then LaunchVICEDebugger(MiscFunctions.GetAutoPrgName)
            Case eDebuggers.C64
                ProgramEventHandler.GeneratePrgToFile()
                If IO.File.Exists(MiscFunctions.GetAutoPrgName) Then LaunchC64Debugger(MiscFunctions.GetAutoPrgName)
            Case Else
                ProgramEventHandler.GenerateToDebugger()
        End Select
    End Sub

    ''' <summary>
    ''' The emulator settings of a target (path, auto-start file, parameters, close if running, wait),
    ''' indexed by Constants.EmuSettings.
    ''' </summary>
    Function GetEmulatorSettings(ByVal eTarget As Constants.targetMachine) As System.Collections.Specialized.StringCollection
        Select Case eTarget
            Case Constants.targetMachine.VIC20
                Return My.Settings.cfgEmuVIC20
            Case Constants.targetMachine.VIC20_3K
                Return My.Settings.cfgEmuVIC203K
            Case Constants.targetMachine.VIC20_8K
                Return My.Settings.cfgEmuVIC208K
            Case Constants.targetMachine.C128
                Return My.Settings.cfgEmuC128
            Case Constants.targetMachine.C16
                Return My.Settings.cfgEmuC16
            Case Constants.targetMachine.Plus4
                Return My.Settings.cfgEmuPlus4
            Case Constants.targetMachine.PETBV2
                Return My.Settings.cfgEmuPETBV2
            Case Constants.targetMachine.PETBV4
                Return My.Settings.cfgEmuPETBV4
            Case Constants.targetMachine.Mega65
                Return My.Settings.cfgEmuMega65
            Case Constants.targetMachine.X16
                Return My.Settings.cfgEmuX16
            Case Else
                Return My.Settings.cfgEmuC64
        End Select
    End Function

    ''' <summary>
    ''' VICE's monitor is the VICE debugger: the target's emulator starts on the program, with the
    ''' labels and breakpoints the assembler wrote beside it (.dup) as monitor commands.
    ''' </summary>
    Sub LaunchVICEDebugger(ByVal szPrg As String)
        Dim szEmulator As String = ""
        Dim szParams As String = ""
        szPrg = HostPath(szPrg)
        If MiscFunctions.GetEmulatorCommand("""" & szPrg & """", szEmulator, szParams) Is Nothing Then Exit Sub

        Dim szMonCommands As String = szPrg.Replace(".prg", ".dup")
        If IO.File.Exists(szMonCommands) Then
            szParams = "-moncommands """ & szMonCommands & """ " & szParams
        End If
        Process.Start(New ProcessStartInfo(szEmulator, Trim(szParams)) With {.UseShellExecute = False})
    End Sub

    ''' <summary>
    ''' Starts the outside C64 debugger on the program. The breakpoint, symbol and watch files its
    ''' parameters name are written to the project folder first, where it is started.
    ''' </summary>
    Sub LaunchC64Debugger(ByVal szPrg As String)
        Dim szDebugger As String = My.Settings.cfgC64DebuggerPath
        If Not IO.File.Exists(szDebugger) Then
            MessageBox.Show("Please set the C64 debugger program in the options.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim oKick As New cKickAssembler
        oKick.DumpC64DebuggerInfo()
        Dim szParams As String = Trim(My.Settings.cfgC64DebuggerParams & " -prg """ & HostPath(szPrg) & """")
        Process.Start(New ProcessStartInfo(szDebugger, szParams) With {.UseShellExecute = False, .WorkingDirectory = HostPath(frmMain.m_project.Location)})
    End Sub

End Module

''' <summary>
''' The debuggers cfgDebugger chooses from; the values are those of Constants.Debugger.
''' </summary>
Public Enum eDebuggers
    Internal = Constants.Debugger.dbgInternal
    VICE = Constants.Debugger.dgbVICE
    C64 = Constants.Debugger.dbgC64Debugger
End Enum
