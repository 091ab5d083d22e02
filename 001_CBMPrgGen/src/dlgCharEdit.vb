' Declares the designer-managed half of a dialog form: the controls it exposes as WithEvents
' fields, the constants and state fields the rest of the class works with, and a Dispose override
' that releases the designer's component container. The fields fall into groups: display brushes
' paired with colour and luminance values, character-set and tile references, an undo stack and a
' character buffer, per-character bitmap arrays, and integers and flags that step through a range
' of characters on a timer. Public fields can be set by any code holding the form, so a caller can
' prepare state before the dialog is shown.
Imports System.Threading
Imports CBMPrgGen.CConversion

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlgCharEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, meaning Dispose was called
        ' explicitly and not from the finalizer. The container stays Nothing when the designer
        ' created no components that need one, so the Nothing check prevents a
        ' NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the Form still releases its
        ' window handle and child controls in both cases.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods elsewhere in the partial class attach handlers with Handles clauses.
    ''' Replacing one of these fields at run time moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearCharacterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromFileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbScratch As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnScratchpad As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClearScratchpad As System.Windows.Forms.Button
    Friend WithEvents lblCharInfo As System.Windows.Forms.Label
    Friend WithEvents btnInvert As System.Windows.Forms.Button
    Friend WithEvents btnRevert As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToFileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToBitmapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromBitmapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RevertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnBkgColour As System.Windows.Forms.Button
    Friend WithEvents btnRotate As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyCharMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteCharMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RevertAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents optPingPong As System.Windows.Forms.RadioButton
    Friend WithEvents optLoop As System.Windows.Forms.RadioButton
    Friend WithEvents btnAnimate As System.Windows.Forms.Button
    Friend WithEvents tkbSpeed As System.Windows.Forms.TrackBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so a Tick handler can update
    ''' controls without Invoke. It ticks only while the message loop is running.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtEndChar As System.Windows.Forms.TextBox
    Friend WithEvents txtStartChar As System.Windows.Forms.TextBox
    Friend WithEvents txtRaw As System.Windows.Forms.TextBox
    Friend WithEvents chkRawAsHex As System.Windows.Forms.CheckBox
    Friend WithEvents btnCopyRaw As System.Windows.Forms.Button
    Friend WithEvents WindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The constant is declared as Integer and applies to every instance, because VB constants are
    ''' implicitly Shared.
    ''' </summary>
    Const MAX_CHARS As Integer = 128

    Const X_SCALE_FACTOR_WINDOW As Double = 1.959
    Const X_SCALE_FACTOR_HELP_BTN As Double = 2.118
    Const X_SCALE_FACTOR_OK_BTN As Double = 2.322

    Public m_bDrawChar As Boolean
    Public m_nCurrentCharCode As Integer
    Public m_bUpperCase As Boolean
    Public m_bReverse As Boolean
    Public m_bGenData As Boolean
    Public m_XPos As Integer
    Public m_YPos As Integer
    Public m_bMulticolour As Boolean
    ''' <summary>
    ''' Three brush fields are declared next to three colour fields of type Constants.SPColours and
    ''' three Integer luminance fields, giving each of BK1, BK2 and Col3 a brush, a colour and a
    ''' luminance.
    ''' </summary>
    Public m_brBK1 As System.Drawing.Brush
    Public m_brBK2 As System.Drawing.Brush
    Public m_brCol3 As System.Drawing.Brush
    Public m_nCurrentColour As Integer
    Public m_nBK1Colour As Constants.SPColours
    Public m_nBK2Colour As Constants.SPColours
    Public m_nCol3Colour As Constants.SPColours
    Public m_nCurrentLuminance As Integer
    Public m_nBK1Luminance As Integer
    Public m_nBK2Luminance As Integer
    Public m_nCol3Luminance As Integer
    ''' <summary>
    ''' The two CCharSet references are separate fields, so both can be held at once. Whether they
    ''' share one object depends on how they are assigned.
    ''' </summary>
    Public m_oTempCharSet As CCharSet
    Public m_szFileName As String
    Public m_oCharSet As CCharSet
    Public LocalMousePosition As System.Drawing.Point
    Private m_bShowScratchpad As Boolean
    Private MouseDownPos As System.Drawing.Point
    Private m_oUndoStack As UndoRedo
    ''' <summary>
    ''' Until assigned, this field holds Nothing, like every object field here, including the undo
    ''' stack.
    ''' </summary>
    Private m_oCharBuffer As CCharacter

    ''' <summary>
    ''' Both arrays are declared without bounds, so they are Nothing until created or ReDim'd.
    ''' Reading an element before that throws a NullReferenceException.
    ''' </summary>
    Private m_imgEditChar() As System.Drawing.Bitmap
    Private m_imgOrigChar() As System.Drawing.Bitmap
    Public m_oTempTile As cTile
    Private dgvTileRowIndex As System.Windows.Forms.AccessibleSelection
    ''' <summary>
    ''' Integer fields start at 0 and Boolean flags start at False, so before any code sets them the
    ''' bank index is 0 and both the CTRL-key flag and the refresh flag are off.
    ''' </summary>
    Private m_nCharBank As Integer
    Private m_bCTRLKeyPressed As Boolean
    Private m_bRefreshGrid As Boolean
    Public m_brshScratch As System.Drawing.SolidBrush

    ''' <summary>
    ''' These five fields are the integers and flag that step through characters on a timer. Until
    ''' set, the current character, the start, the end and the increment are all 0 and the flag is
    ''' False.
    ''' </summary>
    Private m_nCurrentAnimChar As Integer
    Private m_bAnimating As Boolean
    Private m_nStartChar As Integer
    Private m_nEndChar As Integer
    Private m_nAnimInc As Integer
    ''' <summary>
    ''' These dialog references stay Nothing until code in the class creates the dialogs, so any use
    ''' of them must check for Nothing first.
    ''' </summary>
    Private m_dlgAnimation As dlgAnimation
    Private m_dlgScratchPad As dlgScratchPad
    ''' <summary>
    ''' The loading flag starts as False.
    ''' </summary>
    Private m_bLoading As Boolean
End Class
