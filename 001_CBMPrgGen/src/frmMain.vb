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

    Public StartForm As frmStartPageV2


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

End Class
