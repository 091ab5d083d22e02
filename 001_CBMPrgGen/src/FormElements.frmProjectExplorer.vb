' Hosts the project tree and a property grid for the selected file. The tree loads lazily:
' expanding a node reads that folder from disk in tvProject_BeforeExpand, storing each file's
' normalised path in the node's Name and a display label in its Text. A mouse-down records the
' node under the cursor in mySelectedNode and fills simpProps for the grid. A right-click picks
' one of three context menus from the node's Tag or category label, and remembers a source file
' type in m_fileType for the later add-file commands. Menu actions hand the work to
' frmMain.m_project, FileEventHandler and GitHubLib, then usually rebuild the tree with
' ShowInProjectTree. _ExpandedNodeList records expanded labels so that RestoreNodes can open them
' again after files are added.
Imports System.IO

Public Class frmProjectExplorer

    ''' <summary>
    ''' File kind for the next "add new" or "add existing" command. It is set when a category node
    ''' such as "Basic Files" is right-clicked, or by the 65816 menu item. ToolStripMenuItem1/2 read
    ''' it, so it keeps its last value until another category is right-clicked.
    ''' </summary>
    Private m_fileType As sourceFileType
    ''' <summary>
    ''' Node under the cursor at the last mouse-down, or Nothing if the click hit empty space. The
    ''' label-edit, folder-creation and removal handlers act on this node rather than on
    ''' tvProject.SelectedNode. tvProject_MouseUp declares a local of the same name, which hides
    ''' this field there.
    ''' </summary>
    Public mySelectedNode As TreeNode
    ''' <summary>
    ''' Labels (Text, not paths) of the nodes currently expanded, kept in expansion order by
    ''' AfterExpand and AfterCollapse. The Contains checks keep at most one entry per label, so two
    ''' folders with the same name share one entry.
    ''' </summary>
    Private _ExpandedNodeList As New List(Of String)
    ''' <summary>
    ''' Set by AddFolder just before a new folder node is placed. tvProject_AfterLabelEdit assigns
    ''' False to it.
    ''' </summary>
    Private bCreatingFolder As Boolean = False
    ''' <summary>
    ''' The one FileProperties object shown by PropertyGrid1; it is bound once in Load.
    ''' tvProject_MouseDown overwrites its fields in place and then calls PropertyGrid1.Refresh,
    ''' because the grid does not see those field changes by itself.
    ''' </summary>
    Dim simpProps As FileProperties = New FileProperties
    Public Sub New()
        MyBase.New()
        'This call is important for the form designer
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Acts only on nodes tagged as files and chooses the action from the extension of Name, the
    ''' stored disk path. .prg files go to GenerateAndLaunch, and the three disk-image types go to
    ''' the external tool from settings. Every other extension opens in the editor through frmMain.
    ''' </summary>
    Private Sub tvProject_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvProject.MouseDoubleClick
        Dim N As TreeNode = tvProject.SelectedNode

        If Not N Is Nothing Then

            If N.Tag = TVItemType.File Then
                Trace.WriteLine(N.Name)
                ' LCase$ makes the match case-insensitive, so "GAME.PRG" still takes the .prg
                ' branch.
                Select Case LCase$(System.IO.Path.GetExtension(N.Name))
                    Case ".prg"

                        GenerateAndLaunch(N.Name, False)

                    Case ".d64"

                        Dim cmdPath As String = My.Settings.cfgDiskImageTool
                        ' The path is wrapped in double quotes so a path with spaces reaches the
                        ' tool as one argument, e.g. C:\my disks\a.d64 becomes "C:\my
                        ' disks\a.d64".
                        Dim cmdArguments As String = """" & N.Name & """"
                        ' When the setting is empty or points to a missing file, the user gets a
                        ' message instead of Process.Start being called with a bad path. The .d71
                        ' and .d81 branches below repeat this same logic.
                        If IO.File.Exists(cmdPath) Then
                            System.Diagnostics.Process.Start(cmdPath, cmdArguments)
                        Else
                            MessageBox.Show("The Disk Image tool has not been configured.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    Case ".d71"

                        Dim cmdPath As String = My.Settings.cfgDiskImageTool
                        Dim cmdArguments As String = """" & N.Name & """"
                        If IO.File.Exists(cmdPath) Then
                            System.Diagnostics.Process.Start(cmdPath, cmdArguments)
                        Else
                            MessageBox.Show("The Disk Image tool has not been configured.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Case ".d81"

                        Dim cmdPath As String = My.Settings.cfgDiskImageTool
                        Dim cmdArguments As String = """" & N.Name & """"
                        If IO.File.Exists(cmdPath) Then
                            System.Diagnostics.Process.Start(cmdPath, cmdArguments)
                        Else
                            MessageBox.Show("The Disk Image tool has not been configured.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Case Else
                        ' This branch passes FullPath (the labels joined by the tree's separator)
                        ' rather than Name. It then hides the main tool strip and refreshes the
                        ' GUI for the newly opened editor.
                        frmMain.OpenFileFromProjectView(N.FullPath)
                        ToolBarConstruction.ShowMainToolStrip(False)
                        UpdateGUI(True)
                End Select

            End If

        End If

    End Sub

    ''' <summary>
    ''' Only the right button is handled. The node under the cursor becomes the selection, so the
    ''' context-menu handlers that read tvProject.SelectedNode act on the node that was
    ''' right-clicked. The menu is chosen by Tag (folder or file) and, for other nodes, by their
    ''' exact category label.
    ''' </summary>
    Private Sub tvProject_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvProject.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim mySelectedNode As TreeNode = tvProject.GetNodeAt(e.X, e.Y)
            ' Hidden at the start of every right-click so the 65816 item stays visible only when
            ' the Assembly Files branch below turns it on.
            Me.AddNew65816FileToolStripMenuItem.Visible = False
            If Not mySelectedNode Is Nothing Then
                tvProject.SelectedNode = mySelectedNode
                Select Case mySelectedNode.Tag
                    Case TVItemType.Folder

                        Me.tvProject.ContextMenuStrip = ContextMenuStripRoot
                        Me.tvProject.ContextMenuStrip.Show(tvProject, New Drawing.Point(e.X, e.Y))
                    Case TVItemType.File

                        ' Sets the Include/Exclude items for the clicked file. For a matching
                        ' SourceFile, exactly one of the two is enabled. For example,
                        ' IncludeInBuild = True disables Include and enables Exclude. If no
                        ' SourceFile matches, or m_Source is empty, both items keep the state from
                        ' the previous right-click.
                        For Each a As SourceFile In frmMain.m_project.m_Source
                            ' check file extension of selected item, if templates, disable include/exclude
                            If mySelectedNode.Name.EndsWith(".spt", True, Nothing) Or mySelectedNode.Text.EndsWith(".cst", True, Nothing) Or mySelectedNode.Text.EndsWith(".sdd", True, Nothing) Then
                                IncludeInProjectToolStripMenuItem.Enabled = False
                                ExcludeFromBuildToolStripMenuItem.Enabled = False
                                ContextMenuStripProject.Refresh()
                            Else
                                ' Matches by FileName against the node's path, and stops at the
                                ' first match.
                                If a.FileName = mySelectedNode.Name Then
                                    IncludeInProjectToolStripMenuItem.Enabled = Not a.IncludeInBuild
                                    ExcludeFromBuildToolStripMenuItem.Enabled = a.IncludeInBuild
                                    ContextMenuStripProject.Refresh()
                                    Exit For
                                End If
                            End If
                        Next

                        Me.tvProject.ContextMenuStrip = ContextMenuStripProject
                        Me.tvProject.ContextMenuStrip.Show(tvProject, New Drawing.Point(e.X, e.Y))
                    Case Else

                        If Not mySelectedNode Is Nothing Then


                            ' Category nodes are recognised only by their exact label. Renaming
                            ' one of these captions elsewhere would leave that category with no
                            ' context menu.
                            Select Case mySelectedNode.Text

                                Case "Character Sets"
                                    Me.tvProject.ContextMenuStrip = ContextMenuStripItems
                                    Me.tvProject.ContextMenuStrip.Show(tvProject, New Drawing.Point(e.X, e.Y))
                                    Me.m_fileType = sourceFileType.CharData
                                Case "Sprite Data"
                                    Me.tvProject.ContextMenuStrip = ContextMenuStripItems
                                    Me.tvProject.ContextMenuStrip.Show(tvProject, New Drawing.Point(e.X, e.Y))
                                    Me.m_fileType = sourceFileType.SpriteData
                                Case "Basic Files"
                                    Me.tvProject.ContextMenuStrip = ContextMenuStripItems
                                    Me.tvProject.ContextMenuStrip.Show(tvProject, New Drawing.Point(e.X, e.Y))
                                    Me.m_fileType = sourceFileType.BASIC
                                Case "Assembly Files"
                                    Me.tvProject.ContextMenuStrip = ContextMenuStripItems
                                    Me.tvProject.ContextMenuStrip.Show(tvProject, New Drawing.Point(e.X, e.Y))

                                    ' Assembly files in a project that uses Kick Assembler are
                                    ' created as the KickAssembler type instead of the default
                                    ' assembler type.
                                    If frmMain.m_project.UsingKick Then
                                        Me.m_fileType = sourceFileType.KickAssembler
                                    Else
                                        Me.m_fileType = sourceFileType.Assembly
                                    End If
                                    ' The 65816 add item appears only when the project targets the
                                    ' C64.
                                    If frmMain.m_project.TargetMachineType = targetMachine.C64 Then
                                        Me.AddNew65816FileToolStripMenuItem.Visible = True
                                    End If
                                Case "Screen Designs"
                                    Me.tvProject.ContextMenuStrip = ContextMenuStripItems
                                    Me.tvProject.ContextMenuStrip.Show(tvProject, New Drawing.Point(e.X, e.Y))
                                    Me.m_fileType = sourceFileType.ScreenDesignerData
                                Case "SID Settings"
                                    Me.tvProject.ContextMenuStrip = ContextMenuStripItems
                                    Me.tvProject.ContextMenuStrip.Show(tvProject, New Drawing.Point(e.X, e.Y))
                                    Me.m_fileType = sourceFileType.SIDSettings
                                Case "Misc Files"
                                    Me.tvProject.ContextMenuStrip = ContextMenuStripItems
                                    Me.tvProject.ContextMenuStrip.Show(tvProject, New Drawing.Point(e.X, e.Y))
                                    Me.m_fileType = sourceFileType.Other
                                Case Else
                                    Me.tvProject.ContextMenuStrip = Nothing
                            End Select
                        Else
                            Me.tvProject.ContextMenuStrip = Nothing
                        End If

                End Select
            Else
                ' Empty space gets the root menu; here it is only assigned, not shown with Show as
                ' in the branches above.
                Me.tvProject.ContextMenuStrip = ContextMenuStripRoot
            End If


        End If

    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        Dim N As TreeNode = tvProject.SelectedNode

        ' Uses the selected node's Name, which BeforeExpand sets to the file's normalised disk
        ' path.
        frmMain.OpenFileFromProjectView(N.Name)

    End Sub

    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        Dim N As TreeNode = tvProject.SelectedNode
        ' The dialog gets the node and its current path. On OK the project renames from the old
        ' path to the name the dialog returns.
        Dim dlg As New DlgRenameFile(N)
        dlg.OldName = N.Name
        If dlg.ShowDialog() = DialogResult.OK Then

            frmMain.m_project.RenameFile(N.Name, dlg.NewName)

        End If

    End Sub

    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        Dim N As TreeNode = tvProject.SelectedNode
        Dim dlg As New DlgRemoveFile
        If dlg.ShowDialog = DialogResult.OK Then
            frmMain.Cursor = Cursors.WaitCursor
            ' The dialog's DeleteFile choice is passed through, so the same call either drops the
            ' file from the project only or also removes it from disk. The wait cursor is shown on
            ' the main form for the length of the call.
            frmMain.m_project.RemoveFile(N.Name, dlg.DeleteFile)
            frmMain.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub IncludeInProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncludeInProjectToolStripMenuItem.Click
        ' The build-order reminder appears only when DetermineBuildOrder returns 1. The user's
        ' answer to NagFileInclude is saved to cfgNagFileInclude at once so it persists across
        ' sessions.
        If frmMain.m_project.DetermineBuildOrder = 1 Then
            ' inform user that the build order should be checked if it was user specified
            ' this will nag them every time but can disable the screen
            If NagFileInclude("Check your project build order if your build order was user specified.") = True Then
                My.Settings.cfgNagFileInclude = True
                My.Settings.Save()
            Else
                My.Settings.cfgNagFileInclude = False
                My.Settings.Save()
            End If
        End If
        Dim N As TreeNode = tvProject.SelectedNode

        ' index counts the items already passed, starting at 1. The first SourceFile is therefore
        ' addressed as m_Source(1), the second as m_Source(2), and so on.
        Dim index As Integer = 1
        For Each f As SourceFile In frmMain.m_project.m_Source
            ' Matches by FullName against the node's stored path. Only the first match is changed.
            If f.FullName = N.Name Then
                frmMain.m_project.m_Source(index).IncludeInBuild = True
                f.IncludeInBuild = True
                Exit For
            End If
            index += 1
        Next
        ' Rebuilds the tree so the file's icon changes to its included form (see the .bas/.asm
        ' cases in BeforeExpand).
        frmMain.m_project.ShowInProjectTree()

        ' Writes every source's name and include flag to the trace output as "name;True" or
        ' "name;False", so the new build list can be checked.
        Trace.WriteLine("Build List:")
        For Each f As SourceFile In frmMain.m_project.m_Source
            Trace.WriteLine(f.FileName & ";" & f.IncludeInBuild.ToString())
        Next
    End Sub

    Private Sub ExcludeFromBuildToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcludeFromBuildToolStripMenuItem.Click

        ' Mirrors the include handler: same 1-based index walk and FullName match, but it sets
        ' only m_Source(index) and shows no build-order reminder.
        Dim N As TreeNode = tvProject.SelectedNode

        Dim index As Integer = 1
        For Each f As SourceFile In frmMain.m_project.m_Source
            If f.FullName = N.Name Then
                frmMain.m_project.m_Source(index).IncludeInBuild = False
                Exit For
            End If
            index += 1
        Next

        frmMain.m_project.ShowInProjectTree()
    End Sub

    ''' <summary>
    ''' Creates a new file of the kind remembered from the last category right-click. Types with no
    ''' case here are only traced. RestoreNodes then re-expands every node whose label is in
    ''' _ExpandedNodeList.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        Select Case Me.m_fileType
            Case sourceFileType.CharData
                Trace.WriteLine("new chardata")
                FileEventHandler.AddNewFile(sourceFileType.CharData)
            Case sourceFileType.SpriteData
                Trace.WriteLine("new sprite")
                FileEventHandler.AddNewFile(sourceFileType.SpriteData)
            Case sourceFileType.BASIC
                Trace.WriteLine("new basic")
                FileEventHandler.AddNewFile(sourceFileType.BASIC)
            Case sourceFileType.PBASIC
                Trace.WriteLine("new pbasic")
                FileEventHandler.AddNewFile(sourceFileType.PBASIC)
            Case sourceFileType.Assembly
                Trace.WriteLine("new assembly")
                FileEventHandler.AddNewFile(sourceFileType.Assembly)
            Case sourceFileType.KickAssembler
                Trace.WriteLine("new assembly")
                FileEventHandler.AddNewFile(sourceFileType.KickAssembler)
            Case sourceFileType.Assembly65816
                Trace.WriteLine("new assembly")
                FileEventHandler.AddNewFile(sourceFileType.Assembly65816)
            Case sourceFileType.ScreenDesignerData
                Trace.WriteLine("new screendata")
                FileEventHandler.AddNewFile(sourceFileType.ScreenDesignerData)
            Case sourceFileType.SIDSettings
                Trace.WriteLine("new SID file")
                FileEventHandler.AddNewFile(sourceFileType.SIDSettings)
            Case sourceFileType.Text
                Trace.WriteLine("new text file")
                FileEventHandler.AddNewFile(sourceFileType.Text)
            Case sourceFileType.Other
                Trace.WriteLine("new text/binary file")
                FileEventHandler.AddNewFile(sourceFileType.Other)
            Case Else
                Trace.WriteLine("Unknown file type")
        End Select
        RestoreNodes()
    End Sub

    ''' <summary>
    ''' Adds an existing file of the remembered kind. Each listed case passes m_fileType unchanged;
    ''' a value outside the list is only traced and nothing is added.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Select Case Me.m_fileType
            Case sourceFileType.CharData
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.SpriteData
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.BASIC
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.PBASIC
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.Assembly
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.KickAssembler
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.Assembly65816
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.ScreenDesignerData
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.Text
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.SIDSettings
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case sourceFileType.Other
                FileEventHandler.OpenAndAddFile(AddFile.ExistingFile, Me.m_fileType)
            Case Else
                Trace.WriteLine("Unknown file type")
        End Select

    End Sub

    Private Sub AddNewBASICFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewBASICFileToolStripMenuItem.Click

        ' Calls AddNewFile without a type argument, then re-expands the recorded nodes.
        FileEventHandler.AddNewFile()
        RestoreNodes()
    End Sub

    Private Sub frmProjectExplorer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' set visibility=false so the dock state will be restored

        If frmMain.m_appQuitting = False Then
            My.Settings.cfgProjectVisible = False
            My.Settings.Save()

            ' Disposes the instance frmMain holds and clears the reference, so frmMain has no live
            ' explorer form afterwards.
            frmMain.ProjectExplorerForm.Dispose()
            frmMain.ProjectExplorerForm = Nothing

            ' uncheck the menu item
            For Each mnu As ToolStripMenuItem In frmMain.MenuStripMain.Items
                ' Finds the View menu and its Project Explorer item by caption text, so changing
                ' either caption stops the check mark from being cleared.
                If mnu.Text = "View" Then
                    For Each mi As ToolStripMenuItem In mnu.DropDownItems
                        If mi.Text = "Project Explorer" Then
                            mi.Checked = False
                            Exit For
                        End If
                    Next
                End If
            Next

        End If


    End Sub

    Private Sub frmProjectExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid is bound before the tree is filled, so the first mouse-down already has an
        ' object to show.
        Me.PropertyGrid1.SelectedObject = simpProps
        If (frmMain.m_project.ProjectOpen) Then
            frmMain.m_project.ShowInProjectTree()
        End If
    End Sub

    Private Sub ContextMenuStripItems_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripItems.Opening

    End Sub

    Private Sub AddNew65816FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNew65816FileToolStripMenuItem.Click
        ' Records the type and creates the file directly, with no RestoreNodes call afterwards.
        Me.m_fileType = sourceFileType.Assembly65816
        Trace.WriteLine("new 65816 assembly")
        FileEventHandler.AddNewFile(sourceFileType.Assembly65816)
    End Sub

    Private Sub tvProject_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvProject.KeyUp
        Select Case e.KeyCode
            ' Delete removes the selected node's file from the project with no dialog. Shift fills
            ' the same argument as the Remove dialog's DeleteFile choice, so Shift+Delete matches
            ' choosing to delete the file in that dialog.
            Case Keys.Delete

                Dim N As TreeNode = tvProject.SelectedNode
                frmMain.Cursor = Cursors.WaitCursor
                frmMain.m_project.RemoveFile(N.Name, e.Shift)
                frmMain.Cursor = Cursors.Default

        End Select
    End Sub

    Private Sub CloneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneToolStripMenuItem.Click
        Dim N As TreeNode = tvProject.SelectedNode
        Dim DLG As New dlgCloneFile
        ' The dialog starts with the source path in m_szFilename and returns the new name in the
        ' same field. CloneFile gets the source path and that new name.
        DLG.m_szFilename = N.Name
        If DLG.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileEventHandler.CloneFile(N.Name, DLG.m_szFilename)
        End If
    End Sub

    Private Sub CommitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommitToolStripMenuItem.Click

        Dim dlg As New dlgCommit

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' note: file has to be added to the repo before a commit can be made, use add verb.
            ' so it doesn't check for diffs to see what files need to be committed
            Dim pathMinusFilename As String = GetFileMinusLocation(Me.tvProject.SelectedNode.Name)

            ShowGitOutput(GitHubLib.gitCommit(dlg.m_szComment, dlg.m_szAuthor, dlg.m_szEmail, pathMinusFilename))
            ' Author and email from the dialog are saved on the project, and the tree is rebuilt
            ' so the git status shown in file labels is updated.
            frmMain.m_project.Author = dlg.m_szAuthor
            frmMain.m_project.Email = dlg.m_szEmail
            frmMain.m_project.ShowInProjectTree()

        End If

    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click

        ' Stages the selected file by its project-relative path, then rebuilds the tree to show
        ' the new status.
        ShowGitOutput(GitHubLib.gitAdd(GetFileMinusLocation(Me.tvProject.SelectedNode.Name)))
        frmMain.m_project.ShowInProjectTree()

    End Sub

    Private Sub InitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitToolStripMenuItem.Click
        ' Creates the repository at the project location under the project name, with empty
        ' strings for the third and fourth arguments and False for the last one.
        ShowGitOutput(GitHubLib.gitInit(frmMain.m_project.Location, frmMain.m_project.Name, "", "", False))
        frmMain.m_project.ShowInProjectTree()
    End Sub

    Private Sub ShowLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowLogToolStripMenuItem.Click
        ShowGitOutput(GitHubLib.gitLog())
    End Sub

    Private Sub ShowStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowStatusToolStripMenuItem.Click
        ShowGitOutput(GitHubLib.gitStatus())
    End Sub

    Private Sub RemoveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem1.Click
        ' Reuses the commit dialog for the comment and author details of the removal commit.
        Dim dlg As New dlgCommit

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim selectedFilename As TreeNode = Me.tvProject.SelectedNode
            ' Unlike commit, add and diff, this passes the node's full stored path rather than the
            ' project-relative one.
            ShowGitOutput(GitHubLib.gitRemove(dlg.m_szComment, dlg.m_szAuthor, dlg.m_szEmail, selectedFilename.Name))
            frmMain.m_project.Author = dlg.m_szAuthor
            frmMain.m_project.Email = dlg.m_szEmail
            frmMain.m_project.ShowInProjectTree()

        End If
    End Sub

    Private Sub ContextMenuStripProject_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripProject.Opening
        ' All git items are enabled only when the project has a repository, and Init only when it
        ' has none, so exactly one of the two groups is usable.
        Dim bEnable As Boolean = frmMain.m_project.HasGitRepository

        InitToolStripMenuItem.Enabled = Not bEnable
        CommitToolStripMenuItem.Enabled = bEnable
        AddToolStripMenuItem.Enabled = bEnable
        AddAllToolStripMenuItem.Enabled = bEnable
        RemoveToolStripMenuItem1.Enabled = bEnable
        ShowLogToolStripMenuItem.Enabled = bEnable
        ShowStatusToolStripMenuItem.Enabled = bEnable
        ManageIgnoreListToolStripMenuItem.Enabled = bEnable
        DiffToolStripMenuItem.Enabled = bEnable
        BranchToolStripMenuItem.Enabled = bEnable

        Dim SelectedNode As TreeNode = Me.tvProject.SelectedNode
        If Not SelectedNode Is Nothing Then
            ' "Copy path with Incasm" is offered only for .asm files (any letter case). With no
            ' selection the item keeps its previous state.
            If SelectedNode.Name.ToLower.EndsWith(".asm") Then
                CopPathAddIncasmToolStripMenuItem.Enabled = True
            Else
                CopPathAddIncasmToolStripMenuItem.Enabled = False
            End If
        End If

    End Sub

    Private Sub AddAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddAllToolStripMenuItem.Click
        ' Stages every change through GitHubLib, then refreshes the tree labels.
        ShowGitOutput(GitHubLib.gitAddAll())
        frmMain.m_project.ShowInProjectTree()
    End Sub

    Private Sub ManageIgnoreListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageIgnoreListToolStripMenuItem.Click
        Dim dlg As New dlgGitIgnoreList

        dlg.ShowDialog()
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        frmMain.m_project.ShowInProjectTree()
    End Sub

    Private Sub DiffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiffToolStripMenuItem.Click
        ' get path minus location
        Dim pathMinusFilename As String = GetFileMinusLocation(Me.tvProject.SelectedNode.Name)
        ShowGitOutput(GitHubLib.gitDiff(pathMinusFilename))
    End Sub

    Private Sub AddNewItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewItemToolStripMenuItem.Click

        Dim N As TreeNode = tvProject.SelectedNode

        ' Uses the same no-type AddNewFile call as the BASIC item, then re-expands the recorded
        ' nodes.
        FileEventHandler.AddNewFile()
        RestoreNodes()
    End Sub

    Private Sub AddExistingItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddExistingItemToolStripMenuItem.Click
        FileEventHandler.AddExistingFile()
        ' Collapsing and expanding the selected node makes BeforeExpand read the folder again, so
        ' the newly added file appears.
        If tvProject.SelectedNode Is Nothing = False Then
            tvProject.SelectedNode.Collapse()
            tvProject.SelectedNode.Expand()
        End If
    End Sub

    Private Sub tvProject_NodeMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseHoverEventArgs) Handles tvProject.NodeMouseHover
        If mySelectedNode Is Nothing = False Then
            Dim bEditing As Boolean = mySelectedNode.IsEditing
        End If
    End Sub

    Private Sub CreateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateToolStripMenuItem.Click
        Dim dlg As New dlgBranchName

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ShowGitOutput(GitHubLib.GitCreateBranch(dlg.m_szBranchName))
        End If
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ShowGitOutput(GitHubLib.GitListBranches())
    End Sub

    Private Sub cmsRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'This code simply shows the ability to do this, in this circumstance
        'It would be easier to handle this in the NodeMouseClick event handler
        If mySelectedNode Is Nothing = False And mySelectedNode.Parent Is Nothing = False Then
            tvProject.SelectedNode = mySelectedNode
            tvProject.LabelEdit = True
            If Not mySelectedNode.IsEditing Then
                mySelectedNode.BeginEdit()
            End If
        Else
            MessageBox.Show("No tree node selected or selected node is a root node.\nEditing of root nodes is not allowed.", "Invalid selection")
        End If
    End Sub


    Private Sub cmsRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Try
            ' A dot anywhere in the node's path is taken to mean a file; otherwise the path is
            ' treated as a folder and removed with all its contents. The node path doubles as the
            ' disk path.
            If (mySelectedNode.FullPath.Contains(".")) Then
                Dim msg As String = String.Format(Chr(34) + "{0}" + Chr(34) + " will be deleted.", mySelectedNode.FullPath())

                If (MessageBox.Show(Me, msg, "Node Label Edit", MessageBoxButtons.OKCancel) = DialogResult.OK) Then
                    IO.File.Delete(mySelectedNode.FullPath)
                End If

            Else
                Dim msg As String = String.Format(Chr(34) + "{0}" + Chr(34) + " and all subdirectories/files will be deleted.", mySelectedNode.FullPath())

                If (MessageBox.Show(Me, msg, "Node Label Edit", MessageBoxButtons.OKCancel) = DialogResult.OK) Then
                    ' Each subdirectory is deleted recursively first, and the folder itself is
                    ' then deleted recursively too.
                    For Each dir As String In System.IO.Directory.GetDirectories(mySelectedNode.FullPath)
                        System.IO.Directory.Delete(dir, True)
                    Next
                    System.IO.Directory.Delete(mySelectedNode.FullPath, True)
                End If
            End If
            ' Collapsing and expanding the parent makes BeforeExpand reload its children, so the
            ' deleted item disappears from the tree.
            mySelectedNode.Parent.Collapse()
            mySelectedNode.Parent.Expand()
        Catch ex As System.Exception
            MessageBox.Show("Error: " & ex.ToString)
        End Try
    End Sub

    Private Sub cmsAddNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Try
            ' Uses the same dot test as removal: a path with a dot is treated as a file and cannot
            ' receive a folder.
            If (mySelectedNode.FullPath.Contains(".")) Then

                MessageBox.Show("Cannot add folder here", "Node Label Edit")

            Else

                tvProject.SelectedNode = mySelectedNode
                tvProject.LabelEdit = True

                Dim newNode As New TreeNode
                newNode.Name = "New Folder"
                newNode.Text = "New Folder"
                ' The folder is always named "New Folder" under the node's path. CreateDirectory
                ' returns without error when that folder already exists.
                System.IO.Directory.CreateDirectory(mySelectedNode.FullPath + "\" + newNode.Name)

                mySelectedNode.Nodes.Add(newNode)
                mySelectedNode.Expand()
            End If
        Catch ex As System.Exception
            MessageBox.Show("Error: " & ex.ToString)
        End Try
    End Sub
    Private Sub cmsAddNewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Try

            ' New items are allowed only under a node whose path contains no dot.
            If (mySelectedNode.FullPath.Contains(".")) Then

                MessageBox.Show("Cannot add new item here", "Node Label Edit")

            Else

                FileEventHandler.AddNewFile()

            End If

        Catch ex As System.Exception
            MessageBox.Show("Error: " & ex.ToString)
        End Try
    End Sub

    Private Sub tvProject_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvProject.AfterLabelEdit

        Try

            ' Label is Nothing when editing ends without a changed label, and in that case nothing
            ' is done.
            If (e.Label Is Nothing = False) Then

                If (e.Label.Length > 0) Then

                    ' Labels containing '@', ',' or '!' are rejected. Setting CancelEdit restores
                    ' the old label, and BeginEdit lets the user try again.
                    If (e.Label.IndexOfAny(New Char() {"@"c, ","c, "!"c}) = -1) Then

                        Dim szOldPath As String = e.Node.FullPath
                        ' The old file name is cut off the end of the old path and the new label
                        ' appended, e.g. "C:\proj\src\a.asm" with label "b.asm" keeps
                        ' "C:\proj\src\" and gives "C:\proj\src\b.asm".
                        Dim szNewPath As String = szOldPath.Substring(0, szOldPath.Length - IO.Path.GetFileName(szOldPath).Length) & e.Label
                        ' Doubled backslashes, which occur when a label already ends in a
                        ' separator, are collapsed to one.
                        szOldPath = Replace(szOldPath, "\\", "\")
                        szNewPath = Replace(szNewPath, "\\", "\")

                        ' Renaming onto an existing file or folder is refused, and the edit
                        ' restarts so the user can choose another name.
                        If (IO.File.Exists(szNewPath) Or IO.Directory.Exists(szNewPath)) Then

                            MessageBox.Show("A directory or file with the new name already exists.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            e.CancelEdit = True
                            e.Node.BeginEdit()
                        Else

                            bCreatingFolder = False
                            If bCreatingFolder = True Then
                                frmMain.m_project.CreateFolder(szNewPath)
                                bCreatingFolder = False
                            Else
                                ' The rename method is chosen from mySelectedNode's Tag (the node
                                ' under the last mouse-down), not from e.Node's.
                                Select Case mySelectedNode.Tag
                                    Case TVItemType.Folder

                                        frmMain.m_project.RenameFolder(szOldPath, szNewPath)

                                    Case TVItemType.File

                                        frmMain.m_project.RenameFile(szOldPath, szNewPath)

                                End Select
                            End If


                            ' Name is updated to the new path, because other handlers read the
                            ' node's path from Name. The Escape keystroke then ends any editing
                            ' still active in the tree.
                            e.Node.Name = szNewPath
                            e.Node.EndEdit(False)
                            SendKeys.Send("{ESC}")

                        End If


                    Else

                        e.CancelEdit = True
                        MessageBox.Show("Invalid tree node label." + vbCrLf + "The invalid characters are: '@',',', '!'", "Node Label Edit")
                        e.Node.BeginEdit()

                    End If
                Else
                    e.CancelEdit = True
                    MessageBox.Show("Invalid tree node label." + vbCrLf + "The label cannot be blank", "Node Label Edit")
                    e.Node.BeginEdit()

                End If

            End If
        Catch ex As System.Exception
            MessageBox.Show("Error: " & ex.ToString)
        End Try

    End Sub

    Private Function ShowFile(ByVal szFile As String) As Boolean

        ' hides files whose extension is in the hidden files list

        Dim bAllowed As Boolean = True
        Dim szExt As String

        ' The extension is lowercased and compared exactly with each entry in cfgHideFiles, so the
        ' entries must be lowercase and include the dot, e.g. ".bak", to take effect.
        szExt = IO.Path.GetExtension(szFile).ToLower

        For Each sz As String In My.Settings.cfgHideFiles

            If szExt = sz Then
                bAllowed = False
                Exit For
            End If

        Next

        Return bAllowed
    End Function


    ''' <summary>
    ''' Loads a folder's contents when its node is about to expand. The old children are cleared and
    ''' rebuilt from disk every time, so the tree shows the disk as it is at that moment. The node's
    ''' FullPath, the labels from the root joined by the separator, is used as the directory path.
    ''' </summary>
    Private Sub tvProject_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvProject.BeforeExpand

        Dim N As TreeNode = e.Node

        ' Image 5 marks an open folder, and AfterCollapse puts back image 4 (closed).
        e.Node.SelectedImageIndex = 5
        N.Nodes.Clear()

        Try
            Dim openNode As TreeNode
            Dim f As String = N.FullPath
            For Each d As String In System.IO.Directory.GetDirectories(f)
                ' Directories whose names end in "bak" or ".git" are skipped. The "bak" test has
                ' no dot, so a name such as "mybak" is skipped too.
                If Not d.EndsWith("bak") Then

                    If Not d.EndsWith(".git") Then

                        openNode = N.Nodes.Add(System.IO.Path.GetFileName(d))
                        openNode.SelectedImageIndex = 5
                        openNode.ImageIndex = 4
                        Dim szRoot As String = IO.Path.GetFileName("")
                        openNode.Tag = TVItemType.Folder
                        ' The placeholder child makes the expand glyph appear. It is removed by
                        ' N.Nodes.Clear the first time the folder expands.
                        openNode.Nodes.Add("FILLER")
                    End If
                End If

            Next

            Dim szFile2Add As String
            Dim szMinusLocation As String
            For Each file As String In System.IO.Directory.GetFiles(f)
                If ShowFile(file) Then
                    ' Files are added after folders, so folders are listed first. Each file's Name
                    ' holds its normalised full path, while Text holds just the file name.
                    file = Project.NormalisePath(file)
                    szFile2Add = N.Nodes.Add(System.IO.Path.GetFileName(file)).Text
                    N.Nodes(N.Nodes.Count - 1).Name = file
                    Dim bIncluded As Boolean = frmMain.m_project.FileExistsinProjectAndIncludedInbuildList(file)
                    ' When git status lines are available, the first line that starts with the
                    ' file's project-relative path supplies the label. The label then becomes
                    ' everything after the last backslash of that line, including any status text.
                    If frmMain.m_project.szGitFileStatus Is Nothing = False Then
                        szMinusLocation = GetFileMinusLocation(file)

                        For Each sz As String In frmMain.m_project.szGitFileStatus
                            ' Blank status lines are skipped.
                            If sz = "" Then Continue For

                            ' Forward slashes are turned into backslashes so the status line can
                            ' be compared with the relative Windows path.
                            sz = Replace(sz, "/", "\")
                            If sz.StartsWith(GetFileMinusLocation(file)) Then
                                N.Nodes(N.Nodes.Count - 1).Text = System.IO.Path.GetFileName(sz)
                                Exit For
                            End If
                        Next
                    End If
                    ' Icons follow the extension. .bas and .asm files have one icon when included
                    ' in the build (0 and 1) and another when not (7 and 6). Extensions not listed
                    ' here, such as .d71 and .d81, keep the tree's default image.
                    Select Case LCase$(System.IO.Path.GetExtension(file))
                        Case ".prg", ".bin"
                            N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 11
                            N.Nodes(N.Nodes.Count - 1).ImageIndex = 11
                        Case ".bas"
                            If bIncluded Then
                                N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 0
                                N.Nodes(N.Nodes.Count - 1).ImageIndex = 0
                            Else
                                N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 7
                                N.Nodes(N.Nodes.Count - 1).ImageIndex = 7
                            End If
                        Case ".asm"
                            If bIncluded Then
                                N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 1
                                N.Nodes(N.Nodes.Count - 1).ImageIndex = 1
                            Else
                                N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 6
                                N.Nodes(N.Nodes.Count - 1).ImageIndex = 6
                            End If
                        Case ".spt"
                            N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 2
                            N.Nodes(N.Nodes.Count - 1).ImageIndex = 2
                        Case ".cst"
                            N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 3
                            N.Nodes(N.Nodes.Count - 1).ImageIndex = 3
                        Case ".stf"
                            N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 9
                            N.Nodes(N.Nodes.Count - 1).ImageIndex = 9
                        Case ".txt"
                            N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 10
                            N.Nodes(N.Nodes.Count - 1).ImageIndex = 10
                        Case ".seq"
                            N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 12
                            N.Nodes(N.Nodes.Count - 1).ImageIndex = 12
                        Case ".sdd"
                            N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 8
                            N.Nodes(N.Nodes.Count - 1).ImageIndex = 8
                        Case ".d64"
                            N.Nodes(N.Nodes.Count - 1).SelectedImageIndex = 13
                            N.Nodes(N.Nodes.Count - 1).ImageIndex = 13
                    End Select
                    ' Every file node is tagged File, and the double-click, context-menu and
                    ' rename handlers use this tag to tell files from folders.
                    N.Nodes(N.Nodes.Count - 1).Tag = TVItemType.File

                End If

            Next

        Catch ex As System.Exception
            MessageBox.Show("Error: " & ex.ToString)
        End Try

    End Sub

    Private Sub tvProject_DoubleClick(sender As Object, e As System.EventArgs) Handles tvProject.DoubleClick
        If mySelectedNode Is Nothing Then Return
        Select Case mySelectedNode.Tag
            Case TVItemType.Folder
                ' no action
            Case TVItemType.File
                ' no action
        End Select
    End Sub

    ''' <summary>
    ''' Moves a node in the tree and renames the file on disk to match. The target is the node
    ''' DragOver last selected under the cursor, or the first root node if none is selected.
    ''' Dropping onto a node whose label equals the dragged node's label does nothing.
    ''' </summary>
    Private Sub tvProject_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvProject.DragDrop
        Try

            Dim treeView As TreeView = CType(sender, TreeView)
            Dim nodeBeingDragged As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            Dim OldFullPath As String = nodeBeingDragged.FullPath
            Dim draggingTo As TreeNode = treeView.SelectedNode

            If (draggingTo Is Nothing) Then
                draggingTo = tvProject.Nodes(0)
            End If

            If (nodeBeingDragged.Text()) = (draggingTo.Text()) Then
                Exit Sub
            End If

            nodeBeingDragged.Remove()
            ' Dropping onto a file puts the node in that file's parent folder instead.
            If (draggingTo.Tag = TVItemType.File) Then
                ' moving to file, so back up one
                draggingTo = draggingTo.Parent
                draggingTo.Nodes.Add(nodeBeingDragged)
            ElseIf draggingTo Is Nothing Then
                treeView.Nodes.Add(nodeBeingDragged)
            Else
                draggingTo.Nodes.Add(nodeBeingDragged)
            End If
            ' The new disk path is the target's label path plus the dragged label. Doubled
            ' separators are collapsed, and git status text is stripped from both paths before
            ' RenameFile, because labels may carry status text from BeforeExpand.
            Dim NewFullPath As String = draggingTo.FullPath + "\" + nodeBeingDragged.Text
            NewFullPath = NewFullPath.Replace("\\", "\")
            OldFullPath = OldFullPath.Replace("\\", "\")
            NewFullPath = GitHubLib.RemoveFileStatus(NewFullPath)
            OldFullPath = GitHubLib.RemoveFileStatus(OldFullPath)
            frmMain.m_project.RenameFile(OldFullPath, NewFullPath)

            ' The moved node is selected at its new place.
            treeView.SelectedNode = nodeBeingDragged
        Catch ex As System.Exception
            MessageBox.Show("Error: " & ex.ToString)
        End Try

    End Sub


    Private Sub tvProject_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvProject.DragEnter
        'See if the data being dragged is compatible with this TreeView
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            'Can't drag this type of data
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' A target is refused if the dragged node is the target or one of its ancestors, which stops a
    ''' folder being dropped into itself. The ancestor walk runs on every drag-over event.
    ''' </summary>
    Private Sub tvProject_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvProject.DragOver
        ' determine if we are actually dragging a piece of data first
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            ' Work out where the mouse is hovering
            Dim treeView As TreeView = CType(sender, TreeView)
            ' The drag event gives screen coordinates, so they are converted to tree client
            ' coordinates before the hit test.
            Dim position As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            Dim hoverNode As TreeNode = treeView.GetNodeAt(position)

            ' If we're hovering at a different place than we were before, select the node at the new position
            If treeView.SelectedNode IsNot hoverNode Then
                ' Selecting the hovered node highlights the drop target, and it is also the node
                ' DragDrop reads as its target.
                treeView.SelectedNode = hoverNode
            End If
            Dim draggedNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            ' Now determine if this is a valid target.  A valid target is any node not below
            ' the node being draggedNode.
            While hoverNode IsNot Nothing
                If hoverNode Is draggedNode Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If

                ' Walks up from the hovered node to the root. A move is allowed only if the
                ' dragged node is not met on the way.
                hoverNode = hoverNode.Parent
            End While

            ' If it hasn't bailed out yet, its ok to drop.
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvProject_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvProject.ItemDrag
        ' Starts a move drag with the node itself as the data. Its type name is the format that
        ' DragEnter, DragOver and DragDrop look for.
        DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub
    Private Sub tvProject_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvProject.MouseDown

        ' The field and the tree selection are both set on every press, so right-click menus and
        ' label edits act on the pressed node.
        mySelectedNode = tvProject.GetNodeAt(e.X, e.Y)
        tvProject.SelectedNode = mySelectedNode
        ' display file info

        Dim pt As Point = tvProject.PointToClient(Windows.Forms.Cursor.Position)
        ' Hit-tests again at the cursor position turned into client coordinates, which normally
        ' gives the same node as the event coordinates above.
        Dim node As TreeNode = tvProject.GetNodeAt(pt)
        ' A click on empty space clears the grid and stops here, before the tree takes focus.
        If node Is Nothing Then

            simpProps.File_Name = ""
            simpProps.Full_Name = ""
            simpProps.Modified = ""
            simpProps.Created = ""
            simpProps.Size = 0
            simpProps.Type = "unknown"
            simpProps.FileInProject = ""
            simpProps.FileInBuild = ""
            PropertyGrid1.Refresh()
            Return
        End If
        tvProject.Focus()
        tvProject.SelectedNode = node

        Dim szFilename As String = node.Name
        szFilename = szFilename.ToLower
        ' Only these extensions show details. A listed file that no longer exists on disk leaves
        ' the grid showing the previous file's values.
        If szFilename.EndsWith(".bas") Or szFilename.EndsWith(".pbas") Or szFilename.EndsWith(".asm") Or szFilename.EndsWith(".cst") Or szFilename.EndsWith(".spt") Or szFilename.EndsWith(".sdd") Or szFilename.EndsWith(".stf") Or szFilename.EndsWith(".txt") Or szFilename.EndsWith(".prg") Or szFilename.EndsWith(".bin") Or szFilename.EndsWith(".seq") Or szFilename.EndsWith(".d64") Or szFilename.EndsWith(".d71") Or szFilename.EndsWith(".d81") Then
            If IO.File.Exists(node.Name) Then
                Dim file1 As FileInfo = New FileInfo((node.Name))
                Dim szTemp As String = node.Name + ControlChars.CrLf + "Created:" + file1.CreationTime.ToShortDateString + ControlChars.CrLf + "Modified:" + file1.LastWriteTime.ToShortDateString + ControlChars.CrLf + "Size:" + file1.Length.ToString + " bytes"
                simpProps.File_Name = Path.GetFileName(node.Name)
                simpProps.Full_Name = node.Name
                simpProps.Modified = file1.LastWriteTime.ToShortDateString & " " & file1.LastWriteTime.ToShortTimeString
                simpProps.Created = file1.CreationTime.ToShortDateString & " " & file1.CreationTime.ToShortTimeString
                ' The length is stored as a 32-bit Integer.
                simpProps.Size = CInt(file1.Length)
                ' GetFileTypeFromName returns the enum as an Integer, so the grid shows its number
                ' rather than a type name.
                simpProps.Type = CStr(GetFileTypeFromName(node.Name))
                simpProps.FileInProject = IsFileInProject(node.Name)
                simpProps.FileInBuild = IsFileInBuild(node.Name)
                PropertyGrid1.Refresh()

            End If

        Else
            simpProps.File_Name = ""
            simpProps.Full_Name = ""
            simpProps.Modified = ""
            simpProps.Created = ""
            simpProps.Size = 0
            simpProps.Type = "unknown"
            simpProps.FileInProject = ""
            simpProps.FileInBuild = ""
            ' Files with other extensions get the same cleared values as a click on empty space.
            PropertyGrid1.Refresh()
        End If

    End Sub


    Private Sub tvProject_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvProject.AfterCollapse
        ' Restores the closed-folder image set by BeforeExpand, and drops the label so
        ' RestoreNodes no longer opens it.
        e.Node.SelectedImageIndex = 4
        If _ExpandedNodeList.Contains(e.Node.Text) Then
            _ExpandedNodeList.Remove(e.Node.Text)
        End If
    End Sub

    Private Sub tvProject_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvProject.AfterExpand
        If Not _ExpandedNodeList.Contains(e.Node.Text) Then
            _ExpandedNodeList.Add(e.Node.Text)
        End If
    End Sub
    ''' <summary>
    ''' Expands the first node found for each recorded label, checking every root node in turn. The
    ''' search only finds nodes that already exist, so a nested folder is found only once its parent
    ''' is open. Expansion order usually records parents first, and expanding a parent here also
    ''' loads its children through BeforeExpand.
    ''' </summary>
    Public Sub RestoreNodes()
        Dim tmpNode As TreeNode

        For Each nodeTagToExpand As String In _ExpandedNodeList
            For Each rootNode As TreeNode In tvProject.Nodes
                tmpNode = NodeFromTagName(nodeTagToExpand, rootNode)
                If Not tmpNode Is Nothing Then
                    tmpNode.Expand()
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Despite its name, this compares Text, not Tag. It searches depth-first in pre-order and
    ''' returns the first node whose label equals NodeTagName exactly, or Nothing if none does.
    ''' </summary>
    Private Function NodeFromTagName(ByVal NodeTagName As String, ByVal NodeToSearch As TreeNode) As TreeNode
        Dim tmpNode As TreeNode

        If NodeToSearch.Text IsNot Nothing AndAlso NodeToSearch.Text.Equals(NodeTagName) Then
            Return NodeToSearch
        Else
            'Search for the specific Node in the child nodes
            For Each childNode As TreeNode In NodeToSearch.Nodes
                If childNode.Text IsNot Nothing Then
                    If childNode.Text.Equals(NodeTagName) Then
                        Return childNode
                    Else
                        tmpNode = NodeFromTagName(NodeTagName, childNode)
                        If tmpNode IsNot Nothing Then
                            Return tmpNode
                        End If
                    End If
                End If

            Next
        End If
        Return Nothing
    End Function
    Public Sub ShowProps()
        ' The grid and its split container are shown and hidden together.
        Me.PropertyGrid1.Visible = True
        Me.SplitContainer1.Visible = True
    End Sub
    Public Sub HideProps()
        Me.PropertyGrid1.Visible = False
        Me.SplitContainer1.Visible = False
    End Sub
    Private Sub AddFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFolderToolStripMenuItem.Click
        AddFolder()
    End Sub

    Private Sub AddFolderToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFolderToolStripMenuItem1.Click
        AddFolder()
    End Sub

    ''' <summary>
    ''' Finds the first unused default folder name. For example, if "New Folder" and "New Folder
    ''' (1)" both exist, the loop returns "New Folder (2)".
    ''' </summary>
    Private Function GetNewFolderName(ByVal szParentPath As Object) As String
        ' Doubled backslashes from tree paths are collapsed before the existence checks.
        szParentPath = Replace(szParentPath, "\\", "\")
        If System.IO.Directory.Exists(szParentPath + "\" + "New Folder") Then
            Dim iIndex As Integer = 1
            GetNewFolderName = String.Format("New Folder ({0})", iIndex)
            While System.IO.Directory.Exists(szParentPath + "\" + GetNewFolderName)
                iIndex += 1
                GetNewFolderName = String.Format("New Folder ({0})", iIndex)
            End While
        Else
            GetNewFolderName = "New Folder"
        End If
    End Function

    Private Sub AddFolder()
        Try
            Dim bDuplicate As Boolean = False
            ' With no node under the last mouse-down, the folder is added under the first root
            ' node.
            If (mySelectedNode Is Nothing) Then
                mySelectedNode = tvProject.Nodes(0)
            End If

            ' Only a node whose path is an existing folder on disk can take a new folder.
            If (Not IO.Directory.Exists(mySelectedNode.FullPath)) Then
                MessageBox.Show("Cannot add folder here.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)


            Else
                ' A unique name is chosen before anything is created, so the duplicate check below
                ' is true only if the folder appears on disk between the two checks.
                Dim szFolderName As String = GetNewFolderName(mySelectedNode.FullPath)
                bCreatingFolder = True
                tvProject.SelectedNode = mySelectedNode
                tvProject.LabelEdit = True

                Dim newNode As New TreeNode
                newNode.Name = szFolderName
                newNode.Text = szFolderName
                ' Tagged Folder and given the closed-folder icon, the same as folders loaded by
                ' BeforeExpand.
                newNode.Tag = TVItemType.Folder

                newNode.SelectedImageIndex = 4
                newNode.ImageIndex = 4
                If (System.IO.Directory.Exists(mySelectedNode.FullPath + "\" + szFolderName)) Then
                    MessageBox.Show("A directory with the new name already exists.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    bDuplicate = True
                End If
                ' The directory is created on disk first, and only then is the node added to the
                ' tree and selected.
                System.IO.Directory.CreateDirectory(mySelectedNode.FullPath + "\" + newNode.Name)

                mySelectedNode.Nodes.Add(newNode)
                If bDuplicate Then
                    newNode.BeginEdit()
                End If
                tvProject.SelectedNode = newNode


            End If
        Catch ex As System.Exception
            MessageBox.Show("Error: " & ex.ToString)
        End Try
    End Sub


    Private Sub tvProject_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvProject.MouseLeave
    End Sub

    Private Function IsFileInBuild(ByVal szFile As String) As String
        ' Returns "Yes" only when a SourceFile with the same FullName is found and is included in
        ' the build. A missing or excluded file gives "No". The text is shown as is in the
        ' property grid.
        Dim szFile2 As String = "No"
        For Each sf As SourceFile In frmMain.m_project.m_Source
            If sf.FullName = szFile Then

                If sf.IncludeInBuild = False Then Exit For
                szFile2 = "Yes"
                Exit For
            End If
        Next
        Return szFile2
    End Function

    Private Function IsFileInProject(ByVal szFile As String) As String
        ' "Yes" if any SourceFile's FullName equals the path, whether or not it is in the build.
        Dim szFile2 As String = "No"
        For Each sf As SourceFile In frmMain.m_project.m_Source
            If sf.FullName = szFile Then
                szFile2 = "Yes"
                Exit For
            End If
        Next
        Return szFile2
    End Function
    ''' <summary>
    ''' Maps an extension (any letter case) to a source type: .prg and .bin give Binary, the three
    ''' disk-image extensions give DiskImage, .seq gives Other, and anything unlisted gives None.
    ''' .asm always maps to Assembly here, even in Kick Assembler projects.
    ''' </summary>
    Private Function GetFileTypeFromName(ByVal szFile As String) As Integer
        Dim iType As sourceFileType
        Select Case LCase$(System.IO.Path.GetExtension(szFile))
            Case ".bas"
                iType = sourceFileType.BASIC
            Case ".pbas"
                iType = sourceFileType.PBASIC
            Case ".asm"
                iType = sourceFileType.Assembly
            Case ".spt"
                iType = sourceFileType.SpriteData
            Case ".cst"
                iType = sourceFileType.CharData
            Case ".stf"
                iType = sourceFileType.SIDSettings
            Case ".txt"
                iType = sourceFileType.Text
            Case ".prg", ".bin"
                iType = sourceFileType.Binary
            Case ".seq"
                iType = sourceFileType.Other
            Case ".sdd"
                iType = sourceFileType.ScreenDesignerData
            Case ".d64", ".d71", ".d81"
                iType = sourceFileType.DiskImage

            Case Else
                iType = sourceFileType.None
        End Select
        Return iType
    End Function

    Private Sub CopyPath(ByVal bAddInclude As Boolean)
        Dim szPath As String
        ' Starts from the node's label path, which may end in git status text, and makes it
        ' relative to the project.
        szPath = GetFileMinusLocation(Me.tvProject.SelectedNode.FullPath)

        ' The leading separator is dropped, so a relative path "\src\x.asm" becomes "src\x.asm".
        ' With the Incasm option it becomes Incasm "src\x.asm".
        If szPath.StartsWith("\") Then szPath = szPath.Remove(0, 1)
        szPath = GitHubLib.RemoveFileStatus(szPath)
        If bAddInclude Then
            szPath = "Incasm " & Chr(34) + GitHubLib.RemoveFileStatus(szPath) + Chr(34)
        End If
        ' The result replaces the clipboard's text content.
        Clipboard.SetText(szPath)

    End Sub

    Private Sub CopyPathToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CopyPathToolStripMenuItem1.Click
        CopyPath(False)
    End Sub

    Private Sub CopPathAddIncasmToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopPathAddIncasmToolStripMenuItem.Click
        CopyPath(True)
    End Sub

    Private Sub tvProject_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvProject.AfterSelect

    End Sub

    Private Sub PropertyGrid1_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        ' Writes the new value of any property edited in the grid to the trace output.
        Trace.WriteLine(e.ChangedItem.Value)
    End Sub

    Private Sub ExpandAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExpandAllToolStripMenuItem.Click
        ' Each context menu has its own Expand All and Collapse All items, and all of them act on
        ' the whole tree. Expanding runs BeforeExpand for each node it opens.
        Me.tvProject.ExpandAll()
    End Sub

    Private Sub CollapseAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollapseAllToolStripMenuItem.Click
        Me.tvProject.CollapseAll()
    End Sub

    Private Sub ExpandAllToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ExpandAllToolStripMenuItem1.Click
        Me.tvProject.ExpandAll()
    End Sub

    Private Sub CollapseAllToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CollapseAllToolStripMenuItem1.Click
        Me.tvProject.CollapseAll()
    End Sub

    Private Sub ExpandAllToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ExpandAllToolStripMenuItem2.Click
        Me.tvProject.ExpandAll()
    End Sub

    Private Sub CollapseAllToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles CollapseAllToolStripMenuItem2.Click
        Me.tvProject.CollapseAll()
    End Sub

    Private Sub CopyPathToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub
End Class
