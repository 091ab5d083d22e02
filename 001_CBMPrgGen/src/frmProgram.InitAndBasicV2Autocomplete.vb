' Sets up and coordinates a source-code editor window built on a FastColoredTextBox inside a
' docking panel. The constructor prepares styles, editor state, the autocomplete popup, hotkeys
' and macros. Load then picks a context menu and autocomplete setup from the file's source type.
' Each activation registers the window with the project, updates the status bar and main menus,
' and re-enables Timer1. The BASIC V2 keyword list feeds the popup when the project targets one of
' the BASIC V2 machines.
Imports System.CodeDom.Compiler
Imports CBMPrgGen.Constants
Imports FastColoredTextBoxNS
Imports System.Xml.Serialization

Partial Public Class frmProgram
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Breakpoints held as an untyped Collection; the constructor replaces this instance, and Load
    ''' only traces when it is empty.
    ''' </summary>
    Public m_cBreakpoints As New Collection

    ''' <summary>
    ''' Line indexes copied into the editor's own Bookmarks during Load, so only entries present
    ''' before Load reach the editor.
    ''' </summary>
    Private m_lBookmarks As New List(Of Integer)

    ''' <summary>
    ''' Read from settings once per form instance, so a later settings change does not affect an
    ''' already open window.
    ''' </summary>
    Private m_bUseIllegalOpcodes As Boolean = My.Settings.cfgUseIllegalOpcodes
    Private m_bCTRLPressed As Boolean = False

    Private TODOStyle As Style = New TextStyle(Brushes.YellowGreen, Nothing, FontStyle.Bold)
    Private ConstsStyle As New TextStyle(Brushes.Red, Nothing, FontStyle.Regular)
    Private SameWordsStyle As New MarkerStyle(Brushes.Yellow)

    ''' <summary>
    ''' Label prefix captured from settings when the form is constructed.
    ''' </summary>
    Private szPBASICLabelPrefix As String = My.Settings.cfgPBASICLabelPrefix

    ''' <summary>
    ''' InitializeComponent must run first because every later step touches FastColoredTextBox1,
    ''' which it creates.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        InitStylesPriority()
        UpdateFCTBStyles()

        ' Puts the caret at the very start of the text and scrolls it into view.
        FastColoredTextBox1.Selection.Start = Place.Empty
        FastColoredTextBox1.DoCaretVisible()

        ' The BASIC helper takes the project's target machine as an integer, so frmMain.m_project
        ' must already exist when this form is built.
        m_oBasic = New CBasic(CInt(frmMain.m_project.TargetMachineType))

        ' The editor starts as a fresh document: loading flagged, saved, no tooltip shown, no
        ' edits and no pending key event.
        m_bLoading = True
        FileSaved = True
        m_szLastToolTip = ""
        cVars = New Collection
        m_cBreakpoints = New Collection
        m_bKeyEvent = False

        ' The popup is bound to this editor and capped at 300 by 300 pixels; its items are filled
        ' later by InitAutoCompleteBASICMenu during Load.
        m_popupMenu = New AutocompleteMenu(FastColoredTextBox1)
        m_popupMenu.Items.MaximumSize = New Size(300, 300)
        m_popupMenu.Items.Width = 300

        m_nAutolineNumberStart = 0

        FastColoredTextBox1.AutoCompleteBrackets = My.Settings.cfgAutoCompleteBrackets

        ' Removing these default bindings stops the editor from consuming Ctrl+M and Ctrl+G, and
        ' Ctrl+R is mapped to a different editor action.
        FastColoredTextBox1.HotkeysMapping.Remove(Keys.Control Or Keys.M)
        FastColoredTextBox1.HotkeysMapping.Remove(Keys.Control Or Keys.G)
        FastColoredTextBox1.HotkeysMapping(Keys.Control Or Keys.R) = CType(49, FCTBAction)

        ' Recording is switched off before the saved macros are loaded from settings.
        FastColoredTextBox1.MacrosManager.IsRecording = False
        FastColoredTextBox1.MacrosManager.Macros = My.Settings.cfgKeymacro

        m_bFileEdited = False
        m_szReturnLineNumber = ""

    End Sub

    Private Sub InitStylesPriority()
        ' Removes color style highlighting from previous frames
        FastColoredTextBox1.ClearStylesBuffer()
    End Sub

    ''' <summary>
    ''' The label text depends only on frmMain.m_bInsertKeyActive: False shows OVR and True shows
    ''' INS; since Activated sets the flag True just beforehand, activation always shows INS.
    ''' </summary>
    Private Sub GetInsertKeyState()

        ' // Returns Key State for Insert key.  If it's set, then we must
        ' //  be in insert-edit mode
        Dim k As Short = GetKeyState(VK_INSERT)

        If Not frmMain.m_bInsertKeyActive Then
            frmMain.ToolStripStatusLabelIns.Text = "OVR"
        Else
            frmMain.ToolStripStatusLabelIns.Text = "INS"
        End If

    End Sub

    Private Sub frmProgram_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        ' The Caps label is enabled only while Caps Lock is on.
        frmMain.ToolStripStatusLabelCaps.Enabled = IsKeyLocked(Keys.CapsLock)

        ' // Temporarily force Insert key state until I can figure out why it fails sometimes
        frmMain.m_bInsertKeyActive = True

        ' // Check Insert Key status

        GetInsertKeyState()

        ' UpdateTopmost is skipped during project loading, and so is the menu update below,
        ' because GetTopmostFileType depends on the topmost entry set here.
        frmMain.m_project.CurrentSource = Me
        If Not frmMain.m_project.LoadingProject Then
            frmMain.m_project.UpdateTopmost(Me.Fullname)
        End If

        Trace.WriteLine("Activated : " & Me.Text)

        If Not frmMain.m_project.LoadingProject Then

            ' All three assembly source types share one menu layout.
            Select Case frmMain.m_project.GetTopmostFileType()

                Case SourceFileType.Assembly _
                    , SourceFileType.Assembly65816 _
                    , SourceFileType.KickAssembler
                    frmMain.UpdateMenus(CurrentScreen.EditingAssemblyFile)

                Case SourceFileType.BASIC
                    frmMain.UpdateMenus(CurrentScreen.EditingBASICFile)

                Case SourceFileType.pBasic
                    frmMain.UpdateMenus(CurrentScreen.EditingpBASICFile)

                Case Else

                    ' Fallback by window title: "Demo.BAS*" lowercases to "demo.bas*" and matches,
                    ' so an unsaved BASIC title still selects BASIC menus, while a title such as
                    ' "notes.txt" falls through to the assembly menus.
                    If Me.Text.ToLower().EndsWith(".bas") Or Me.Text.ToLower().EndsWith(".bas*") Then
                        frmMain.UpdateMenus(CurrentScreen.EditingBASICFile)
                    Else
                        frmMain.UpdateMenus(CurrentScreen.EditingAssemblyFile)
                    End If

            End Select

        End If

        ' Re-enabled on every activation, regardless of the loading state.
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Source type is cached first because the Select below branches on the cached copy.
    ''' </summary>
    Private Sub frmProgram_Load(sender As Object, e As EventArgs) Handles Me.Load

        m_nSourceType = Me.SourceType

        m_bSaved = False
        m_bTextChanged = True

        m_bUpdateGUI = True

        FastColoredTextBox1.Font = My.Settings.cfgFontName

        AddHandler FastColoredTextBox1.DragEnter, AddressOf frmProgram_DragEnter
        AddHandler FastColoredTextBox1.DragDrop, AddressOf frmProgram_DragDrop

        Me.FileSaved = True ' // Prevent Save dialog from coming up on form with no changes

        ' Only assembly files refresh breakpoints, only BASIC files get autocomplete keywords and
        ' a constant scan, SEQ files default to decimal view, and Other gets no setup.
        Select Case m_nSourceType
            Case SourceFileType.Assembly, SourceFileType.Assembly65816, SourceFileType.KickAssembler
                Me.FastColoredTextBox1.ContextMenuStrip = CMSAssy
                InitAutoCompleteAssyMenu()

                UpdateBreakpointList()

            Case SourceFileType.BASIC
                Me.FastColoredTextBox1.ContextMenuStrip = CMSSourceBasic
                InitAutoCompleteBASICMenu()

                ' List of constants
                m_lConsts = New List(Of Constant)

                ' m_lConsts is recreated just before this call, so the scan starts from an empty
                ' list on each Load.
                ScanForConsts()

            Case SourceFileType.SEQ
                Me.FastColoredTextBox1.ContextMenuStrip = CMSSEQFile
                SEQDecimalToolStripMenuItem.Checked = True
                SEQHexToolStripMenuItem.Checked = False

            Case SourceFileType.Other

        End Select

        ' // Setup Bookmarks
        If m_lBookmarks IsNot Nothing Then
            ' Bookmarks collected before Load are pushed into the editor here.
            For Each nIndex As Integer In m_lBookmarks
                FastColoredTextBox1.Bookmarks.Add(nIndex)
            Next
        End If

        ' Breakpoints are not applied here; an empty collection only produces a trace line.
        If m_cBreakpoints IsNot Nothing Then
            If m_cBreakpoints.Count = 0 Then
                Trace.WriteLine("* no breakpoints")
            End If
        End If

        ' // Resume Timer
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Picks a keyword list by target machine; a machine not listed keeps the empty list created
    ''' before the Select, so the popup opens with no items.
    ''' </summary>
    Private Sub InitAutoCompleteBASICMenu()

        If My.Settings.cfgAutoComplete Then

            Dim list As New List(Of AutocompleteItem)

            Select Case frmMain.m_project.TargetMachineType

                Case targetMachine.VIC20, targetMachine.C64, targetMachine.PETBV2, targetMachine.VIC20_3K, targetMachine.VIC20_8K

                    list = CreateBASICV2KeywordList()

                Case targetMachine.PETBV4
                    list = CreateBASICV4KeywordList()

                Case targetMachine.C128
                    list = CreateBASICV7KeywordList()

                Case targetMachine.C16, targetMachine.Plus4
                    list = CreateBASICV35KeywordList()

                Case targetMachine.Mega65
                    list = CreateMega65KeywordList()

                Case targetMachine.X16
                    list = CreateX16KeywordList()

            End Select

            m_popupMenu.Items.SetAutocompleteItems(list)
            ' With a minimum fragment of 2, typing "pr" can offer print, while a single "p" does
            ' not open the popup on its own.
            m_popupMenu.MinFragmentLength = 2

            ' Allow tab and enter
            m_popupMenu.AllowTabKey = True
        Else
            ' Turning autocomplete off in settings sets an empty item list, so the popup has
            ' nothing to offer.
            m_popupMenu.Items.SetAutocompleteItems(New List(Of String))

        End If

    End Sub

    Private Sub InitAutoCompleteAssyMenu()

    End Sub

    ''' <summary>
    ''' Each call builds a new list of lowercase snippets; the channel forms get#, input# and print#
    ''' are separate entries, and both the long and short names appear for status/st and time/ti.
    ''' </summary>
    Private Function CreateBASICV2KeywordList() As List(Of AutocompleteItem)

        Return New List(Of AutocompleteItem) From {
            New DeclarationSnippet("abs"),
            New DeclarationSnippet("and"),
            New DeclarationSnippet("asc"),
            New DeclarationSnippet("atn"),
            New DeclarationSnippet("chr"),
            New DeclarationSnippet("close"),
            New DeclarationSnippet("clr"),
            New DeclarationSnippet("cmd"),
            New DeclarationSnippet("cont"),
            New DeclarationSnippet("cos"),
            New DeclarationSnippet("def"),
            New DeclarationSnippet("dim"),
            New DeclarationSnippet("end"),
            New DeclarationSnippet("exp"),
            New DeclarationSnippet("fn"),
            New DeclarationSnippet("for"),
            New DeclarationSnippet("fre"),
            New DeclarationSnippet("get"),
            New DeclarationSnippet("get#"),
            New DeclarationSnippet("gosub"),
            New DeclarationSnippet("goto"),
            New DeclarationSnippet("if"),
            New DeclarationSnippet("input"),
            New DeclarationSnippet("input#"),
            New DeclarationSnippet("int"),
            New DeclarationSnippet("left"),
            New DeclarationSnippet("len"),
            New DeclarationSnippet("let"),
            New DeclarationSnippet("list"),
            New DeclarationSnippet("load"),
            New DeclarationSnippet("log"),
            New DeclarationSnippet("mid"),
            New DeclarationSnippet("new"),
            New DeclarationSnippet("next"),
            New DeclarationSnippet("not"),
            New DeclarationSnippet("on"),
            New DeclarationSnippet("open"),
            New DeclarationSnippet("or"),
            New DeclarationSnippet("peek"),
            New DeclarationSnippet("poke"),
            New DeclarationSnippet("pos"),
            New DeclarationSnippet("print"),
            New DeclarationSnippet("print#"),
            New DeclarationSnippet("read"),
            New DeclarationSnippet("rem"),
            New DeclarationSnippet("restore"),
            New DeclarationSnippet("return"),
            New DeclarationSnippet("right"),
            New DeclarationSnippet("rnd"),
            New DeclarationSnippet("run"),
            New DeclarationSnippet("save"),
            New DeclarationSnippet("sgn"),
            New DeclarationSnippet("sin"),
            New DeclarationSnippet("spc"),
            New DeclarationSnippet("sqr"),
            New DeclarationSnippet("status"),
            New DeclarationSnippet("st"),
            New DeclarationSnippet("step"),
            New DeclarationSnippet("stop"),
            New DeclarationSnippet("str"),
            New DeclarationSnippet("sys"),
            New DeclarationSnippet("tab"),
            New DeclarationSnippet("tan"),
            New DeclarationSnippet("then"),
            New DeclarationSnippet("time"),
            New DeclarationSnippet("ti"),
            New DeclarationSnippet("to"),
            New DeclarationSnippet("usr"),
            New DeclarationSnippet("val"),
            New DeclarationSnippet("verify"),
            New DeclarationSnippet("wait")
        }

    End Function

End Class
