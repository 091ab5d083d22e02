' Declares the designer-managed cleanup and the fields of a debugger window: its WithEvents menu
' items and label, two 65535 address limits, and state for the loaded program, breakpoints, cycle
' count, modifier keys, run and step flags, memory and video views, and helper windows. The
' emulator is held as a late-bound Object, so calls on it are resolved only at run time.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDebugger
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components throws, so the
        ' base form is still released.
        Try
            ' When disposing is False, as in a finalizer call, the component container is left
            ' alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to the
    ''' field moves those handlers to it.
    ''' </summary>
    Friend WithEvents WarpSpeedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents LoadStateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveStateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents LogActionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SkipKernalCallsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblSkipKernal As Label
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator

    '------------------------------------------------------------------------------------------------------
    'CONSTS
    '------------------------------------------------------------------------------------------------------
    Private Const MAX_ADDRESS_65816 As Integer = 65535
    ''' <summary>
    ''' Both address limits are 65535, the top of a 16-bit range starting at 0.
    ''' </summary>
    Private Const MAX_ADDRESS_6502 As Integer = 65535

    Private Const gnRenderAdjust As Integer = 10

    '------------------------------------------------------------------------------------------------------
    'DECLARES
    '------------------------------------------------------------------------------------------------------
    Public oEMU As Object

    Private m_bKeepRunning As Boolean

    Private m_bProgramLoaded As Boolean
    Private m_szFilename As String
    Private m_szDebugFilename As String
    ''' <summary>
    ''' Collection from Microsoft.VisualBasic is 1-based, so indexing starts at 1.
    ''' </summary>
    Public m_cBreakpoints As Collection

    Public m_nCycleCount As Integer

    Private m_bShiftKeyPressed As Boolean

    Private m_frmDBGMem As frmDBGMemory

    Private m_nLineAdjust As Integer

    Private m_bAltKeyPressed As Boolean

    ''' <summary>
    ''' A class-level Dim is Private, like the fields declared with Private.
    ''' </summary>
    Dim RedStyle As FastColoredTextBoxNS.Style
    Dim BlueStyle As FastColoredTextBoxNS.Style

    Private m_cMemoryViews As Collection

    Private m_cVideoViews As Collection


    Private m_bStopped As Boolean
    Private m_nMemWinID As Integer

    Private m_bPrgRunning As Boolean
    Private m_bSteppingOverJSR As Boolean

    Public m_b65816Mode As Boolean

    Private m_nCurrentLine As Integer

    'Forms
    Private frmWatches As frmWatches
    Private frmStack As frmStack
    Private frmBreakpoints As frmBreakpoints
    Private frmStateManager As frmStateManager
    Private frmTranscript As frmTranscript


End Class
