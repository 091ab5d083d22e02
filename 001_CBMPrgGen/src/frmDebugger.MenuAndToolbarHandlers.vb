' Connects the debugger form's menus, toolbar buttons, editor events and speed trackbar to the
' emulator object oEMU and to the companion windows for transcript, stack, watches, breakpoints
' and state. Most handlers hand off to form routines such as RunProgram, StepProgram, StepOverJSR,
' ToggleBreakpoint or AddWatch, then redraw the affected view and often log the action to the
' transcript. Register editing copies the current values into a dialog, parses the edited text
' back, and logs only the registers that changed. Painting of the disassembly matches the first
' four characters of each line against the PC to outline the current instruction and mark
' breakpoints. Timer1's interval comes from the same trackbar formula in both places that set it.
#Region "Imports"

Imports FastColoredTextBoxNS

#End Region
Partial Public Class frmDebugger
    Inherits System.Windows.Forms.Form

#Region "Constants"

#End Region

#Region "Member variables"


#End Region

#Region "Controls"

#End Region

#Region "Form Events"


    Private Sub SetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetToolStripMenuItem.Click
        Dim dlg As New DlgSetRegisters
        Dim strRenderFormat As String = ""

        ' The dialog gets the opposite flag: 6502 mode whenever the form is not in 65816 mode.
        dlg.m_b6502Mode = (Not m_b65816Mode)

        ' The display width follows the register size. Value 5 shows as "$05" in 6502 mode and
        ' "$0005" in 65816 mode. PC is always four digits and DB always two, whatever the mode.
        If m_b65816Mode = False Then
            strRenderFormat = "X2"
        Else
            strRenderFormat = "X4"
        End If

        ' Each old value is kept so that, after OK, only registers whose value really changed are
        ' written to the transcript.
        Dim nOldAReg As Integer = oEMU.AReg
        dlg.txtAcc.Text = "$" & nOldAReg.ToString(strRenderFormat)

        Dim nOldPC As Integer = oEMU.PCReg
        dlg.txtPC.Text = "$" & nOldPC.ToString("X4")

        Dim nOldXReg As Integer = oEMU.XReg
        dlg.txtXReg.Text = "$" & nOldXReg.ToString(strRenderFormat)

        Dim nOldYReg As Integer = oEMU.YReg
        dlg.txtYReg.Text = "$" & nOldYReg.ToString(strRenderFormat)

        Dim nOldSRReg As Integer = oEMU.SRReg
        dlg.txtSRReg.Text = "$" & nOldSRReg.ToString(strRenderFormat)

        Dim nOldSPReg As Integer = oEMU.SPReg
        dlg.txtSP.Text = "$" & nOldSPReg.ToString(strRenderFormat)

        ' DP and DB are read only in 65816 mode. Otherwise they stay 0 and are never compared or
        ' written back.
        Dim nOldDPReg As Integer
        Dim nOldDBReg As Integer
        If m_b65816Mode = True Then
            nOldDPReg = oEMU.DPReg
            dlg.txtDPReg.Text = "$" & nOldDPReg.ToString(strRenderFormat)

            nOldDBReg = oEMU.DBReg
            dlg.txtDBReg.Text = "$" & nOldDBReg.ToString("X2")
        End If

        ' Every field uses the same parse rule. Text starting with "$" is read as hexadecimal
        ' after all "$" signs are removed; anything else is decimal. So "$1F" and "31" both store
        ' 31. The transcript logs the text as typed, not the parsed value.
        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            If dlg.txtAcc.Text.StartsWith("$") Then
                oEMU.AReg = Convert.ToInt32(dlg.txtAcc.Text.Replace("$", ""), 16)
            Else
                oEMU.AReg = Convert.ToInt32(dlg.txtAcc.Text, 10)
            End If
            If nOldAReg <> oEMU.AReg Then
                frmTranscript.Log("A " & dlg.txtAcc.Text)
            End If

            If dlg.txtPC.Text.StartsWith("$") Then
                oEMU.PCReg = Convert.ToInt32(dlg.txtPC.Text.Replace("$", ""), 16)
            Else
                oEMU.PCReg = Convert.ToInt32(dlg.txtPC.Text, 10)
            End If
            If nOldPC <> oEMU.PCReg Then
                frmTranscript.Log("PC " & dlg.txtPC.Text)
            End If

            ' The disassembly is redrawn and the scroll bar moved as soon as PC is written, before
            ' the remaining registers are applied, so the view follows the new PC.
            fctbSource.Text = oEMU.RenderDebugWindow(oEMU.PCReg)
            ScrollBarEx1.Value = oEMU.PCReg

            If dlg.txtXReg.Text.StartsWith("$") Then
                oEMU.XReg = Convert.ToInt32(dlg.txtXReg.Text.Replace("$", ""), 16)
            Else
                oEMU.XReg = Convert.ToInt32(dlg.txtXReg.Text, 10)
            End If
            If nOldXReg <> oEMU.XReg Then
                frmTranscript.Log("X " & dlg.txtXReg.Text)
            End If

            If dlg.txtYReg.Text.StartsWith("$") Then
                oEMU.YReg = Convert.ToInt32(dlg.txtYReg.Text.Replace("$", ""), 16)
            Else
                oEMU.YReg = Convert.ToInt32(dlg.txtYReg.Text, 10)
            End If
            If nOldYReg <> oEMU.YReg Then
                frmTranscript.Log("Y " & dlg.txtYReg.Text)
            End If

            If dlg.txtSRReg.Text.StartsWith("$") Then
                oEMU.SRReg = Convert.ToInt32(dlg.txtSRReg.Text.Replace("$", ""), 16)
            Else
                oEMU.SRReg = Convert.ToInt32(dlg.txtSRReg.Text, 10)
            End If
            If nOldSRReg <> oEMU.SRReg Then
                frmTranscript.Log("SR " & dlg.txtSRReg.Text)
            End If

            If dlg.txtSP.Text.StartsWith("$") Then
                oEMU.SPReg = Convert.ToInt32(dlg.txtSP.Text.Replace("$", ""), 16)
            Else
                oEMU.SPReg = Convert.ToInt32(dlg.txtSP.Text, 10)
            End If
            If nOldSPReg <> oEMU.SPReg Then
                frmTranscript.Log("SP " & dlg.txtSP.Text)
            End If
            ' The stack view is rebuilt right after SP is written, using the saved words-or-bytes
            ' display setting.
            frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)

            If m_b65816Mode = True Then
                If dlg.txtDPReg.Text.StartsWith("$") Then
                    oEMU.DPReg = Convert.ToInt32(dlg.txtDPReg.Text.Replace("$", ""), 16)
                Else
                    oEMU.DPReg = Convert.ToInt32(dlg.txtDPReg.Text, 10)
                End If
                If nOldDPReg <> oEMU.DPReg Then
                    frmTranscript.Log("DP " & dlg.txtDPReg.Text)
                End If

                If dlg.txtDBReg.Text.StartsWith("$") Then
                    oEMU.DBReg = Convert.ToInt32(dlg.txtDBReg.Text.Replace("$", ""), 16)
                Else
                    oEMU.DBReg = Convert.ToInt32(dlg.txtDBReg.Text, 10)
                End If
                If nOldDBReg <> oEMU.DBReg Then
                    frmTranscript.Log("DB " & dlg.txtDBReg.Text)
                End If
            End If

            ' The register panel is refreshed once, after every register has been written.
            txtRegisters.Text = oEMU.ShowRegisters()
        End If
    End Sub

    ''' <summary>
    ''' Resets all registers through the emulator, redraws the register panel, and records the
    ''' action in the transcript.
    ''' </summary>
    Private Sub ClearToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem.Click
        oEMU.ClearRegisters()
        txtRegisters.Text = oEMU.ShowRegisters()
        frmTranscript.Log("Clearregs")
    End Sub


    ''' <summary>
    ''' Does the same as the toolbar breakpoint button: both call ToggleBreakpoint with False.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        ToggleBreakpoint(False)

    End Sub

    ''' <summary>
    ''' After the emulator changes the flags, the breakpoints window is redrawn so its list matches.
    ''' </summary>
    Private Sub DisableAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisableAllToolStripMenuItem.Click
        oEMU.DisableAllBreakpoints()
        frmBreakpoints.ShowBreakpoints()
    End Sub

    Private Sub DeleteAllToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DeleteAllToolStripMenuItem1.Click
        ' The breakpoints are removed only if the user confirms with OK.
        If MessageBox.Show("Remove all Breakpoints?", "Delete", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            oEMU.DeleteBreakpoints()
            frmBreakpoints.ShowBreakpoints()
        End If
    End Sub

    Private Sub EnableAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableAllToolStripMenuItem.Click
        oEMU.EnableAllBreakpoints()
        frmBreakpoints.ShowBreakpoints()
    End Sub

    ''' <summary>
    ''' Both styles are cleared from the changed range first, so re-coloured lines do not build up
    ''' old styles.
    ''' </summary>
    Private Sub fctbSource_TextChanged(sender As Object, e As TextChangedEventArgs) Handles fctbSource.TextChanged
        e.ChangedRange.ClearStyle(BlueStyle, RedStyle)

        ' The red part of a line is 24 characters wide in 65816 mode and 16 otherwise.
        Dim nRenderCount As Integer
        If m_b65816Mode = True Then
            nRenderCount = 24
        Else
            nRenderCount = 16
        End If

        ' Each changed line is split at nRenderCount. For a 30-character line in 6502 mode,
        ' columns 0–15 are red and 16–29 blue. A 10-character line is all red with no blue range,
        ' because Math.Min caps the red end at the line length.
        For nLine As Integer = e.ChangedRange.Start.iLine To e.ChangedRange.End.iLine
            Dim nCount As Integer = Me.fctbSource(nLine).Count
            Dim oRedRange As Range = New Range(Me.fctbSource, 0, nLine, Math.Min(nCount, nRenderCount), nLine)
            oRedRange.SetStyle(RedStyle)

            If nCount > nRenderCount Then
                Dim oBlueRange As Range = New Range(Me.fctbSource, nRenderCount, nLine, nCount, nLine)
                oBlueRange.SetStyle(BlueStyle)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The position and size of the five companion windows are saved to settings before the
    ''' debugger closes.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        My.Settings.cfgDbgWatchlistPos = frmWatches.Location
        My.Settings.cfgDbgWatchlistSize = frmWatches.Size

        My.Settings.cfgDbgStackPos = frmStack.Location
        My.Settings.cfgDbgStackSize = frmStack.Size

        My.Settings.cfgDbgBreakpointPos = frmBreakpoints.Location
        My.Settings.cfgDbgBreakpointSize = frmBreakpoints.Size

        My.Settings.cfgDbgStatemanagerPos = frmStateManager.Location
        My.Settings.cfgDbgStatemanagerSize = frmStateManager.Size

        My.Settings.cfgDbgTranscriptPos = frmTranscript.Location
        My.Settings.cfgDbgTranscriptSize = frmTranscript.Size

        ' The settings hold "show as words", which is the inverse of each window's "show as bytes"
        ' check box.
        My.Settings.cfgDbgShowStackAsWords = Not frmStack.ShowAsBytesToolStripMenuItemStack.Checked
        My.Settings.cfgDbgShowWatchAsWords = Not frmWatches.ShowAsBytesToolStripMenuItemWatches.Checked

        CloseDebugger()
    End Sub

    Private Sub AddWatchToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AddWatchToolStripMenuItem1.Click
        AddWatch()
    End Sub

    Private Sub ClearToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem1.Click
        ' The watches are removed only after confirmation. The list is then redrawn with the saved
        ' words-or-bytes setting.
        If MessageBox.Show("Remove all Watches?", "Delete", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            oEMU.DeleteWatches()
            frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is attached elsewhere.
    ''' </summary>
    Private Sub AddWatchToolStripMenuItem2_Click(sender As Object, e As EventArgs)
        AddWatch()
    End Sub

    Private Sub RemoveWatchToolStripMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub RunToAddressToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RunToAddressToolStripMenuItem.Click
        Dim nAddr1 As Integer = 0
        Dim nAddr2 As Integer = 0

        ' The breakpoint address used below is nAddr1 as it stands after GetSelectedAddressRange
        ' returns.
        GetSelectedAddressRange(nAddr1, nAddr2, True)

        ' A PC-equals breakpoint is added at that address. The UI is then put into the running
        ' state, and the timer starts execution.
        oEMU.AddBreakpoint(cBreakpoint.BreakPointSource.BPPC, cBreakpoint.BreakPointType.EqualTo, nAddr1, 0, True, True)

        lblStatus.Text = "Status : Running..."

        tsBtnRun.Enabled = False
        tsBtnStep.Enabled = False
        tsBtnStop.Enabled = True

        RunProgramToolStripMenuItem.Enabled = False
        StopProgramToolStripMenuItem.Enabled = True
        StepProgramToolStripMenuItem.Enabled = False

        ' A higher trackbar value gives a shorter interval. With a slow time of 500, value 500
        ' gives 1 ms and value 0 gives 501 ms.
        Timer1.Interval = My.Settings.cfgDebugSlowExecTime + 1 - tbDebugSpeed.Value
        Timer1.Start()
    End Sub

    Private Sub tsBtnLoad_Click(sender As Object, e As EventArgs) Handles tsBtnLoad.Click
        LoadProgramFile()
    End Sub

    Private Sub tsBtnRun_Click(sender As Object, e As EventArgs) Handles tsBtnRun.Click
        RunProgram()
    End Sub

    Private Sub tsBtnStop_Click(sender As Object, e As EventArgs) Handles tsBtnStop.Click
        StopProgram()

    End Sub

    Private Sub tsBtnStep_Click(sender As Object, e As EventArgs) Handles tsBtnStep.Click
        StepProgram()
        frmTranscript.Log("Step")
    End Sub

    Private Sub StepOverToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StepOverToolStripMenuItem.Click
        StepOverJSR()
        frmTranscript.Log("Stepover")
    End Sub

    Private Sub tsBtnStepOver_Click(sender As Object, e As EventArgs) Handles tsBtnStepOver.Click
        StepOverJSR()
        frmTranscript.Log("Stepover")
    End Sub

    Private Sub tsBtnGotoPC_Click(sender As Object, e As EventArgs) Handles tsBtnGotoPC.Click
        ' Only the low 16 bits of PC are used, so $01C000 scrolls to $C000. The disassembly is
        ' then rebuilt from that address.
        ScrollBarEx1.Value = oEMU.PCReg And &HFFFF
        fctbSource.Text = oEMU.ShowDisassembly(ScrollBarEx1.Value)
    End Sub

    Private Sub tsBtnAddBreakpoint_Click(sender As Object, e As EventArgs) Handles tsBtnAddBreakpoint.Click
        ToggleBreakpoint(False)
    End Sub

    Private Sub tsBtnAddWatch_Click(sender As Object, e As EventArgs) Handles tsBtnAddWatch.Click
        AddWatch()
    End Sub

    Private Sub RunProgramToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RunProgramToolStripMenuItem.Click
        RunProgram()
    End Sub

    Private Sub StopProgramToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopProgramToolStripMenuItem.Click
        ' A repaint is forced so the PC outline drawn in PaintLine reflects the stopped state.
        StopProgram()

        fctbSource.Refresh()

    End Sub

    Private Sub StepProgramToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StepProgramToolStripMenuItem.Click
        ' A repaint is forced so the PC outline moves to the new instruction.
        StepProgram()

        fctbSource.Refresh()

    End Sub

#End Region

    Private Sub HelpToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click

        ' Only TopicId takes effect, because the TableOfContents value is replaced on the next
        ' line.
        Dim eHelpType As HelpNavigator = HelpNavigator.TableOfContents
        eHelpType = HelpNavigator.TopicId

        Help.ShowHelp(Me, My.Settings.cfgHelpFile, eHelpType, 53.ToString)

    End Sub

    ''' <summary>
    ''' Runs for each visible line. The first four characters of the line are compared with the low
    ''' 16 bits of PC written as four hex digits. Any exception is swallowed, so painting never
    ''' raises an error.
    ''' </summary>
    Private Sub fctbSource_PaintLine(sender As Object, e As PaintLineEventArgs) Handles fctbSource.PaintLine
        Try
            Dim szLineAddress As String = ""
            Dim szPCAddress As String = ""
            Dim nDefaultBank As Integer

            szLineAddress = ""
            szPCAddress = ""

            szLineAddress = Strings.Left(fctbSource.Item(e.LineIndex).Text, 4)
            szPCAddress = Convert.ToInt32(oEMU.PCReg And 65535).ToString("X4")

            ' While running, the PC box is drawn only if chkUpdate is checked and no JSR step-over
            ' is in progress. The box sits at x=15 when running and at x=25 when stopped.
            If m_bPrgRunning = True Then
                If chkUpdate.Checked = True AndAlso m_bSteppingOverJSR = False Then
                    If szLineAddress = szPCAddress Then
                        Using oPen As New Pen(Color.Red, 1.0F)
                            e.Graphics.DrawRectangle(oPen, 15, e.LineRect.Top, 440, 15)
                        End Using
                    End If
                End If
            Else
                If szLineAddress = szPCAddress Then
                    Using oPen As New Pen(Color.Red, 1.0F)
                        e.Graphics.DrawRectangle(oPen, 25, e.LineRect.Top, 440, 15)
                    End Using
                End If
            End If

            ' Check breakpoints
            If m_cBreakpoints.Count = 0 Then
                Exit Sub
            Else
                nDefaultBank = 0
                ' In 65816 mode, DB is added in front as two hex digits, giving a six-character
                ' key. For example, DB=$02 and a line starting "C000" give "02C000".
                If m_b65816Mode = True Then
                    nDefaultBank = oEMU.DBReg
                    szLineAddress = nDefaultBank.ToString("X2") & szLineAddress
                End If

                For Each oBPt As cBreakpoint In m_cBreakpoints
                    ' The breakpoint value is formatted with as many digits as the key, so
                    ' &H02C000 becomes "02C000" and matches. Breakpoints with bOneShot set never
                    ' get a marker.
                    If szLineAddress = oBPt.nValue.ToString("X" & szLineAddress.Length) AndAlso oBPt.bOneShot = False Then
                        ' An enabled breakpoint is drawn as a filled gradient ball. A disabled one
                        ' is drawn as a red outline.
                        If oBPt.bEnabled = True Then
                            ' draw a red ball
                            Using oBrush As New Drawing2D.LinearGradientBrush(New Rectangle(0, e.LineRect.Top, 12, 12), Color.LightPink, Color.Red, 45F)
                                e.Graphics.FillEllipse(oBrush, 0, e.LineRect.Top, 12, 12)
                            End Using
                        Else
                            ' draw a red outline
                            Using oPen As New Pen(Color.Red, 2.0F)
                                e.Graphics.DrawEllipse(oPen, 1, e.LineRect.Top, 12, 12)
                            End Using
                        End If
                        ' Only the first matching breakpoint is drawn for a line.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tbDebugSpeed_ValueChanged(sender As Object, e As EventArgs) Handles tbDebugSpeed.ValueChanged
        ' This uses the same formula as run-to-address, and the value is also saved so the speed
        ' persists.
        Timer1.Interval = My.Settings.cfgDebugSlowExecTime + 1 - tbDebugSpeed.Value
        My.Settings.cfgDebuggerExecSpeed = tbDebugSpeed.Value
    End Sub

    Private Sub SetMemoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetMemoryToolStripMenuItem.Click
        SetMemory()

    End Sub

    Private Sub btnResetCycles_Click(sender As Object, e As EventArgs) Handles btnResetCycles.Click
        m_nCycleCount = 0       ' Dont need this to be synchronized
        ' Redraws the cycle display so it shows the reset count straight away.
        UpdateCycleCount()
    End Sub

End Class
