' Drives the debugger's disassembly view, menu actions and timed execution. Scroll events from
' ScrollBarEx1 are routed by which part was clicked to routines that ask oEMU for disassembly text
' and put it in fctbSource. Reaching the scrollbar maximum switches to a view of the end of the
' 64K address space. Timer1 executes one instruction per tick; once ExecuteInstruction returns
' False it stops, re-enables the run and step controls, and refreshes registers, stack, watches
' and memory. m_bPrgRunning, set by the timer, stops the scroll handler from repainting while a
' program runs.
Imports System.Math
Partial Public Class frmDebugger
    Inherits System.Windows.Forms.Form



    Private Sub ScrollUpLargeChange()
        Dim nStartAddress As Integer
        Dim nEndAddress As Integer

        ' At the top of the scrollbar the view is rendered from address 0, and no range lookup is
        ' needed.
        If ScrollBarEx1.Value = 0 Then
            fctbSource.Text = oEMU.ShowDisassembly(0)
            Exit Sub
        End If

        Dim nAddressMode As Integer
        If GetAddressRangeFromWindow(nStartAddress, nEndAddress, nAddressMode) Then
            Dim nAdj As Integer = GetByteAdjust(nStartAddress, nEndAddress, False, True)

            Dim nAddress As Integer = nStartAddress
            ' Rendering starts 90 bytes below the current top address, and the old top is passed
            ' as the second argument. For example, a top of $C000 gives a start of $BFA6.
            nStartAddress -= 90

            Dim sContents As String = oEMU.ShowDisassemblyRenderWindow(nStartAddress, nAddress, True)
            ' If the renderer answers "retry", it renders again from the scrollbar value, with
            ' False as the third argument.
            If sContents = "retry" Then
                sContents = oEMU.ShowDisassemblyRenderWindow(ScrollBarEx1.Value, ScrollBarEx1.Value, False)
            End If

            fctbSource.Text = sContents
        End If
    End Sub


    Private Sub ScrollToLastAddress()
        Dim nStartAddress As Integer = 0

        If ScrollBarEx1.Value = 0 Then
            fctbSource.Text = oEMU.ShowDisassembly(0)
            Exit Sub
        End If

        Dim nEndAddress As Integer = 65535
        ' The start is 65535 - 90 = 65445 ($FFA5). Each "retry" moves the start up one byte until
        ' the renderer accepts it, so the loop ends only when a non-"retry" string comes back.
        nStartAddress = 65535 - 90

        Dim sContents As String

        Do
            sContents = oEMU.ShowDisassemblyRenderEndWindow(nStartAddress, nEndAddress)
            ' if result is "retry" then we need to move the start address on and try again.
            nStartAddress += 1
        Loop Until sContents <> "retry"

        fctbSource.Text = sContents


    End Sub


    Private Sub ScrollDownLargeChange()
        Dim nStartAddress As Integer
        Dim nEndAddress As Integer

        ' At the maximum, the view is rendered backwards from 65535 so the last addresses are
        ' shown.
        If ScrollBarEx1.Value = ScrollBarEx1.Maximum Then
            fctbSource.Text = oEMU.ShowDisassemblyRenderBackwards(65535)
            Exit Sub
        End If


        Dim nAddressMode As Integer
        If GetAddressRangeFromWindow(nStartAddress, nEndAddress, nAddressMode) Then
            Dim nAdj As Integer
            ' A byte-adjusted move is tried only when the window's address mode is Relative. Any
            ' other mode falls back to the end-of-memory view.
            If nAddressMode <> CBMDisAsm6502.AddressMode.Relative Then

                fctbSource.Text = oEMU.ShowDisassemblyRenderBackwards(65535)

                Exit Sub

            End If

            nAdj = GetByteAdjust(nStartAddress, nEndAddress, True, True)

            If nAdj <> 0 Then
                ' A nonzero adjustment redisplays from the window's end address shifted by nAdj. A
                ' zero adjustment leaves the text unchanged.
                fctbSource.Text = oEMU.ShowDisassembly(nEndAddress + nAdj)
            End If

            ' The range is read again after the redisplay. If the new mode is not Relative, the
            ' end-of-memory view replaces it.
            GetAddressRangeFromWindow(nStartAddress, nEndAddress, nAddressMode)
            If nAddressMode <> CBMDisAsm6502.AddressMode.Relative Then
                fctbSource.Text = oEMU.ShowDisassemblyRenderBackwards(65535)
                Exit Sub
            End If
        Else
            ' When no address range can be read from the window, the end-of-memory view is shown.
            fctbSource.Text = oEMU.ShowDisassemblyRenderBackwards(65535)
        End If

    End Sub


    Private Sub ScrollBarEx1_Scroll(sender As Object, e As ScrollEventArgs) Handles ScrollBarEx1.Scroll
        ' The click flags are tested in order, and the first one set decides the action. The
        ' down-arrow, down-bar and thumb cases at the maximum go to ScrollToLastAddress; the up
        ' cases never do.
        If (ScrollBarEx1.topArrowClicked = True) Then
            Trace.WriteLine("Scrolling up small change")
            ScrollUpSmallChange()
        ElseIf (ScrollBarEx1.topBarClicked = True) Then
            Trace.WriteLine("Scrolling up large change")
            ScrollUpLargeChange()
        ElseIf (ScrollBarEx1.bottomBarClicked = True) Then
            Trace.WriteLine("Scrolling down large change")
            If ScrollBarEx1.Value = ScrollBarEx1.Maximum Then
                ScrollToLastAddress()
            Else
                ScrollDownLargeChange()
            End If
        ElseIf (ScrollBarEx1.bottomArrowClicked = True) Then
            Trace.WriteLine("Scrolling down small change")
            If ScrollBarEx1.Value = ScrollBarEx1.Maximum Then
                ScrollToLastAddress()
            Else
                ScrollDownSmallChange()
            End If
        ElseIf (ScrollBarEx1.thumbClicked = True) Then
            Trace.WriteLine("Scrolling...")

            If ScrollBarEx1.Value = ScrollBarEx1.Maximum Then
                ScrollToLastAddress()
            Else
                fctbSource.Text = oEMU.ShowDisassembly(ScrollBarEx1.Value)
            End If
        End If

        ' While a program runs, Timer1_Tick repaints instead, so the refresh is skipped here.
        If Not m_bPrgRunning Then
            fctbSource.Refresh()
        End If
    End Sub


    Private Sub fctbSource_KeyDown_1(sender As Object, e As KeyEventArgs) Handles fctbSource.KeyDown

    End Sub

    Private Sub VideoRAMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VideoRAMToolStripMenuItem.Click

        ViewVideoMemory("")

    End Sub


    Private Sub frmDebugger_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        ' Only releases of Shift and Alt (Keys.Menu) clear their flags; other keys are ignored.
        Select Case e.KeyCode

            Case Keys.ShiftKey
                m_bShiftKeyPressed = False

            Case Keys.Menu
                m_bAltKeyPressed = False

        End Select


    End Sub


    Private Sub LoadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadToolStripMenuItem.Click
        LoadProgramFile()
    End Sub


    Private Sub SetPCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetPCToolStripMenuItem.Click
        SetPC(-1)
    End Sub


    ''' <summary>
    ''' Moves the program counter to the start of the selected address range, re-renders the
    ''' listing, updates the registers and puts the caret back at column 0 of the returned line. Any
    ''' exception silently abandons the remaining steps.
    ''' </summary>
    Sub SetPC(Optional nStartAddressFomTranscript As Integer = -1)
        Dim nStartAddress = 0
        Dim nEndAddress As Integer = 0

        Try
            Dim nSelectionPosition = GetSelectedAddressRange(nStartAddress, nEndAddress, True)

            oEMU.SetPC(nStartAddress)

            RerenderDisassemblyDisplay(False)

            txtRegisters.Text = oEMU.ShowRegisters()

            fctbSource.Refresh()

            fctbSource.Selection.Start = New FastColoredTextBoxNS.Place(0, nSelectionPosition)
        Catch ex As Exception

        End Try

    End Sub


    Private Sub AddWatchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddWatchToolStripMenuItem.Click

        AddWatch()

    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' The flag is set on every tick, so the scroll handler skips repaints until a halt clears
        ' it.
        m_bPrgRunning = True

        ' A False result means execution stopped. The last instruction's cycles are still added to
        ' m_nCycleCount in both branches.
        If oEMU.ExecuteInstruction(True) = False Then
            Timer1.Stop()
            m_bPrgRunning = False

            tsBtnRun.Enabled = True
            tsBtnStep.Enabled = True
            tsBtnStop.Enabled = False

            RunProgramToolStripMenuItem.Enabled = True
            StopProgramToolStripMenuItem.Enabled = False
            StepProgramToolStripMenuItem.Enabled = True

            txtRegisters.Text = oEMU.ShowRegisters()

            frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)

            frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)

            UpdateStatus()
            RefreshDebugMemory()

            m_nCycleCount += oEMU.m_nLastInstructionCycles
            UpdateCycleCount()
        Else
            ' update register values
            System.Diagnostics.Trace.WriteLine("Running")
            ' With chkUpdate unchecked, registers, stack and watches are not refreshed on each
            ' running tick.
            If chkUpdate.Checked = True Then
                txtRegisters.Text = oEMU.ShowRegisters()

                frmStack.txtStack.Text = oEMU.ShowStack(My.Settings.cfgDbgShowStackAsWords)

                frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)

            End If
            m_nCycleCount += oEMU.m_nLastInstructionCycles
            fctbSource.Refresh()
            UpdateCycleCount()

        End If

        ' A full re-render and memory refresh happen every tick only when chkUpdate is checked.
        If chkUpdate.Checked = True Then
            RerenderDisassemblyDisplay(False)
            fctbSource.Invalidate(True)
            RefreshDebugMemory()
        End If

        If Not m_bPrgRunning Then
            ' After a halt, the listing is re-rendered from gnRenderAdjust bytes before the PC,
            ' clamped at 0. With an adjust of 16, a PC of $C010 renders from $C000, while a PC of
            ' $0008 renders from 0 instead of a negative address.
            If oEMU.PCReg < gnRenderAdjust Then
                RerenderDisassemblyDisplay(0, True)
            Else
                RerenderDisassemblyDisplay(oEMU.PCReg - gnRenderAdjust, True)
            End If

        End If

    End Sub

End Class
