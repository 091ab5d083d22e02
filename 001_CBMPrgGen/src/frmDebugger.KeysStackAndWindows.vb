' Handles keyboard, mouse wheel, menu and toolbar input for the debugger form, and places its
' helper windows: watches, stack, breakpoints, state manager, transcript and video views. Key
' presses are matched against keys stored in settings and drive stepping, running, breakpoints and
' scrolling through the emulator object oEMU. The shift flag m_bShiftKeyPressed is carried from
' one KeyDown to the next so that step-over and skip can be told apart. Commands that change
' emulator state, such as a stack reset or a data bank change, then rebuild the register, stack
' and watch text from oEMU. Helper windows are placed either from saved settings or in a fixed
' layout docked to the right of this form.
#Region " Imports "

Imports System.Drawing.Drawing2D

#End Region

''' <summary>
'''     The memory debugger
''' </summary>
Partial Public Class frmDebugger
    Inherits System.Windows.Forms.Form

#Region " Constants "

#End Region


#Region " Properties "

#End Region

#Region " Controls "

#End Region

    ''' <summary>
    ''' Dispatches each key press in one pass. The Select Case runs only the first case whose key
    ''' matches, so if two settings hold the same key, only the earlier case acts. Step, step-over,
    ''' exec and set-PC do nothing while m_bPrgRunning is set, but breakpoint toggling and scrolling
    ''' still work during a run. The Alt+F4 and skip checks sit after the Select, so they run in
    ''' addition to whatever case matched.
    ''' </summary>
    Private Sub frmDebugger_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown


        Select Case e.KeyCode

            Case My.Settings.cfgDBGSetPC
                If Not m_bPrgRunning Then
                    SetPCToolStripMenuItem_Click(sender, e)
                End If


            Case My.Settings.cfgDbgStep

                If Not m_bPrgRunning Then
                    StepProgram()
                End If
                ' Clearing the shift flag here and after exec lets the step-over key be accepted
                ' again on a later press.
                m_bShiftKeyPressed = False

            Case My.Settings.cfgDbgStepOver ' F8

                ' don't respond to F8 if shift key is pressed
                If Not m_bPrgRunning Then
                    ' Within this handler, the shift flag is set by the ShiftKey case and cleared
                    ' only by the step and exec cases. Once Shift has been seen, step-over stays
                    ' blocked until one of those two cases runs.
                    If Not m_bShiftKeyPressed Then
                        Trace.WriteLine("step over, Execute subroutine (execute the JSR and return)")
                        StepOverJSR()
                    End If
                End If

            ' Shift arrives as its own KeyDown, so the flag records it for the skip check below,
            ' which acts on a later key press.
            Case Keys.ShiftKey
                m_bShiftKeyPressed = True

            Case My.Settings.cfgDbgExec
                If Not m_bPrgRunning Then
                    RunProgram()
                End If
                m_bShiftKeyPressed = False

            Case My.Settings.cfgDbgBreakpoint
                ToggleBreakpoint(True)

            Case Keys.PageUp
                ScrollUpLargeChange()

            Case Keys.PageDown
                ScrollDownLargeChange()

            Case Keys.Up
                ScrollUpSmallChange()

            Case Keys.Down
                ScrollDownSmallChange()

            Case Keys.Home
                ' Moves the bar to the top and re-disassembles from position 0 so the listing
                ' matches the bar.
                ScrollBarEx1.Value = 0
                fctbSource.Text = oEMU.ShowDisassembly(ScrollBarEx1.Value)


            Case Keys.End
                ' Parks the bar at 65535 before ScrollToLastAddress runs. If
                ' GetAddressRangeFromWindow returns True, the bar is moved to the start value that
                ' call writes into nDisassStart. Otherwise it stays at 65535.
                ScrollBarEx1.Value = 65535
                ScrollToLastAddress()
                Dim nDisassStart As Integer = 0
                Dim nStartPointer As Integer = 0
                Dim nLen As Integer = 0
                If GetAddressRangeFromWindow(nDisassStart, nStartPointer, nLen) Then
                    ScrollBarEx1.Value = nDisassStart
                End If


            Case Keys.Menu
                m_bAltKeyPressed = True

        End Select


        ' Reads e.Alt from the event itself rather than m_bAltKeyPressed. CloseDebugger runs
        ' before Me.Close, the same order the Exit menu item uses.
        If e.Alt AndAlso e.KeyCode = Keys.F4 Then
            CloseDebugger()
            Me.Close()
        End If

        ' Skip needs the shift flag from an earlier KeyDown together with the configured skip key.
        ' StepProgramNoRun then moves past the instruction without running it. This check does not
        ' test m_bPrgRunning, unlike the step and step-over cases.
        If m_bShiftKeyPressed And e.KeyCode = My.Settings.cfgDbgSkip Then

            ' skip over JSR , just change the PC, don't execute the sub routine
            Trace.WriteLine("Skip subroutine (ignores the JSR and skips to next instruction)")
            StepProgramNoRun()
        End If

        ' prevents this control from seeing these key presses
        e.Handled = True
    End Sub

