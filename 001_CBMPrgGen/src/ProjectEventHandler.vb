Option Explicit On

Imports System.IO

''' <summary>
''' Project jobs: open, create and show a project, and the command console.
''' </summary>
Module ProjectEventHandler

    ''' <summary>
    ''' Opens a project file, asking for one when none is given. The open project is closed first;
    ''' a Cancel while it offers to save keeps it open.
    ''' </summary>
    Public Sub OpenProject(Optional ByVal szProjectFile As String = "")

        If szProjectFile = "" Then
            Dim dlg As New OpenFileDialog
            dlg.Title = "Open Project"
            dlg.Filter = "Project Files (*" & gszProjectExtension & ")|*" & gszProjectExtension
            If My.Settings.cfgLastProject <> "" Then
                dlg.InitialDirectory = Path.GetDirectoryName(My.Settings.cfgLastProject)
            End If
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            szProjectFile = dlg.FileName
        End If
        szProjectFile = Project.NormalisePath(szProjectFile)

        If Not File.Exists(szProjectFile) Then
            MessageBox.Show("The project """ & szProjectFile & """ does not exist.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If frmMain.mruList IsNot Nothing Then frmMain.mruList.RemoveFile(szProjectFile)
            Exit Sub
        End If

        If Not frmMain.m_project.CloseProject(True) Then Exit Sub
        frmMain.UpdateMenus(CurrentScreen.NoProjectLoaded)

        frmMain.Cursor = Cursors.WaitCursor
        If frmMain.m_project.Load(szProjectFile) Then
            ShowProject(szProjectFile)
        End If
        frmMain.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks for the file of a new project for the default target and creates it. With a file type
    ''' the first file of that type is added straight away.
    ''' </summary>
    Public Sub CreateNewProject(Optional ByVal nFileType As sourceFileType = sourceFileType.None)

        Dim dlg As New SaveFileDialog
        dlg.Title = "New Project"
        dlg.Filter = "Project Files (*" & gszProjectExtension & ")|*" & gszProjectExtension
        dlg.FileName = gszDefaultProjectName
        If My.Settings.cfgLastProject <> "" Then
            dlg.InitialDirectory = Path.GetDirectoryName(My.Settings.cfgLastProject)
        End If
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub

        If Not frmMain.m_project.CloseProject(True) Then Exit Sub
        frmMain.UpdateMenus(CurrentScreen.NoProjectLoaded)

        Dim szProjectFile As String = Project.NormalisePath(dlg.FileName)
        If Not frmMain.m_project.NewProject(szProjectFile, CType(My.Settings.cfgDefaultTargetSource, targetMachine)) Then Exit Sub
        frmMain.m_project.LoadingProject = True
        ShowProject(szProjectFile)

        If nFileType <> sourceFileType.None Then
            FileEventHandler.AddNewFile(nFileType)
        End If

    End Sub

    ''' <summary>
    ''' Shows a project that has just been read or made: tree, windows, menus, title, target and
    ''' the recent projects.
    ''' </summary>
    Private Sub ShowProject(ByVal szProjectFile As String)

        With frmMain.m_project
            frmMain.Text = My.Settings.cfgAppTitle & " - " & .Name
            frmMain.tsCboTarget.Text = .TargetMachineName
            frmMain.ToolStripStatusLabelGit.Text = "Git Repo : " & IIf(.HasGitRepository, "Yes", "No")

            If frmMain.ProjectExplorerForm Is Nothing And My.Settings.cfgProjectVisible Then
                ViewEventHandler.ShowProject()
            End If
            .ShowInProjectTree()
            .ShowInMainIDE()
            .LoadingProject = False
        End With

        My.Settings.cfgLastProject = szProjectFile
        If frmMain.mruList IsNot Nothing Then frmMain.mruList.AddFile(szProjectFile)
        My.Settings.Save()
        ShowSampleMenus()

        If frmMain.m_bCloseStartForm And frmMain.StartForm IsNot Nothing Then
            frmMain.StartForm.Close()
        End If

    End Sub

    ''' <summary>
    ''' The sample programs of the project's target in the File menu; a target without samples
    ''' leaves the menu empty.
    ''' </summary>
    Public Sub ShowSampleMenus()
        frmMain.BASICProgramsToolStripMenuItem.DropDownItems.Clear()
        frmMain.AssemblyProgramsToolStripMenuItem.DropDownItems.Clear()
        Select Case frmMain.m_project.TargetMachineType
            Case targetMachine.PETBV2
                AddPETBV2BASICSamplesMenu(frmMain.BASICProgramsToolStripMenuItem)
                AddPETBV2AssemblySamplesMenu(frmMain.AssemblyProgramsToolStripMenuItem)
            Case targetMachine.PETBV4
                AddPETBV4BASICSamplesMenu(frmMain.BASICProgramsToolStripMenuItem)
                AddPETBV4AssemblySamplesMenu(frmMain.AssemblyProgramsToolStripMenuItem)
            Case targetMachine.Mega65
                AddMega65BASICSamplesMenu(frmMain.BASICProgramsToolStripMenuItem)
                AddMega65AssemblySamplesMenu(frmMain.AssemblyProgramsToolStripMenuItem)
        End Select
        frmMain.BASICProgramsToolStripMenuItem.Enabled = frmMain.BASICProgramsToolStripMenuItem.DropDownItems.Count > 0
        frmMain.AssemblyProgramsToolStripMenuItem.Enabled = frmMain.AssemblyProgramsToolStripMenuItem.DropDownItems.Count > 0
    End Sub

    ''' <summary>
    ''' The reminder shown when a file joins a build whose order the user set. Once switched off
    ''' (cfgNagFileInclude) it is no longer shown; the result says whether to keep showing it.
    ''' </summary>
    Public Function NagFileInclude(ByVal szMessage As String) As Boolean
        If Not My.Settings.cfgNagFileInclude Then Return False
        Return MiscFunctions.Nag(szMessage)
    End Function

    ''' <summary>
    ''' The command console of the output panel, where the commands of CmdParser run.
    ''' </summary>
    Public Sub OpenCMD()
        If frmMain.OutputPanelForm Is Nothing Then
            My.Settings.cfgOutputVisible = True
        End If
        ViewEventHandler.ShowOutput()
        frmMain.OutputPanelForm.ShowConsole()
    End Sub

End Module
