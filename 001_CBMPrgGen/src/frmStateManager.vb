Imports System.IO

''' <summary>
''' The debugger's saved machine states: each is a file (the emulator's SaveState: registers,
''' breakpoints, watches, labels and memory) in the project's "States" folder, listed by name.
''' </summary>
Public Class frmStateManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each state is a file named after its list entry plus this extension; saving, loading and
    ''' deleting all rebuild the path from that name.
    ''' </summary>
    Private Const STATE_EXTENSION As String = ".dbs"

    Public lstStates As New ListBox
    Private WithEvents btnSave As New Button
    Private WithEvents btnLoad As New Button
    Private WithEvents btnDelete As New Button

    ''' <summary>
    ''' Owner of the emulator (oEMU) whose state is saved and loaded, and which is refreshed after a
    ''' load.
    ''' </summary>
    Private m_oParent As frmDebugger

    Public Sub New(objParent As frmDebugger)
        m_oParent = objParent
        Text = "State Manager"
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(300, 200)

        Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 32}
        btnSave.Text = "Save"
        btnLoad.Text = "Load"
        btnDelete.Text = "Delete"
        pnlButtons.Controls.AddRange(New Control() {btnSave, btnLoad, btnDelete})
        ' Lets the docked list fill its area exactly instead of snapping to whole items.
        lstStates.IntegralHeight = False
        lstStates.Dock = DockStyle.Fill
        ' The list is added before the button panel so the bottom-docked panel is laid out first
        ' and the list fills what is left.
        Controls.Add(lstStates)
        Controls.Add(pnlButtons)
        ShowStates()
    End Sub

    ''' <summary>
    ''' The project's folder, or the system temp folder while the project has no location, plus
    ''' "States"; the folder itself may not exist yet.
    ''' </summary>
    Private Function StateFolder() As String
        Dim szBase As String = frmMain.m_project.Location
        If szBase = "" Then szBase = Path.GetTempPath()
        Return Path.Combine(szBase, "States")
    End Function

    Private Sub ShowStates()
        ' Cleared first, so a missing folder leaves an empty list.
        lstStates.Items.Clear()
        If Not Directory.Exists(StateFolder()) Then Exit Sub
        For Each szFile As String In Directory.GetFiles(StateFolder(), "*" & STATE_EXTENSION)
            lstStates.Items.Add(Path.GetFileNameWithoutExtension(szFile))
        Next
    End Sub

    ''' <summary>
    ''' Saves the emulator's state under a name asked for (the selected state's by default).
    ''' </summary>
    Public Sub SaveState()
        ' Default name: the selected entry, or the next numbered name, e.g. "State3" with two
        ' states listed.
        Dim szDefault As String = If(lstStates.SelectedItem IsNot Nothing, CStr(lstStates.SelectedItem), "State" & (lstStates.Items.Count + 1).ToString)
        ' InputBox returns an empty string on Cancel, so Cancel and a blank name both end here.
        Dim szName As String = Trim(InputBox("Save the machine state as:", "Save State", szDefault))
        If szName = "" Then Exit Sub
        ' Creates the folder on the first save; does nothing if it already exists.
        Directory.CreateDirectory(StateFolder())
        ' The emulator's SaveState reports success as 1; anything else is shown as a failure.
        If m_oParent.oEMU.SaveState(Path.Combine(StateFolder(), szName & STATE_EXTENSION)) <> 1 Then
            MessageBox.Show("The state could not be saved.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' Reloads the list so a new file appears, then selects the name just saved.
        ShowStates()
        lstStates.SelectedItem = szName
    End Sub

    ''' <summary>
    ''' Loads the selected state into the emulator and brings the debugger up to date.
    ''' </summary>
    Public Sub LoadState()
        If lstStates.SelectedItem Is Nothing Then
            MessageBox.Show("Select a saved state in the State Manager first.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The path is rebuilt from the selected name; the debugger is refreshed only after a load
        ' that returned 1.
        If m_oParent.oEMU.LoadState(Path.Combine(StateFolder(), CStr(lstStates.SelectedItem) & STATE_EXTENSION)) <> 1 Then
            MessageBox.Show("The state could not be loaded.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        m_oParent.RefreshAfterLoadState()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveState()
    End Sub

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        LoadState()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' Deletes at once, without asking; with nothing selected the click does nothing.
        If lstStates.SelectedItem Is Nothing Then Exit Sub
        File.Delete(Path.Combine(StateFolder(), CStr(lstStates.SelectedItem) & STATE_EXTENSION))
        ShowStates()
    End Sub

End Class