#Region " Event Handlers "

#Region " Event Handlers-Menus "

    Private Sub SetToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles SetToolStripMenuItem1.Click
        SetMemory()

    End Sub

#End Region

#Region " Event handlers - Right click menu "

    ''' <summary>
    ''' The main menu copy item and the right-click copy item both route to CopyMemory, so copy
    ''' behaviour changes in one place.
    ''' </summary>
    Private Sub CopyMemoryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyMemoryToolStripMenuItem.Click
        CopyMemory()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        CopyMemory()
    End Sub

    Private Sub AddBreakpointToolStripMenuItem_Click_1(sender As System.Object, e As System.EventArgs) Handles _
        AddBreakpointToolStripMenuItem.Click
        ToggleBreakpoint(True)
    End Sub

    Private Sub ViewToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewToolStripMenuItem.Click
        ViewMemory("")
    End Sub

    Private Sub tsbViewMemory_Click(sender As System.Object, e As System.EventArgs) Handles _
        tsbViewMemory.Click
        ViewMemory("")
    End Sub

#End Region

#Region " Event Handlers - Tool strip "

    ''' <summary>
    ''' Each toolbar button shows a one-line hint in the status strip on MouseEnter and clears it on
    ''' MouseLeave. Hints that quote function keys are fixed text and do not follow the key settings
    ''' used in frmDebugger_KeyDown.
    ''' </summary>
    Private Sub tsBtnLoad_MouseEnter(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnLoad.MouseEnter
        tssHelpLabel.Text = "Load Program"
    End Sub

    Private Sub tsBtnLoad_MouseLeave(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnLoad.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

    Private Sub tsBtnRun_MouseEnter(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnRun.MouseEnter
        tssHelpLabel.Text = "Run Program (F9)"
    End Sub

    Private Sub tsBtnRun_MouseLeave(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnRun.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

    Private Sub tsBtnStop_MouseEnter(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnStop.MouseEnter
        tssHelpLabel.Text = "Stop execution"
    End Sub

    Private Sub tsBtnStop_MouseLeave(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnStop.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

    Private Sub tsBtnStep_MouseEnter(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnStep.MouseEnter
        tssHelpLabel.Text = "Single Step Program (F7)"
    End Sub

    Private Sub tsBtnStep_MouseLeave(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnStep.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

    Private Sub tsBtnStepOver_MouseEnter(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnStepOver.MouseEnter
        tssHelpLabel.Text = "Step over instruction (F8)"
    End Sub

    Private Sub tsBtnStepOver_MouseLeave(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnStepOver.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

    Private Sub tsBtnGotoPC_MouseEnter(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnGotoPC.MouseEnter
        tssHelpLabel.Text = "Jump to Program Counter"
    End Sub

    Private Sub tsBtnGotoPC_MouseLeave(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnGotoPC.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

    Private Sub tsBtnAddWatch_MouseEnter(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnAddWatch.MouseEnter
        tssHelpLabel.Text = "Add Watch"
    End Sub

    Private Sub tsBtnAddWatch_MouseLeave(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnAddWatch.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

    Private Sub tsBtnAddBreakpoint_MouseEnter(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnAddBreakpoint.MouseEnter
        tssHelpLabel.Text = "Toggle Breakpoint (F10)"
    End Sub

    Private Sub tsBtnAddBreakpoint_MouseLeave(sender As System.Object, e As System.EventArgs) Handles _
        tsBtnAddBreakpoint.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

    Private Sub tsbViewMemory_MouseEnter(sender As Object, e As System.EventArgs) Handles _
        tsbViewMemory.MouseEnter
        tssHelpLabel.Text = "Show Memory"
    End Sub

    Private Sub tsbViewMemory_MouseLeave(sender As System.Object, e As System.EventArgs) Handles _
        tsbViewMemory.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

    Private Sub ToolStripButton1_MouseEnter(sender As Object, e As EventArgs) Handles ToolStripButton1.MouseEnter
        tssHelpLabel.Text = "Show Video Memory"
    End Sub

    Private Sub ToolStripButton1_MouseLeave(sender As Object, e As EventArgs) Handles ToolStripButton1.MouseLeave
        tssHelpLabel.Text = ""
    End Sub

#End Region


#Region " Event Handlers-Paint "

    ''' <summary>
    ''' Uses the same CloseDebugger-then-Close sequence as Alt+F4 in the key handler, so a change to
    ''' shutdown belongs in both places.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        CloseDebugger()
        Me.Close()
    End Sub

    Private Sub fctbSource_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

