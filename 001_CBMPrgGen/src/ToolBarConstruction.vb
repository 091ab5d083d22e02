Option Explicit On

''' <summary>
''' Which tool strip the main window shows and which of its buttons can be used: the small strip
''' with no project, the full strip with one, the full strip while a build runs.
''' </summary>
Module ToolBarConstruction

    ''' <summary>
    ''' No project: only new, open, options and help.
    ''' </summary>
    Public Sub ShowProjectToolStrip()
        frmMain.tsMain.Visible = False
        frmMain.tsProject.Visible = True
    End Sub

    ''' <summary>
    ''' The full strip. While bBuilding only Cancel Build can be used; otherwise the buttons follow
    ''' the kind of window being edited (frmMain.m_eCurrentMode).
    ''' </summary>
    Public Sub ShowMainToolStrip(ByVal bBuilding As Boolean)

        ' Without a project the small strip stays.
        If frmMain.m_eCurrentMode = CurrentScreen.NoProjectLoaded Then
            ShowProjectToolStrip()
            Exit Sub
        End If

        frmMain.tsProject.Visible = False
        frmMain.tsMain.Visible = True

        For Each item As ToolStripItem In frmMain.tsMain.Items
            item.Enabled = Not bBuilding
        Next
        frmMain.tsbtnCancelBuild.Enabled = bBuilding

        If Not bBuilding Then SetEditingButtons(frmMain.m_eCurrentMode)

    End Sub

    ''' <summary>
    ''' The full strip with the start page in front: nothing is being edited.
    ''' </summary>
    Public Sub ShowMainStartPageToolStrip()
        ShowMainToolStrip(False)
        SetEditingButtons(CurrentScreen.ProjectLoadedNoFile)
    End Sub

    Private Sub SetEditingButtons(ByVal eScreen As CurrentScreen)

        Dim bEditing As Boolean = eScreen = CurrentScreen.EditingBASICFile Or eScreen = CurrentScreen.EditingpBASICFile Or
                                  eScreen = CurrentScreen.EditingAssemblyFile Or eScreen = CurrentScreen.EditingTextFile Or
                                  eScreen = CurrentScreen.EditingSEQFile
        Dim bBASIC As Boolean = eScreen = CurrentScreen.EditingBASICFile
        Dim bAssembly As Boolean = eScreen = CurrentScreen.EditingAssemblyFile
        Dim bProgram As Boolean = bBASIC Or bAssembly Or eScreen = CurrentScreen.EditingpBASICFile

        With frmMain
            For Each item As ToolStripItem In New ToolStripItem() {.tsbtnSave, .tsbtnCut, .tsbtnCopy, .tsbtnPaste,
                                                                   .tsbtnComment, .tsbtnUnComment, .tsbtnBookmark,
                                                                   .tsbtnNextBookmark, .tsbtnPreviousBookmark,
                                                                   .tsbtnRemoveBookmarks, .tsbtnIncreaseIndent,
                                                                   .tsbtnDecreaseIndent, .tsbtnZoomIn, .tsbtnZoomOut,
                                                                   .tsbtnTODO}
                item.Enabled = bEditing
            Next
            For Each item As ToolStripItem In New ToolStripItem() {.tsbtnDebug, .tsbtnGenerate, .tsbtnGenAndLaunch, .tsbtnGenerateP00}
                item.Enabled = bProgram
            Next
            .tsbtnGenerateBASICLoader.Enabled = bAssembly
            .tsbtnGenerateSYSCall.Enabled = bAssembly
            .tsbtnReformatCode.Enabled = bBASIC
            .tsbtnRenumber.Enabled = bBASIC
            .tsbtnAutoLineNumber.Enabled = bBASIC
            .tsbtnCancelBuild.Enabled = False
        End With

    End Sub

End Module
