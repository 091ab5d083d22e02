''' <summary>
''' Menu handlers that show or hide the docked views around the editor. ViewMenu reads the clicked
''' item's caption and check mark, flips the matching cfg…Visible setting and the mark, calls the
''' paired Show or Hide routine, then saves settings. The Output, Project Explorer and Project
''' Information panels are kept in frmMain fields, which the Show routines create on first use and
''' reuse afterwards. The source overview is switched through the current project instead. The Hide
''' routines only hide, so each expects its Show partner to have run first.
''' </summary>
Module ViewEventHandler

    ''' <summary>
    ''' Only one start page is kept; asking again brings the existing one forward, its recent
    ''' projects listed anew, instead of opening a second.
    ''' </summary>
    Public Sub ShowStartPage()

        Try
            If frmMain.StartForm Is Nothing Then
                frmMain.StartForm = New frmStartPage
                frmMain.StartForm.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.Document
            Else
                ' Projects opened since the page loaded join its list.
                frmMain.StartForm.ShowRecentProjects()
            End If
            ' Showing it again selects its tab in front of the editors.
            frmMain.StartForm.Show(frmMain.DockPanel1)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub ViewMenu(ByVal sender As Object, ByVal e As EventArgs)

        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        ' The caption picks the view; a caption not listed here changes nothing, though settings
        ' are still saved below.
        Select Case item.Text

            Case "Output"
                ' The check mark stands for the view's current state, so a checked item means the
                ' view is showing and this click hides it.
                If item.Checked Then
                    My.Settings.cfgOutputVisible = False
                    item.Checked = False
                    HideOutput()
                Else
                    My.Settings.cfgOutputVisible = True
                    item.Checked = True
                    ShowOutput()
                End If

            Case "Project Explorer"
                If item.Checked Then
                    My.Settings.cfgProjectVisible = False
                    item.Checked = False
                    HideProject()
                Else
                    My.Settings.cfgProjectVisible = True
                    item.Checked = True
                    ShowProject()
                End If

            Case "Project Information"
                If item.Checked Then
                    My.Settings.cfgInfoVisible = False
                    item.Checked = False
                    HideInfo()
                Else
                    My.Settings.cfgInfoVisible = True
                    item.Checked = True
                    ShowInfo()
                End If

            Case "Source Overview"
                If item.Checked Then
                    My.Settings.cfgDocMapVisible = False
                    item.Checked = False
                    HideDocMap()
                Else
                    My.Settings.cfgDocMapVisible = True
                    item.Checked = True
                    ShowDocMap()
                End If
        End Select

        ' Saving here keeps the changed cfg flag, so the view's visibility carries over to the
        ' next run.
        My.Settings.Save()

    End Sub

    Public Sub HideDocMap()
        ' The overview is switched through the open project, so frmMain.m_project must be set.
        frmMain.m_project.DocMapVisible(False)
    End Sub

    Public Sub ShowDocMap()
        frmMain.m_project.DocMapVisible(True)
    End Sub

    Public Sub ShowOutput()
        ' Created only on the first call; later calls reuse the same panel, so whatever it holds
        ' survives being hidden.
        If frmMain.OutputPanelForm Is Nothing Then
            frmMain.OutputPanelForm = New frmOutputPanel
        End If

        frmMain.OutputPanelForm.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockBottom
        frmMain.OutputPanelForm.Show(frmMain.DockPanel1)
    End Sub

    Public Sub HideOutput()
        ' Hiding keeps the form alive for ShowOutput to reuse; OutputPanelForm must already exist
        ' here.
        frmMain.OutputPanelForm.Hide()
    End Sub

    Public Sub ShowProject()
        If frmMain.ProjectExplorerForm Is Nothing Then
            frmMain.ProjectExplorerForm = New frmProjectExplorer
        End If

        frmMain.ProjectExplorerForm.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockLeft
        frmMain.ProjectExplorerForm.Show(frmMain.DockPanel1)
    End Sub

    Public Sub HideProject()
        frmMain.ProjectExplorerForm.Hide()
    End Sub

    Public Sub ShowInfo()
        If frmMain.LabVarsForm Is Nothing Then
            frmMain.LabVarsForm = New frmLabVars
        End If

        frmMain.LabVarsForm.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        frmMain.LabVarsForm.Show(frmMain.DockPanel1)
    End Sub

    Public Sub HideInfo()
        frmMain.LabVarsForm.Hide()
    End Sub

End Module
