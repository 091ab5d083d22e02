Imports CBMPrgGen.Constants
Imports System.Runtime.InteropServices
Imports FastColoredTextBoxNS
Imports LibGit2Sharp


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits Form

#Region "External declarations"

    ''' <summary>
    ''' Returns a device context for the window handle, or for the whole screen when IntPtr.Zero is
    ''' passed. A handle from GetDC must be released with ReleaseDC from the same thread, or the
    ''' context stays allocated. On failure it returns IntPtr.Zero, and SetLastError lets
    ''' Marshal.GetLastWin32Error read the cause.
    ''' </summary>
    <DllImport("User32.DLL", EntryPoint:="GetDC", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function GetDC(ByVal wnd As IntPtr) As IntPtr
    End Function

#End Region

    Private m_bDockPanelToFront As Boolean

    ''' <summary>
    ''' Point is a Structure, so this holds its own copy of the coordinates. It starts at (0, 0)
    ''' until assigned.
    ''' </summary>
    Private startPointOutput As Point
    Private isPanelOutputInResizing As Boolean

    Private startPointProject As Point
    Private startPointLabVar As Point
    Private isPanelProjectInResizing As Boolean
    Private isPanelLabVarInResizing As Boolean
    Private resizeborderThickness As Integer


#Region "Variables"

    ''' <summary>
    ''' Nothing until a project is assigned, so any code reading it must allow for there being no
    ''' project.
    ''' </summary>
    Public m_project As Project

    Public m_appQuitting As Boolean
    Public m_AppCancelQuit As Boolean

    Public m_Logger As Logger

    ''' <summary>
    ''' WithEvents means Handles clauses follow whatever instance this field holds. Assigning a new
    ''' MRUMenu detaches the handlers from the old one and attaches them to the new one. Setting it
    ''' to Nothing leaves no handlers attached.
    ''' </summary>
    Friend WithEvents mruList As MRUMenu
    Public recentProjectsMenu As ToolStripMenuItem

    Public m_oMemory As CMemory
    Public m_frmMemory As CBMPrgGen.frmMemory
    Public m_bDisplayingMemory As Boolean

    Public m_bDisplayingSpriteEditor As Boolean
    Public m_frmSpriteEditor As CBMPrgGen.dlgSpriteEdit

    Public m_bDisplayingCharEditor As Boolean
    Public m_frmCharacterEditor As CBMPrgGen.dlgCharEdit

    Public m_frmScreenDesigner As frmScreenDesigner
    Public m_bDisplayingScreenDesigner As Boolean

    Public m_bDisplayingSIDTool As Boolean
    Public m_bDisplayingBinEditTool As Boolean

    Public m_frmSIDTool As dlgSIDToolBase

    Public m_bDisplayingLabelVarDump As Boolean
    Public m_frmLabelVarDump As frmLabelVarDump

    Public m_frmBinaryEditor As frmBinaryEditor

    Public m_bCloseStartForm As Boolean
    Public m_bInsertKeyActive As Boolean

    Public m_bDisplayingCodeBuilderTool As Boolean
    Public m_frmScreenCodes As frmTools


    Public m_bPrgError As Boolean
    Public m_bHalt As Boolean
    Public m_bCancelBuild As Boolean

    ''' <summary>
    ''' Dim at class level declares a Private field, so this is visible only inside frmMain.
    ''' </summary>
    Dim m_OldSelectNode As TreeNode

    ''' <summary>
    ''' Process implements IDisposable and holds an operating system handle. An instance replaced
    ''' here without Dispose keeps that handle until it is finalized.
    ''' </summary>
    Public m_ProcessReturnValue As Process
    Public m_szStringToPrint As String
    ''' <summary>
    ''' Font implements IDisposable and wraps a GDI font handle, so the same handle rule applies
    ''' when this field is replaced.
    ''' </summary>
    Public m_prtFont As System.Drawing.Font

    Private m_fileType As sourceFileType

    Public m_oColourGen As CBMPrgGen.ColourGen

    Public LabVarsForm As frmLabVars

    Public OutputPanelForm As frmOutputPanel

    Public ProjectExplorerForm As frmProjectExplorer

    Public StartForm As frmStartPage


    'NEW GLOBAL VARIABLES
    Public m_bQuittingApp As Boolean

    ''' <summary>
    ''' A VB Collection is indexed from 1, not 0. Adding a second item with a key that is already
    ''' present throws an ArgumentException. The field is Nothing until a Collection is created for
    ''' it.
    ''' </summary>
    Public m_cProjectFiles As Collection

    ''' <summary>
    ''' These lists are Nothing until created. List(Of String) accepts duplicates, so a name added
    ''' twice appears twice and is matched twice by any scan. Contains compares strings
    ''' case-sensitively.
    ''' </summary>
    Public m_cLabelGlobals As List(Of String)
    Public m_cVarGlobals As List(Of String)
    Public m_cMacroGlobals As List(Of String)

    ''' <summary>
    ''' Indexed from 1, like the other Collection fields, and Nothing until created.
    ''' </summary>
    Public m_cBreakpoints As Collection

    Public m_bWarnings As Boolean

    ''' <summary>
    ''' Under VB's default checked arithmetic, incrementing this past 2,147,483,647 throws an
    ''' OverflowException rather than wrapping.
    ''' </summary>
    Private m_nLocalLabelID As Integer

    ''' <summary>
    ''' Typed As Object, so a Boolean test on this field converts the boxed value at run time. A
    ''' value of Nothing converts to False, and a value that is not convertible throws an
    ''' InvalidCastException.
    ''' </summary>
    Public m_bIgnoreLinesRemoved As Object

    ''' <summary>
    ''' Same conversion rules as the field above: Nothing reads as False.
    ''' </summary>
    Public m_bShowingDBGMemory As Object

    ''' <summary>
    ''' Indexed from 1 and Nothing until created. Keys must be unique if they are given.
    ''' </summary>
    Public m_cImportedSprites As Collection

    'Flag to detect changed to source
    Public m_bSourceChanged As Boolean

    Public m_nDebuggerStartAddress As Integer

    ''' <summary>
    ''' Until it is assigned, this holds the CurrentScreen member whose value is 0. If no member has
    ''' value 0, it holds an unnamed value.
    ''' </summary>
    Public m_eCurrentMode As CurrentScreen

    Public m_bCancelConfirmSave As Boolean

    Public m_szSaveFileName As String

    ''' <summary>
    ''' Indexed from 1 and Nothing until created.
    ''' </summary>
    Public m_cExportList As Collection

    ''' <summary>
    ''' Nothing until created. Watches are held by reference, so a change to a cWatch object shows
    ''' up through this list too.
    ''' </summary>
    Public m_lWatchList As List(Of cWatch)

    Public m_bAssemblingFragment As Boolean
    Public m_nFragmentStartLine As Integer

    Public m_bCustomCharMap As Boolean

    ''' <summary>
    ''' Both lists are Nothing until created and allow duplicate entries.
    ''' </summary>
    Public m_cVars As List(Of cAsmVar)
    Public m_cLabels As List(Of cLabel)

    Public m_bDumpToCommand As Boolean
    Public m_szGenerateTo As String

    ''' <summary>
    ''' Nothing until created. The order in which entries are added is the order in which they are
    ''' enumerated.
    ''' </summary>
    Public m_szFileBuildList As List(Of String)
    ''' <summary>
    ''' Starts at 0.0, so any size multiplied by it before it is set comes out as 0. For example,
    ''' 100 * 0.0 = 0.
    ''' </summary>
    Public m_dScaleFactor As Double

    ''' <summary>
    ''' Indexed from 1 and Nothing until created.
    ''' </summary>
    Public cTODOs As Collection
    ''' <summary>
    ''' This count is stored separately from cTODOs.Count. The two agree only while every change to
    ''' the collection also updates this field.
    ''' </summary>
    Public nTODOCount As Integer


#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The task list of the TODO notes; Nothing until it is first shown.
    ''' </summary>
    Private m_frmTaskList As frmTaskList

#Region "Form"

    ''' <summary>
    ''' The main window starts with no project: the state the build uses, the window's place and
    ''' size from the settings, the panels and the start page as they were left, the recent
    ''' projects, and the last project when the settings ask for it.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        m_project = New Project
        m_Logger = New Logger
        m_cExportList = New Collection
        m_lWatchList = New List(Of cWatch)
        m_szFileBuildList = New List(Of String)
        m_cBreakpoints = New Collection
        cTODOs = New Collection
        m_oColourGen = New ColourGen
        m_oMemory = New CMemory

        Me.Text = My.Settings.cfgAppTitle
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(My.Settings.cfgMainFormX, My.Settings.cfgMainFormY)
        Me.Size = New Size(My.Settings.cfgMainFormWidth, My.Settings.cfgMainFormHeight)
        m_dScaleFactor = GetScaleFactor()

        ' No update check exists, so the new version link stays hidden.
        ToolStripStatusLabel2.Visible = False

        ' The designed menus only hold the items that MenuConstruction moves into MenuStripMain.
        mnuMain.Visible = False
        mnuProject.Visible = False
        tsMain.Dock = DockStyle.Top
        tsProject.Dock = DockStyle.Top
        DockPanel1.Dock = DockStyle.Fill
        ' Docking lays out the front control last, so the panel fills what the strips leave.
        DockPanel1.BringToFront()
        m_bDockPanelToFront = True

        mruList = New MRUMenu(RecentProjectsToolStripMenuItem, RecentProjectsToolStripMenuItem1)
        recentProjectsMenu = RecentProjectsToolStripMenuItem1

        OutputToolStripMenuItem.Checked = My.Settings.cfgOutputVisible
        ViewOutputMenuItem11.Checked = My.Settings.cfgOutputVisible
        ProjectExplorerToolStripMenuItem.Checked = My.Settings.cfgProjectVisible
        ViewProjectExplorerMenuItem12.Checked = My.Settings.cfgProjectVisible
        ProjectInformationToolStripMenuItem.Checked = My.Settings.cfgInfoVisible
        ViewProjectInfoMenuItem13.Checked = My.Settings.cfgInfoVisible
        SourceOverviewToolStripMenuItem.Checked = My.Settings.cfgDocMapVisible
        ViewSourceOverviewMenuItem14.Checked = My.Settings.cfgDocMapVisible

        m_bInsertKeyActive = True
        ToolStripStatusLabelIns.Text = "INS"
        ToolStripStatusLabelCaps.Enabled = IsKeyLocked(Keys.CapsLock)
        ToolStripStatusLabelTarget.Text = "Target : " & m_project.TargetMachineName

        UpdateMenus(CurrentScreen.NoProjectLoaded)

        ' The layout stored at the last close puts the panels back where they were.
        If IO.File.Exists(GetLayoutFile()) Then
            Try
                DockPanel1.LoadFromXml(GetLayoutFile(), AddressOf GetContentFromPersistString)
            Catch ex As Exception
            End Try
        End If
        ' Panels the layout did not place are shown where they belong.
        If My.Settings.cfgOutputVisible And OutputPanelForm Is Nothing Then ViewEventHandler.ShowOutput()
        If My.Settings.cfgProjectVisible And ProjectExplorerForm Is Nothing Then ViewEventHandler.ShowProject()
        If My.Settings.cfgInfoVisible And LabVarsForm Is Nothing Then ViewEventHandler.ShowInfo()
        If My.Settings.cfgShowStartPage Then ViewEventHandler.ShowStartPage()

        m_bCloseStartForm = My.Settings.cfgCloseStartForm

        tmrTODOScanner.Enabled = True
        tmrLabelVarScanner.Enabled = True

        If My.Settings.cfgLoadLastProject And My.Settings.cfgLastProject <> "" Then
            If IO.File.Exists(My.Settings.cfgLastProject) Then
                ProjectEventHandler.OpenProject(My.Settings.cfgLastProject)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Offers to save the changed files, saves the project, and stores the window's place, the
    ''' layout of the panels and the settings. Cancel keeps the program running.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        m_appQuitting = True
        If Not m_project.CloseProject(True) Then
            m_appQuitting = False
            e.Cancel = True
            Exit Sub
        End If

        tmrTODOScanner.Enabled = False
        tmrLabelVarScanner.Enabled = False

        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.cfgMainFormX = Me.Left
            My.Settings.cfgMainFormY = Me.Top
            My.Settings.cfgMainFormWidth = Me.Width
            My.Settings.cfgMainFormHeight = Me.Height
        End If

        Try
            DockPanel1.SaveAsXml(GetLayoutFile())
        Catch ex As Exception
        End Try

        My.Settings.Save()

    End Sub

    Private Function GetLayoutFile() As String
        Return IO.Path.Combine(Application.LocalUserAppDataPath, "Layout.xml")
    End Function

    ''' <summary>
    ''' Gives a stored layout the panel it names, made when it does not exist yet. Editor windows
    ''' and the start page are not part of a layout.
    ''' </summary>
    Public Function GetContentFromPersistString(ByVal szPersistString As String) As WeifenLuo.WinFormsUI.Docking.IDockContent

        If szPersistString = GetType(frmProjectExplorer).ToString Then
            If ProjectExplorerForm Is Nothing Then ProjectExplorerForm = New frmProjectExplorer
            Return ProjectExplorerForm
        ElseIf szPersistString = GetType(frmOutputPanel).ToString Then
            If OutputPanelForm Is Nothing Then OutputPanelForm = New frmOutputPanel
            Return OutputPanelForm
        ElseIf szPersistString = GetType(frmLabVars).ToString Then
            If LabVarsForm Is Nothing Then LabVarsForm = New frmLabVars
            Return LabVarsForm
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' The screen's scale against the 96 dots per inch the editors are drawn for; 1.0 at 96 dpi.
    ''' Measured on the first call and kept in m_dScaleFactor.
    ''' </summary>
    Public Function GetScaleFactor() As Double
        If m_dScaleFactor = 0 Then
            Using g As Graphics = Me.CreateGraphics()
                m_dScaleFactor = g.DpiX / 96.0
            End Using
        End If
        Return m_dScaleFactor
    End Function

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Insert
                m_bInsertKeyActive = Not m_bInsertKeyActive
                If m_bInsertKeyActive Then
                    ToolStripStatusLabelIns.Text = "INS"
                Else
                    ToolStripStatusLabelIns.Text = "OVR"
                End If
            Case Keys.CapsLock
                ToolStripStatusLabelCaps.Enabled = IsKeyLocked(Keys.CapsLock)
        End Select
    End Sub

    Private Sub frmMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub frmMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            For Each szFile As String In CType(e.Data.GetData(DataFormats.FileDrop), String())
                OpenFileAfterDragDrop(szFile)
            Next
        End If
    End Sub

    Private Sub mruList_MRUClick(ByVal szFile As String) Handles mruList.MRUClick
        ProjectEventHandler.OpenProject(szFile)
    End Sub

#End Region

#Region "Menus and files"

    ''' <summary>
    ''' Sets the menus and tool strips for what the main window shows: no project, a project with
    ''' no file in front, or the kind of file being edited.
    ''' </summary>
    Public Sub UpdateMenus(ByVal eScreen As CurrentScreen)

        m_eCurrentMode = eScreen

        If eScreen = CurrentScreen.NoProjectLoaded Then
            MenuConstruction.ShowProjectMenu()
            ToolBarConstruction.ShowProjectToolStrip()
            Me.Text = My.Settings.cfgAppTitle
        Else
            MenuConstruction.ShowMainMenu()
            ToolBarConstruction.ShowMainToolStrip(m_project.BuildingProject)
        End If

    End Sub

    ''' <summary>
    ''' Opens a file of the project tree, given by its full path or by its name. A file the project
    ''' does not hold yet joins it when the settings add files automatically.
    ''' </summary>
    Public Sub OpenFileFromProjectView(ByVal szFile As String)

        If Not m_project.ProjectLoaded Then Exit Sub

        Dim sf As SourceFile = m_project.FindSourceFile(szFile)
        If sf Is Nothing Then
            szFile = Project.NormalisePath(GitHubLib.RemoveFileStatus(szFile))
            If Not szFile.Contains("\") Then szFile = m_project.Location & szFile
            If Not IO.File.Exists(szFile) Then Exit Sub
            If My.Settings.cfgAutoAddFilesToProject Then
                m_project.AddFile(szFile, m_project.Location, m_project.GetFileTypeFromName(szFile))
                sf = m_project.FindSourceFile(szFile)
            Else
                sf = New SourceFile(szFile, m_project.Location, m_project.GetFileTypeFromName(szFile), False, False)
            End If
        End If

        If FileEventHandler.OpenDataEditor(sf.FileType, sf.FullName) Then Exit Sub

        m_project.OpenSourceFile(sf)
        m_project.UpdateTopmost(sf.FullName)
        UpdateMenus(m_project.CurrentScreenForType(sf.FileType))

    End Sub

    ''' <summary>
    ''' A file dropped on the main window or an editor: a project file opens the project, any
    ''' other file opens in the open project.
    ''' </summary>
    Public Sub OpenFileAfterDragDrop(ByVal szFile As String)
        If IO.Path.GetExtension(szFile).ToLower = gszProjectExtension Then
            ProjectEventHandler.OpenProject(szFile)
        ElseIf m_project.ProjectLoaded Then
            OpenFileFromProjectView(szFile)
        End If
    End Sub

    ''' <summary>
    ''' Opens a file and puts the cursor at the start of a line (counted from 1).
    ''' </summary>
    Public Sub GotoSourceLine(ByVal szFile As String, ByVal nLine As Integer)

        OpenFileFromProjectView(szFile)

        Dim frm As frmProgram = m_project.CurrentSource
        If frm Is Nothing Or nLine < 1 Then Exit Sub

        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = frm.FastColoredTextBox1
        nLine = Math.Min(nLine, fctb.LinesCount)
        fctb.Selection = New FastColoredTextBoxNS.Range(fctb, 0, nLine - 1, 0, nLine - 1)
        fctb.DoSelectionVisible()
        fctb.Focus()

    End Sub

#End Region

#Region "Timers"

    ''' <summary>
    ''' Collects the TODO notes of the project's source files, from the open window where there is
    ''' one, and refreshes the task list.
    ''' </summary>
    Private Sub tmrTODOScanner_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTODOScanner.Tick

        If Not m_project.ProjectLoaded Then Exit Sub

        cTODOs.Clear()
        For Each sf As SourceFile In m_project.m_Source
            Select Case sf.FileType
                Case sourceFileType.BASIC, sourceFileType.PBASIC, sourceFileType.Assembly, sourceFileType.Assembly65816,
                     sourceFileType.KickAssembler, sourceFileType.Text
                    Dim aszLines() As String = sf.GetLines()
                    If aszLines Is Nothing Then Continue For
                    For nLine As Integer = 0 To aszLines.Length - 1
                        Dim oMatch As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(aszLines(nLine), "(?i)(todo).*$")
                        If oMatch.Success Then
                            cTODOs.Add(New TODODetails(oMatch.Value, sf.FullName, nLine + 1))
                        End If
                    Next
            End Select
        Next
        nTODOCount = cTODOs.Count

        If m_frmTaskList IsNot Nothing Then m_frmTaskList.ShowTODOs()

    End Sub

    ''' <summary>
    ''' Shows the task list docked at the bottom, filled from the last scan.
    ''' </summary>
    Public Sub ShowTaskList()
        If m_frmTaskList Is Nothing OrElse m_frmTaskList.IsDisposed Then
            m_frmTaskList = New frmTaskList
        End If
        m_frmTaskList.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockBottom
        m_frmTaskList.Show(DockPanel1)
        tmrTODOScanner_Tick(Me, EventArgs.Empty)
    End Sub

    Private Sub tmrLabelVarScanner_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrLabelVarScanner.Tick
        ' With no project the lists empty.
        If LabVarsForm IsNot Nothing AndAlso LabVarsForm.Visible Then
            LabVarsForm.ScanProject()
        End If
    End Sub

#End Region

End Class
