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


End Module
