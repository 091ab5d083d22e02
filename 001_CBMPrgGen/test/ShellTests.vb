Imports System.IO
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' The shell around the editors: the start page, the git commands and the list tools of the
''' Tools menu.
''' </summary>
Public Class ShellTests

    ''' <summary>
    ''' View > Start Page, asked for again while an editor is in front, brings the start page's tab
    ''' forward with a project opened after the page loaded in its recent list.
    ''' </summary>
    <Fact>
    Public Sub StartPageListsAProjectOpenedAfterItLoaded()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "prog.bas", "10 print")
        Dim szProjectFile As String = oProject.Location & oProject.Name & Constants.gszProjectExtension
        If Main.mruList Is Nothing Then Main.mruList = New MRUMenu(Main.RecentProjectsToolStripMenuItem)
        ViewEventHandler.ShowStartPage()
        Dim frmStart As frmStartPage = Main.StartForm
        Try
            ProjectEventHandler.OpenProject(szProjectFile)
            Main.OpenFileFromProjectView(Main.m_project.Location & "prog.bas")
            Assert.NotSame(frmStart, Main.DockPanel1.ActiveDocument)

            ViewEventHandler.ShowStartPage()

            Assert.Same(frmStart, Main.StartForm)
            Assert.Same(frmStart, Main.DockPanel1.ActiveDocument)
            Assert.Contains(szProjectFile, frmStart.gpRecent.Controls.OfType(Of LinkLabel)().Select(Function(l) CStr(l.Tag)))
        Finally
            frmStart.Close()
            Main.m_project.CloseProject(False)
        End Try
    End Sub

    ''' <summary>
    ''' Git on a repository made for the project: the ignore list that init writes keeps a listed
    ''' file out of Add All, and after a commit the diff of a CRLF source shows only the changed
    ''' line. Git > Init shows the repository in the status bar at once.
    ''' </summary>
    <Fact>
    Public Sub GitIgnoresListedFilesAndDiffsOnlyTheChangedLine()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "prog.bas", "10 print 1" & vbCrLf & "20 print 2" & vbCrLf & "30 end" & vbCrLf)
        Dim szFolder As String = MiscFunctions.HostPath(oProject.Location)
        File.WriteAllText(Path.Combine(szFolder, "prog.obj"), "x")

        Main.InitToolStripMenuItem.PerformClick()
        Assert.Equal("Git Repo : Yes", Main.ToolStripStatusLabelGit.Text)
        GitHubLib.gitAddAll()
        Assert.Equal("Changes committed", GitHubLib.gitCommit("first", "me", "me@example.com"))
        Using repo As New LibGit2Sharp.Repository(szFolder)
            Assert.NotNull(repo.Index("prog.bas"))
            Assert.Null(repo.Index("prog.obj"))
        End Using

        File.WriteAllText(Path.Combine(szFolder, "prog.bas"), "10 print 1" & vbCrLf & "20 print 3" & vbCrLf & "30 end" & vbCrLf)
        Dim aszChanged() As String = GitHubLib.gitDiff("prog.bas").Split({vbCrLf, vbLf}, StringSplitOptions.None).Where(Function(s) s.StartsWith("-") Or s.StartsWith("+")).ToArray()
        Assert.Equal({"-20 print 2", "+20 print 3"}, aszChanged)
    End Sub

    ''' <summary>
    ''' Tools > Create List and Create Hash Table on the lines selected in a BASIC source give
    ''' BASIC lines numbered from cfgLineNumber by cfgLineInc.
    ''' </summary>
    <Fact>
    Public Sub ListToolsNumberTheirBASICLines()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "prog.bas", "alpha" & vbCrLf & "beta")
        Dim szSource As String = oProject.Location & "prog.bas"
        Dim n As Integer = CBMPrgGen.My.Settings.cfgLineNumber
        Dim nInc As Integer = CBMPrgGen.My.Settings.cfgLineInc
        Try
            Assert.Equal({n & " DATA ""alpha""", (n + nInc) & " DATA ""beta"""}, ToolLines(szSource, Main.CreateListToolStripMenuItem))
            Assert.Equal({n & " REM alpha", (n + nInc) & " DATA 6", (n + 2 * nInc) & " REM beta", (n + 3 * nInc) & " DATA 156"},
                         ToolLines(szSource, Main.CreateHashTableToolStripMenuItem))
        Finally
            For Each frm As frmProgram In Application.OpenForms.OfType(Of frmProgram)().ToList()
                frm.FileSaved = True
                frm.Close()
            Next
            oProject.CloseProject(False)
        End Try
    End Sub

    ''' <summary>
    ''' Project > Add New Item of a screen design and of SID settings writes each as its tool saves
    ''' a new one and opens the tool on it; Add Existing Item of each opens its tool again, which
    ''' reads the file with no message.
    ''' </summary>
    <Fact>
    Public Sub AddsScreenDesignAndSIDSettingsOpenInTheirTools()
        Dim szFolder As String = NewProject(Constants.targetMachine.C64).Location
        Main.m_oColourGen = New ColourGen
        Dim szScreen As String = Path.Combine(szFolder, "scr.sdd")
        Dim szSID As String = Path.Combine(szFolder, "snd.stf")
        Dim bMessage As Boolean = False
        Dim tmr As Timer = AnswerModal(Of Form)(Sub(dlg)
                                                    bMessage = True
                                                    dlg.Controls.OfType(Of Button)().First().PerformClick()
                                                End Sub, Function(f) f.Modal AndAlso f.GetType().Name = "MessageBoxForm")
        Try
            For Each mnuAdd As ToolStripMenuItem In {Main.AddNewItemToolStripMenuItem, Main.AddExistingItemToolStripMenuItem}
                AnswerFileDialog(szScreen)
                mnuAdd.PerformClick()
                Assert.True(Main.m_frmScreenDesigner.Visible)
                Assert.Equal("Screen Editor [scr.sdd]", Main.m_frmScreenDesigner.Text)
                Main.m_frmScreenDesigner.Close()
                AnswerFileDialog(szSID)
                mnuAdd.PerformClick()
                Assert.True(Main.m_frmSIDTool.Visible)
                Main.m_frmSIDTool.Close()
            Next
            Assert.False(bMessage)
        Finally
            tmr.Stop()
            Main.m_project.CloseProject(False)
        End Try
    End Sub

    ''' <summary>
    ''' The lines of the window that a Tools item makes from the whole of a source.
    ''' </summary>
    Private Function ToolLines(ByVal szSource As String, ByVal mnuTool As ToolStripMenuItem) As String()
        Main.OpenFileFromProjectView(szSource)
        Main.m_project.CurrentSource.FastColoredTextBox1.SelectAll()
        mnuTool.PerformClick()
        Return Main.m_project.CurrentSource.FastColoredTextBox1.Text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' The diff of a one-line source, whose change block has no line counts, shows the change.
    ''' </summary>
    <Fact>
    Public Sub GitDiffsAOneLineSource()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "prog.bas", "10 print 1")
        Dim szFolder As String = MiscFunctions.HostPath(oProject.Location)
        Main.InitToolStripMenuItem.PerformClick()
        GitHubLib.gitAddAll()
        Assert.Equal("Changes committed", GitHubLib.gitCommit("first", "me", "me@example.com"))

        File.WriteAllText(Path.Combine(szFolder, "prog.bas"), "10 print 2")
        Dim aszChanged() As String = GitHubLib.gitDiff("prog.bas").Split({vbCrLf, vbLf}, StringSplitOptions.None).Where(Function(s) s.StartsWith("-") Or s.StartsWith("+")).ToArray()
        Assert.Equal({"-10 print 1", "+10 print 2"}, aszChanged)
    End Sub

End Class
