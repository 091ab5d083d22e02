''' <summary>
''' The labels and variables of the project's assembly files, read the way frmLabels reads them:
''' a name in the first column is a label, "name = value" is a variable. A double-click opens the
''' file at that line.
''' </summary>
Public Class frmLabVars

    ''' <summary>
    ''' Without a loaded project both lists stay empty. ScanProject clears and refills both lists
    ''' each time it runs, so running it again replaces the entries rather than adding to them.
    ''' </summary>
    Private Sub frmLabVars_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If frmMain.m_project.ProjectLoaded Then ScanProject()
    End Sub

    Public Sub ScanProject()

        Dim lLabels As New List(Of ListViewItem)
        Dim lVariables As New List(Of ListViewItem)

        For Each sf As SourceFile In frmMain.m_project.m_Source
            Select Case sf.FileType
                ' Only the three assembly source types are read. Other files are passed over, as
                ' is a file whose GetLines returns Nothing.
                Case sourceFileType.Assembly, sourceFileType.Assembly65816, sourceFileType.KickAssembler
                    Dim aszLines() As String = sf.GetLines()
                    If aszLines Is Nothing Then Continue For
                    Dim szFile As String = IO.Path.GetFileName(sf.FullName)

                    For nLine As Integer = 0 To aszLines.Length - 1
                        Dim strLine As String = aszLines(nLine)
                        ' get rid of any comments:
                        Dim iIndex As Integer = InStr(strLine, ";")
                        ' InStr is 1-based, so iIndex - 1 keeps exactly the text before the first
                        ' semicolon. For example, "loop lda #1 ; x" becomes "loop lda #1 ".
                        If iIndex <> 0 Then strLine = Microsoft.VisualBasic.Left(strLine, iIndex - 1)
                        ' Tabs are turned into spaces first, so a line indented with a tab also
                        ' starts with a space and is dropped by the next test.
                        strLine = strLine.Replace(vbTab, " ")

                        ' Only text that starts in the first column can be a label or a variable.
                        ' Indented lines (instructions), blank lines, and lines opening with *, !
                        ' or # are skipped.
                        If Trim(strLine) = "" Or strLine.StartsWith(" ") Or strLine.StartsWith("*") Or
                           strLine.StartsWith("!") Or strLine.StartsWith("#") Then Continue For

                        ' Any "=" makes the line a variable, split at the first "=". For example,
                        ' "SCREEN = $0400" gives the name "SCREEN" and the value "$0400". The Tag
                        ' keeps the full path for the double-click.
                        iIndex = InStr(strLine, "=")
                        If iIndex > 0 Then
                            lVariables.Add(New ListViewItem(New String() {Trim(Microsoft.VisualBasic.Left(strLine, iIndex - 1)),
                                                                           Trim(Mid(strLine, iIndex + 1)), szFile, (nLine + 1).ToString}) With {.Tag = sf.FullName})
                        Else
                            ' The label is the first word with trailing colons removed, so "loop:
                            ' lda #1" gives "loop".
                            Dim szLabel As String = Trim(strLine.Split(" "c)(0)).TrimEnd(":"c)
                            If szLabel <> "" Then
                                ' Line numbers are stored 1-based (nLine + 1); GotoSourceLine
                                ' receives them as shown.
                                lLabels.Add(New ListViewItem(New String() {szLabel, szFile, (nLine + 1).ToString}) With {.Tag = sf.FullName})
                            End If
                        End If
                    Next
            End Select
        Next

        FillList(lvLabels, lLabels)
        FillList(lvVariables, lVariables)

    End Sub

    ''' <summary>
    ''' BeginUpdate/EndUpdate hold back repainting while the whole list is replaced in one AddRange.
    ''' </summary>
    Private Sub FillList(ByVal lv As ListView, ByVal lItems As List(Of ListViewItem))
        lv.BeginUpdate()
        lv.Items.Clear()
        lv.Items.AddRange(lItems.ToArray())
        lv.EndUpdate()
    End Sub

    Private Sub lvLabels_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLabels.DoubleClick, lvVariables.DoubleClick
        Dim lv As ListView = CType(sender, ListView)
        If lv.SelectedItems.Count = 0 Then Exit Sub
        Dim item As ListViewItem = lv.SelectedItems(0)
        ' In both lists the last column is the line number: the fourth column for variables and
        ' the third for labels. That is why one handler serves both lists. The Tag supplies the
        ' full path.
        frmMain.GotoSourceLine(CStr(item.Tag), CInt(item.SubItems(item.SubItems.Count - 1).Text))
    End Sub

    ''' <summary>
    ''' Closing by the user hides the panel for the next start too.
    ''' </summary>
    Private Sub frmLabVars_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' While the application quits, cfgInfoVisible is left as it is, so the panel comes back on
        ' the next start. Only a close by the user turns it off.
        If frmMain.m_appQuitting = False Then
            My.Settings.cfgInfoVisible = False
            My.Settings.Save()

            frmMain.LabVarsForm = Nothing

            ' uncheck the menu item
            For Each mnu As ToolStripMenuItem In frmMain.MenuStripMain.Items
                ' The menu and its item are found by their captions. If a caption changes, the
                ' check mark is no longer cleared.
                If mnu.Text = "View" Then
                    For Each mi As ToolStripItem In mnu.DropDownItems
                        If mi.Text = "Project Information" Then
                            CType(mi, ToolStripMenuItem).Checked = False
                            Exit For
                        End If
                    Next
                End If
            Next
        End If

    End Sub

End Class
