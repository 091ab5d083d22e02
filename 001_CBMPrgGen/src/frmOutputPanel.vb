''' <summary>
''' The output panel docked at the bottom: the build log, the list of errors and warnings, and the
''' command console that runs CmdParser commands.
''' </summary>
Public Class frmOutputPanel

    Private m_oCmdParser As New CmdParser

    Public Sub AppendOutput(ByVal szText As String)
        txtOutput.AppendText(szText & vbCrLf)
    End Sub

    Public Sub AddError(ByVal szKind As String, ByVal szMessage As String, ByVal szFile As String, ByVal nLine As Integer)
        Dim item As New ListViewItem(szKind)
        item.SubItems.Add(szMessage)
        item.SubItems.Add(szFile)
        ' A line below 1 belongs to no line of the file and is shown empty.
        If nLine > 0 Then
            item.SubItems.Add(nLine.ToString)
        Else
            item.SubItems.Add("")
        End If
        lvErrors.Items.Add(item)
        item.EnsureVisible()
    End Sub

    Public Sub ClearOutput()
        txtOutput.Clear()
    End Sub

    Public Sub ClearErrors()
        lvErrors.Items.Clear()
    End Sub

    ''' <summary>
    ''' Brings the command console forward with the cursor in the command line.
    ''' </summary>
    Public Sub ShowConsole()
        tcOutput.SelectedTab = tpCommand
        txtCommand.Focus()
    End Sub

    ''' <summary>
    ''' A panel shown again picks up what the Logger kept while it was closed.
    ''' </summary>
    Private Sub frmOutputPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtConsole.AppendText("Type help for a list of commands." & vbCrLf)

        If frmMain.m_Logger Is Nothing Then Exit Sub
        txtOutput.Text = frmMain.m_Logger.OutputText
        For Each oEntry As Logger.LogEntry In frmMain.m_Logger.Entries
            If Not Logger.IsShown(oEntry.szKind) Then Continue For
            AddError(oEntry.szKind, oEntry.szMessage, oEntry.szFile, oEntry.nLine)
        Next
    End Sub

    ''' <summary>
    ''' Closing by the user hides the panel for the next start too; the Logger keeps writing to its
    ''' own record until the panel is shown again.
    ''' </summary>
    Private Sub frmOutputPanel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        If frmMain.m_appQuitting = False Then
            My.Settings.cfgOutputVisible = False
            My.Settings.Save()

            frmMain.OutputPanelForm = Nothing

            ' uncheck the menu item
            For Each mnu As ToolStripMenuItem In frmMain.MenuStripMain.Items
                If mnu.Text = "View" Then
                    For Each mi As ToolStripItem In mnu.DropDownItems
                        If mi.Text = "Output" Then
                            CType(mi, ToolStripMenuItem).Checked = False
                            Exit For
                        End If
                    Next
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' A double-click on an error opens its file at the line it names.
    ''' </summary>
    Private Sub lvErrors_DoubleClick(sender As Object, e As EventArgs) Handles lvErrors.DoubleClick

        If lvErrors.SelectedItems.Count = 0 Then Exit Sub

        Dim item As ListViewItem = lvErrors.SelectedItems(0)
        Dim szFile As String = item.SubItems(2).Text
        Dim nLine As Integer = 0

        If szFile <> "" Then
            Integer.TryParse(item.SubItems(3).Text, nLine)
            frmMain.GotoSourceLine(szFile, nLine)
        End If

    End Sub

    ''' <summary>
    ''' Enter runs the command line through the parser and writes the command and its result to the
    ''' console. A command that starts a build switches to the output log.
    ''' </summary>
    Private Sub txtCommand_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCommand.KeyDown

        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True

            Dim szCommand As String = txtCommand.Text
            txtCommand.Clear()
            txtConsole.AppendText("> " & szCommand & vbCrLf)

            m_oCmdParser.ParseCommand(szCommand)
            If m_oCmdParser.CmdResult() <> "" Then
                txtConsole.AppendText(m_oCmdParser.CmdResult() & vbCrLf)
            End If

            If m_oCmdParser.m_szMakeResult = "##make##" Then
                tcOutput.SelectedTab = tpOutput
            End If
        End If

    End Sub

End Class