#End Region

#End Region

#Region " fctbSource Events "

    Private Sub fctbSource_KeyDown(sender As Object, e As KeyEventArgs)
    End Sub

    ''' <summary>
    ''' The bulk enable, disable and delete items are clickable only when m_cBreakpoints holds at
    ''' least one entry. The state is recomputed every time the menu opens, so no other code has to
    ''' keep it current.
    ''' </summary>
    Private Sub BreakpointsToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles BreakpointsToolStripMenuItem.DropDownOpening
        If m_cBreakpoints.Count = 0 Then
            EnableAllToolStripMenuItem.Enabled = False
            DisableAllToolStripMenuItem.Enabled = False
            DeleteAllToolStripMenuItem1.Enabled = False
        Else
            EnableAllToolStripMenuItem.Enabled = True
            DisableAllToolStripMenuItem.Enabled = True
            DeleteAllToolStripMenuItem1.Enabled = True
        End If
    End Sub

    Private Sub WatchListToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles WatchListToolStripMenuItem.DropDownOpening
        ' disable if watchlist is empty
        If oEMU.Watches > 0 Then
            ClearToolStripMenuItem1.Enabled = True
        Else
            ClearToolStripMenuItem1.Enabled = False
        End If
    End Sub

    Private Sub ContextMenuStripWatches_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' A positive Delta is treated as wheel-up. Each event, whatever its size, moves one small step
    ''' and then shifts the scroll bar value by one in the same direction.
    ''' </summary>
    Private Sub frmDebugger_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If e.Delta > 0 Then
            ScrollUpSmallChange()
            ScrollBarEx1.Value -= 1
        Else
            ScrollDownSmallChange()
            ScrollBarEx1.Value += 1
        End If
    End Sub

    Private Sub ResetStackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetStackToolStripMenuItem.Click
        ResetStack()
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. Only on Yes does it reset the stack in oEMU, rebuild the
    ''' register, stack and watch text, refresh status, cycle count and memory, and log "ResetStack"
    ''' to the transcript.
    ''' </summary>
    Public Sub ResetStack()
        Dim dr As DialogResult
        dr = MessageBox.Show("Reset the stack pointer and clear the stack?", My.Settings.cfgAppName,
                             MessageBoxButtons.YesNo,
                             MessageBoxIcon.Question)

        If dr = Windows.Forms.DialogResult.Yes Then
            oEMU.ResetStack()
            txtRegisters.Text = oEMU.ShowRegisters()
            frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)
            frmTranscript.Log("ResetStack")

            frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
            UpdateStatus()
            UpdateCycleCount()
            RefreshDebugMemory()

        End If

    End Sub

    ''' <summary>
    ''' Does the same reset and refresh as ResetStack but with no dialog and no transcript Log call,
    ''' so running it from a transcript writes nothing back to the transcript.
    ''' </summary>
    Public Sub ResetStackFromTranscript()
        oEMU.ResetStack()
        txtRegisters.Text = oEMU.ShowRegisters()
        frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)

        frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
        UpdateStatus()
        UpdateCycleCount()
        RefreshDebugMemory()
    End Sub

    ''' <summary>
    '''     Set the state of the debugger SkipKernalCalls (ctrl-k also toggles ths state)
    ''' </summary>
    ''' <param name="bState"></param>
    ''' <remarks></remarks>
    Public Sub SetSkipKernalFromTranscript(ByVal bState As Boolean)

        ' The emulator flag and the menu check mark are set together, so after a transcript sets
        ' the state the menu matches oEMU.m_bSkipKernal.
        If bState Then
            oEMU.m_bSkipKernal = True
            SkipKernalCallsToolStripMenuItem.Checked = True
        Else
            oEMU.m_bSkipKernal = False
            SkipKernalCallsToolStripMenuItem.Checked = False
        End If

    End Sub

    Private Sub chkUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpdate.CheckedChanged
        ' Forces a repaint of the source view whenever the check box changes state.
        fctbSource.Refresh()
    End Sub

    Private Sub CopySourceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopySourceToolStripMenuItem.Click
        ' Copy to the clipboard

        If fctbSource.SelectionLength = 0 Then
            Exit Sub
        End If

        ' The selected source text is routed through txtCopyBuffer and copied with that text box's
        ' own Copy method.
        txtCopyBuffer.Text = fctbSource.SelectedText
        txtCopyBuffer.SelectAll()
        txtCopyBuffer.Copy()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ViewVideoMemory("")
    End Sub

    Private Sub btnPrevBank_Click(sender As Object, e As EventArgs) Handles btnPrevBank.Click
        ' Steps the data bank register down, wrapping over the range 0 to 255: 0 goes to 255, and
        ' 5 goes to 4.
        If oEMU.DBReg = 0 Then
            oEMU.DBReg = 255
        Else
            oEMU.DBReg -= 1
        End If

        ' Rebuilds the register, stack, watch and disassembly views from oEMU so they reflect the
        ' changed bank register.
        txtRegisters.Text = oEMU.ShowRegisters()
        frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)
        frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
        fctbSource.Text = oEMU.ShowDisassembly(ScrollBarEx1.Value)
    End Sub

    Private Sub btnNextBank_Click(sender As Object, e As EventArgs) Handles btnNextBank.Click
        ' Mirror of the previous-bank button: 255 wraps to 0, and 7 goes to 8. The same four view
        ' refreshes follow.
        If oEMU.DBReg = 255 Then
            oEMU.DBReg = 0
        Else
            oEMU.DBReg += 1
        End If

        txtRegisters.Text = oEMU.ShowRegisters()
        frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)
        frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)
        fctbSource.Text = oEMU.ShowDisassembly(ScrollBarEx1.Value)
    End Sub

    Private Sub fctbSource_Paint1(sender As Object, e As PaintEventArgs) Handles fctbSource.Paint

    End Sub

    Private Sub fctbSource_MouseClick(sender As Object, e As MouseEventArgs) Handles fctbSource.MouseClick

    End Sub

    ''' <summary>
    '''     Edit the default memory widget and breakpoints that are set when a program is loaded
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DefaultsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DefaultsToolStripMenuItem.Click
        ' The dialog is disposed explicitly because a form shown with ShowDialog is hidden, not
        ' disposed, when it closes.
        Dim frmWL As New frmWatchList
        frmWL.ShowDialog()
        frmWL.Dispose()
    End Sub

#End Region

#Region " Arrange windows "

    ''' <summary>
    ''' Runs when the form is first shown, so helpers can be placed relative to its Location. With
    ''' persistence off, the fixed right-edge layout is used. With persistence on, each helper takes
    ''' its saved position, and an X of -1 marks "no saved value", which gives a default offset from
    ''' this form.
    ''' </summary>
    Private Sub frmDebugger_Shown(sender As Object, e As EventArgs) Handles Me.Shown


        If My.Settings.cfgDebugPersistWindows = False Then
            RestoreToolStripMenuItem_Click(sender, e)
        Else
            If My.Settings.cfgDbgWatchlistPos.X = -1 Then
                frmWatches.Location = New Point(Me.Location.X + 100, Me.Location.Y + 10)
                frmWatches.Size = New Size(400, 200)
            Else
                frmWatches.Location = My.Settings.cfgDbgWatchlistPos
                frmWatches.Size = My.Settings.cfgDbgWatchlistSize
            End If
            frmWatches.BringToFront()

            If My.Settings.cfgDbgStackPos.X = -1 Then
                frmStack.Location = New Point(Me.Location.X + 100, Me.Location.Y + 50)
                frmStack.Size = New Size(200, 200)
            Else
                frmStack.Location = My.Settings.cfgDbgStackPos
                frmStack.Size = My.Settings.cfgDbgStackSize
            End If
            frmStack.BringToFront()

            ' Breakpoints, state manager and transcript share the default offset of 100 right and
            ' 100 down. Without saved positions they overlap, and the transcript, raised last,
            ' ends on top.
            If My.Settings.cfgDbgBreakpointPos.X = -1 Then
                frmBreakpoints.Location = New Point(Me.Location.X + 100, Me.Location.Y + 100)
                frmBreakpoints.Size = New Size(300, 200)
            Else
                frmBreakpoints.Location = My.Settings.cfgDbgBreakpointPos
                frmBreakpoints.Size = My.Settings.cfgDbgBreakpointSize
            End If
            frmBreakpoints.BringToFront()

            If My.Settings.cfgDbgStatemanagerPos.X = -1 Then
                frmStateManager.Location = New Point(Me.Location.X + 100, Me.Location.Y + 100)
                frmStateManager.Size = New Size(300, 200)
            Else
                ' Only the location is restored for the state manager; its size is set only in the
                ' default branch. The transcript below follows the same pattern.
                frmStateManager.Location = My.Settings.cfgDbgStatemanagerPos
            End If
            frmStateManager.BringToFront()

            If My.Settings.cfgDbgTranscriptPos.X = -1 Then
                frmTranscript.Location = New Point(Me.Location.X + 100, Me.Location.Y + 100)
                frmTranscript.Size = New Size(382, 363)
            Else
                frmTranscript.Location = My.Settings.cfgDbgTranscriptPos
            End If
            frmTranscript.BringToFront()

        End If
    End Sub

#Region " Window Menu "

    ''' <summary>
    ''' Docks every helper along the right edge of this form, 50 pixels apart starting at 10.
    ''' For example, a form at (100,100) with width 800 puts the watches at
    ''' (900,110) and the transcript at (900,310).
    ''' </summary>
    Private Sub RestoreToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RestoreToolStripMenuItem.Click

        frmWatches.Location = New Point(Me.Location.X + Me.Width, Me.Location.Y + 10)
        frmStack.Location = New Point(Me.Location.X + Me.Width, Me.Location.Y + 60)
        frmBreakpoints.Location = New Point(Me.Location.X + Me.Width, Me.Location.Y + 110)
        frmStateManager.Location = New Point(Me.Location.X + Me.Width, Me.Location.Y + 160)
        frmTranscript.Location = New Point(Me.Location.X + Me.Width, Me.Location.Y + 210)

        ' Each BringToFront lifts its window above those raised before it. The video views
        ' therefore land above the helpers, and this form, raised last, ends above all of them.
        frmWatches.BringToFront()
        frmStack.BringToFront()
        frmBreakpoints.BringToFront()
        frmStateManager.BringToFront()
        frmTranscript.BringToFront()

        ' m_cVideoViews holds the open frmScreenRAM windows; each one is raised after the fixed
        ' helpers.
        For Each oVideoView As frmScreenRAM In m_cVideoViews
            oVideoView.BringToFront()
        Next


        Me.BringToFront()

    End Sub

    Private Sub BringToFrontToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BringToFrontToolStripMenuItem.Click

        ' Applies the same raise order as the restore layout without moving any window.
        frmWatches.BringToFront()
        frmStack.BringToFront()
        frmBreakpoints.BringToFront()
        frmStateManager.BringToFront()
        frmTranscript.BringToFront()

        For Each oVideoView As frmScreenRAM In m_cVideoViews
            oVideoView.BringToFront()
        Next

        Me.BringToFront()
    End Sub


#End Region


#End Region

#Region " Help "

    Private Sub MemoryToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles MemoryToolStripMenuItem1.Click

    End Sub

#End Region

End Class
