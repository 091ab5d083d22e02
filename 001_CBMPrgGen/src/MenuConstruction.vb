Option Explicit On

''' <summary>
''' The main window's menu bar, MenuStripMain, shows the items of one of two designed menus: the
''' short one of mnuProject with no project, the full one of mnuMain with a project. The items move
''' into MenuStripMain when shown, so each set is remembered the first time.
''' </summary>
Module MenuConstruction

    Private m_aMainItems() As ToolStripItem
    Private m_aProjectItems() As ToolStripItem

    Private Sub ShowMenu(ByRef aItems() As ToolStripItem, ByVal mnuSource As MenuStrip)
        If aItems Is Nothing Then
            ReDim aItems(mnuSource.Items.Count - 1)
            mnuSource.Items.CopyTo(aItems, 0)
            ' Taken out of their own strip, so that only MenuStripMain owns them.
            mnuSource.Items.Clear()
        End If
        mnuSource.Visible = False
        With frmMain.MenuStripMain
            .SuspendLayout()
            .Items.Clear()
            .Items.AddRange(aItems)
            .ResumeLayout()
        End With
    End Sub

    ''' <summary>
    ''' No project: new, open, recent projects, panels, options, extras and help.
    ''' </summary>
    Public Sub ShowProjectMenu()
        ShowMenu(m_aProjectItems, frmMain.mnuProject)
    End Sub

    ''' <summary>
    ''' The full menu, with the items that act on an editor window enabled for the kind of window
    ''' being edited (frmMain.m_eCurrentMode).
    ''' </summary>
    Public Sub ShowMainMenu()
        ShowMenu(m_aMainItems, frmMain.mnuMain)
        SetEditingItems(frmMain.m_eCurrentMode)
    End Sub

    ''' <summary>
    ''' The full menu with the start page in front: nothing is being edited.
    ''' </summary>
    Public Sub ShowStartPageMenu()
        ShowMenu(m_aMainItems, frmMain.mnuMain)
        SetEditingItems(CurrentScreen.ProjectLoadedNoFile)
    End Sub

    Private Sub SetEditingItems(ByVal eScreen As CurrentScreen)

        Dim bEditing As Boolean = eScreen = CurrentScreen.EditingBASICFile Or eScreen = CurrentScreen.EditingpBASICFile Or
                                  eScreen = CurrentScreen.EditingAssemblyFile Or eScreen = CurrentScreen.EditingTextFile Or
                                  eScreen = CurrentScreen.EditingSEQFile
        Dim bBASIC As Boolean = eScreen = CurrentScreen.EditingBASICFile
        Dim bAssembly As Boolean = eScreen = CurrentScreen.EditingAssemblyFile
        Dim bProgram As Boolean = bBASIC Or bAssembly Or eScreen = CurrentScreen.EditingpBASICFile

        With frmMain
            .EditToolStripMenuItem.Enabled = bEditing
            .SaveFileToolStripMenuItem.Enabled = bEditing
            .SaveFileAsToolStripMenuItem.Enabled = bEditing
            .PrintToolStripMenuItem.Enabled = bEditing
            .PrintPreviewToolStripMenuItem.Enabled = bEditing
            .ProgramToolStripMenuItem.Enabled = bProgram
            .DebugProgramToolStripMenuItem.Enabled = bProgram
            .GenerateBASICLoaderToolStripMenuItem.Enabled = bAssembly
            .GenerateSYSCallToolStripMenuItem.Enabled = bAssembly
            .ReformatCodeToolStripMenuItem.Enabled = bBASIC
            .RenumberToolStripMenuItem.Enabled = bBASIC
            .KeystrokeMacrosToolStripMenuItem.Enabled = bEditing
        End With

    End Sub

End Module
