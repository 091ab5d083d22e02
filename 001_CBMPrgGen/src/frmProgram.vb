' Declares the designer-side part of a dockable window class: menu and context-menu item fields
' wired with WithEvents, private and public fields holding editing state, text styles and helper
' objects, and the Dispose override. Because the class is Partial, these fields are shared with
' the other parts of frmProgram, which assign and use them. Nothing here gives them values except
' the empty-string default on m_szFullName.
Imports System.ComponentModel
Imports WeifenLuo.WinFormsUI.Docking
Imports FastColoredTextBoxNS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmProgram
    Inherits DockContent

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in other parts of the class attach through Handles clauses, and
    ''' assigning a new object to one of these fields moves those handlers onto the new item.
    ''' </summary>
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UncompressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FindInFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WatchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddStubToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddStubFunctionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMSSEQFile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SEQCutToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEQCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEQPasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowCodesAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEQDecimalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEQHexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateLabelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveLineNumbersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConvertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToDecimalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToHexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToOctalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToBinaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Without initializers the Boolean fields start False and the Integer fields start 0. Apart
    ''' from m_szFullName, the String, Collection, List, Range and Style fields start as Nothing
    ''' until other code assigns them, so reading one before then gives Nothing.
    ''' </summary>
    Private m_bSaved As Boolean
    Private m_bTextChanged As Boolean
    Private m_bUpdateGUI As Boolean
    ''' <summary>
    ''' Unlike most of its neighbours this field is Public, so code outside the form can read or set
    ''' the flag directly.
    ''' </summary>
    Public m_bLoading As Boolean
    Private m_szFullName As String = ""
    Private m_nSourceType As Integer
    Private m_nSelStart As Integer
    Private m_nSelLength As Integer
    Public m_bIgnore As Boolean
    Private m_bAddTab As Boolean
    ''' <summary>
    ''' A Microsoft.VisualBasic.Collection, whose items are indexed from 1 rather than 0.
    ''' </summary>
    Private cVars As Microsoft.VisualBasic.Collection
    Private m_szLastToolTip As String
    Private m_oBasic As CBasic
    Private m_MousePos As Point
    Private m_bKeyEvent As Boolean
    Public m_bUpdatingText As Boolean
    Public m_popupMenu As AutocompleteMenu
    Private m_nAutolineNumberStart As Integer
    Private m_bFileEdited As Boolean
    Private m_szReturnLineNumber As String
    Private m_bIsDirty As Boolean
    Private m_lConsts As List(Of Constant)
    Private m_szConstsReg As String
    Private fragment As Range
    Private KeywordStyle As Style
    Private TextStyle As Style
    Private CommentStyle As Style
    Private IllegalStyle As Style
    Private DataStyle As Style
    Private NumberStyle As Style
    Private Kick65c02Style As Style
    Private KickDTVStyle As Style

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base-class Dispose run even when disposing the components
        ' throws.
        Try
            ' components stays Nothing when no designer component was created. When disposing is
            ' False the call comes from finalization, so the managed children are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
