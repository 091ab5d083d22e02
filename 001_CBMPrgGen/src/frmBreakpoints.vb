Imports System.Text.RegularExpressions

''' <summary>
''' The debugger's breakpoint list (the emulator's GetBreakPoints, a header line first). The
''' context menu enables, disables or removes the selected breakpoint, or adds one on a condition
''' such as "A = $10", "PC >= $C000", "$D020 = 1" (a memory byte) or "CYCLE > 10000".
''' </summary>
Public Class frmBreakpoints
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 always holds the header line from GetBreakPoints, so breakpoint lines start at index
    ''' 1. Other debugger code can reach this list because it is Public.
    ''' </summary>
    Public lstBreakpoints As New ListBox
    Private WithEvents ContextMenuStripBreakpoints As New ContextMenuStrip
    Private WithEvents AddToolStripMenuItem As New ToolStripMenuItem("Add...")
    Private WithEvents EnableToolStripMenuItem As New ToolStripMenuItem("Enable")
    Private WithEvents DisableToolStripMenuItem As New ToolStripMenuItem("Disable")
    Private WithEvents RemoveToolStripMenuItem As New ToolStripMenuItem("Remove")

    ''' <summary>
    ''' Set once by the constructor. Its oEMU holds the breakpoints, and BreakpointsChanged also
    ''' updates its m_cBreakpoints and fctbSource.
    ''' </summary>
    Private m_oParent As frmDebugger

    Public Sub New(objParent As frmDebugger)
        m_oParent = objParent
        Text = "Breakpoints"
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(300, 200)

        ' The separator keeps Add apart from the three items that need a selected breakpoint.
        ContextMenuStripBreakpoints.Items.AddRange(New ToolStripItem() {AddToolStripMenuItem, New ToolStripSeparator, EnableToolStripMenuItem, DisableToolStripMenuItem, RemoveToolStripMenuItem})
        lstBreakpoints.Font = New Font("Courier New", 9.0!)
        ' With IntegralHeight off, the docked list fills the whole client area instead of
        ' shrinking to a whole number of rows.
        lstBreakpoints.IntegralHeight = False
        lstBreakpoints.Dock = DockStyle.Fill
        lstBreakpoints.ContextMenuStrip = ContextMenuStripBreakpoints
        Controls.Add(lstBreakpoints)
    End Sub

    Public Sub ShowBreakpoints()
        ' The list is rebuilt from scratch each time, so the selection is lost after every change.
        lstBreakpoints.Items.Clear()
        For Each szLine As String In m_oParent.oEMU.GetBreakPoints()
            lstBreakpoints.Items.Add(szLine)
        Next
    End Sub

    ''' <summary>
    ''' The selected breakpoint's line; Nothing for the header or no selection.
    ''' </summary>
    Private Function SelectedBreakpoint() As String
        ' An index of -1 (no selection) and 0 (the header) both fail this test, so only real
        ' breakpoint lines get through.
        If lstBreakpoints.SelectedIndex < 1 Then Return Nothing
        Return CStr(lstBreakpoints.SelectedItem)
    End Function

    Private Sub ContextMenuStripBreakpoints_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripBreakpoints.Opening
        ' Add stays enabled at all times. Enable, Disable and Remove stay enabled only while a
        ' breakpoint line is selected.
        Dim bSelected As Boolean = SelectedBreakpoint() IsNot Nothing
        EnableToolStripMenuItem.Enabled = bSelected
        DisableToolStripMenuItem.Enabled = bSelected
        RemoveToolStripMenuItem.Enabled = bSelected
    End Sub

    Private Sub EnableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableToolStripMenuItem.Click
        ' The shown line text itself identifies the breakpoint to the emulator. The Opening
        ' handler keeps this item disabled when SelectedBreakpoint would return Nothing.
        m_oParent.oEMU.EnableBreakpoint(SelectedBreakpoint())
        BreakpointsChanged()
    End Sub

    Private Sub DisableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisableToolStripMenuItem.Click
        m_oParent.oEMU.DisableBreakpoint(SelectedBreakpoint())
        BreakpointsChanged()
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem.Click
        m_oParent.oEMU.RemoveBreakpoint(SelectedBreakpoint())
        BreakpointsChanged()
    End Sub

    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        ' Trimmed, a cancelled InputBox returns an empty string, which the next line treats as
        ' giving up.
        Dim szCondition As String = Trim(InputBox("Break when (e.g. PC = $C000, A > $10, $D020 = 1, CYCLE >= 1000):", "Add Breakpoint"))
        If szCondition = "" Then Exit Sub
        ' The input is upper-cased first, so "pc = $c000" matches. Group 1 is the source: a
        ' register name, CYCLE, or an address. Group 2 is the operator, and group 3 is the value.
        ' For example, "$D020 = 1" gives "$D020", "=" and "1". A bare "A" is the accumulator,
        ' because a hex address must start with $.
        Dim m As Match = Regex.Match(szCondition.ToUpper, "^(PC|A|X|Y|CYCLE|\$[0-9A-F]+|\d+)\s*(<>|<=|>=|=|<|>)\s*(\$[0-9A-F]+|\d+)$")
        If Not m.Success Then
            MessageBox.Show("Enter a condition such as PC = $C000.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The memory source is the default. It is kept only when group 1 is an address, which the
        ' Case Else below stores in nSourceVal. Register and cycle sources leave nSourceVal at 0.
        Dim eSource As cBreakpoint.BreakPointSource = cBreakpoint.BreakPointSource.BPMem
        Dim nSourceVal As Integer = 0
        Select Case m.Groups(1).Value
            Case "PC"
                eSource = cBreakpoint.BreakPointSource.BPPC
            Case "A"
                eSource = cBreakpoint.BreakPointSource.BPAcc
            Case "X"
                eSource = cBreakpoint.BreakPointSource.BPXReg
            Case "Y"
                eSource = cBreakpoint.BreakPointSource.BPYReg
            Case "CYCLE"
                eSource = cBreakpoint.BreakPointSource.BPCycle
            Case Else
                nSourceVal = StringToNum(m.Groups(1).Value)
        End Select

        Dim eType As cBreakpoint.BreakPointType
        ' The regex allows only six operators, so Case Else is reached only by "=".
        Select Case m.Groups(2).Value
            Case "<>"
                eType = cBreakpoint.BreakPointType.NotEqualTo
            Case "<"
                eType = cBreakpoint.BreakPointType.LessThan
            Case "<="
                eType = cBreakpoint.BreakPointType.LessThanOrEqualTo
            Case ">"
                eType = cBreakpoint.BreakPointType.GreaterThan
            Case ">="
                eType = cBreakpoint.BreakPointType.GreaterThanOrEqualTo
            Case Else
                eType = cBreakpoint.BreakPointType.EqualTo
        End Select

        ' The compare value comes from group 3, and nSourceVal carries the memory address, if any.
        m_oParent.oEMU.AddBreakpoint(eSource, eType, StringToNum(m.Groups(3).Value), nSourceVal, True)
        BreakpointsChanged()
    End Sub

    ''' <summary>
    ''' The list and the debugger's breakpoint marks are redrawn.
    ''' </summary>
    Friend Sub BreakpointsChanged()
        ' The debugger's copy is refreshed before the redraw, so fctbSource.Refresh paints the
        ' breakpoint marks from the new list.
        m_oParent.m_cBreakpoints = m_oParent.oEMU.GetBreakPointList()
        ShowBreakpoints()
        m_oParent.fctbSource.Refresh()
    End Sub

End Class
