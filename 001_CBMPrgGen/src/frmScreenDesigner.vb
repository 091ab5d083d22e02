' Declares the state of a Windows Forms form as a partial class, so its other members and designer
' code can share these fields. The WithEvents controls let handler methods attach through Handles
' clauses. Private fields hold drawing brushes, bitmap arrays, scale factors, selection
' rectangles, and undo and screen objects. Public colour and luminance fields can be read or set
' directly by other classes. Three Win32 entry points are imported: one creates an icon handle,
' and the other two free icon and GDI handles.
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports SIDEmu

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmScreenDesigner
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these with WithEvents lets event handlers bind to them through Handles clauses,
    ''' and rebinds those handlers whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents ToSingleColourToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToMulticolourToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents dgQuickSelect As System.Windows.Forms.DataGridView
    Friend WithEvents chkUseQuickSelect As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStripTools As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents QuickSelectKeyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Nine menu items, Key1 through Key9, are declared as separate fields, so each needs its own
    ''' handler or a shared handler listing all nine.
    ''' </summary>
    Friend WithEvents Key1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key7ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key8ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key9ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StencilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportRawToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TranslateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportPBASICToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecolourToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCharColoursToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetColourToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents optLayout2 As System.Windows.Forms.RadioButton
    Friend WithEvents optLayout1 As System.Windows.Forms.RadioButton
    Friend WithEvents WindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BringToFrontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private screenWidth As Integer
    Private screenHeight As Integer

    Private m_oCharSet As CCharSet
    Private m_bmpCharSet() As Bitmap
    Private m_nScreenMode As Constants.ScreenMode
    Private m_bUpperCase As Boolean
    Private m_bReverse As Boolean

    ''' <summary>
    ''' Brush is disposable and wraps a GDI+ resource, so replacing one of these three without
    ''' disposing the old one keeps that resource alive until finalisation.
    ''' </summary>
    Private m_br01BK1 As System.Drawing.Brush
    Private m_br10BK2 As System.Drawing.Brush
    Private m_br11Col3 As System.Drawing.Brush

    ''' <summary>
    ''' Character sizes are held as Double, so any pixel position taken from them needs rounding or
    ''' truncation before it is used as an Integer coordinate.
    ''' </summary>
    Private dCharSizeX As Double
    Private dCharSizeY As Double
    Private nColumns As Integer
    Private nDrawColumns As Integer
    Private nColumnMode As Constants.ScreenDesignerColumnMode
    Private nRows As Integer
    Private bMode As Constants.DesignerMode

    Private SDscreens As cScreens
    Private m_nCurrentCharCode As Integer
    Private m_nCurrentScreen As Integer
    Private m_bShowGrid As Boolean
    Private m_szFileName As String

    Private m_nLastMouseColX As Integer
    Private m_nLastMouseColY As Integer

    Private m_nBaseAddress As Integer
    Private m_nColourAddress As Integer

    Private m_brNodeBrush As SolidBrush
    Private m_brPathBrush As SolidBrush

    ''' <summary>
    ''' Public fields from here down have no property wrapper, so an outside write takes effect
    ''' without any notification or validation from this form.
    ''' </summary>
    Public m_n00BackgroundColour As Integer
    Public m_n00BackgroundColourGlobal As Integer 'holds the global default background colour
    Public m_n01BK1 As Constants.SPColours
    Public m_n10BK2 As Constants.SPColours
    Public m_n11MCol3 As Constants.SPColours
    Public m_nBorderColour As Constants.SPColours
    Public m_nBorderLuminance As Integer
    Public m_nD021Colour As Constants.SPColours
    Public m_nD022Colour As Constants.SPColours
    Public m_nD023Colour As Constants.SPColours
    Public m_nD024Colour As Constants.SPColours
    Public m_nECMCharColour As Constants.SPColours

    ''' <summary>
    ''' Each luminance field sits beside a colour field with a matching suffix, so code that changes
    ''' one of the pair may need to update the other.
    ''' </summary>
    Public m_n00BackgroundLuminance As Integer
    Public m_n01BK1Luminance As Integer
    Public m_n10BK2Luminance As Integer
    Public m_n11MCol3Luminance As Integer

    Private m_bFlash As Boolean

    Private dXScale As Double
    Private dYScale As Double

    Private nPixelWidth As Integer
    Private nMultiPixelWidth As Integer
    Private nPixelHeight As Integer

    ''' <summary>
    ''' These arrays are declared but not sized here, so they stay Nothing until code allocates
    ''' them, and any indexing before that throws.
    ''' </summary>
    Private m_imgEditChar() As Bitmap
    Private m_imgOrigChar() As Bitmap

    Private m_imgEditQSChar() As Bitmap
    Private m_imgOrigQSChar() As Bitmap

    ''' <summary>
    ''' All three rectangles are structures, so their default is an empty rectangle at the origin
    ''' rather than Nothing.
    ''' </summary>
    Private SelectRect As System.Drawing.Rectangle
    Private SelectGridRect As System.Drawing.Rectangle
    Private m_mapKeyBoundary As System.Drawing.Rectangle

    Private bMovingPoint As Boolean
    Private nPointIndex As Integer

    Private m_bShowNodeOrder As Boolean
    Private m_bShowPath As Boolean

    Private m_bShowBorder As Boolean

    Private m_bmpSpaceChar As Bitmap

    ''' <summary>
    ''' Two-dimensional Byte tables hold values from 0 to 255 only, and they stay Nothing until they
    ''' are assigned.
    ''' </summary>
    Private charCodes(,) As Byte
    Private charCodesLayout2(,) As Byte

    Private m_nLayout As Integer

    Private m_oUndoStack As UndoRedo
    Private m_oScreenBuffer As CBMScreen

    ''' <summary>
    ''' This flag is public, so code outside the form can set it while a load is running.
    ''' </summary>
    Public m_bAbortLoad As Boolean

    Private m_oTempTile As cTile

    Private nCharBase As Integer
    Private bLoading As Boolean

    Private m_bEndPoint As Boolean
    Private m_nStartX As Integer
    Private m_nStartY As Integer
    Private m_nEndX As Integer
    Private m_nEndY As Integer
    Private m_pStart As System.Drawing.Point
    Private m_pEnd As System.Drawing.Point
    Private m_bBox As System.Drawing.Rectangle

    Private m_szAddTextString As String
    Private m_bAddTextForceUpper As Boolean

    Private m_nScreenXAdjust As Integer
    Private m_nScreenYAdjust As Integer

    Private SIZE_BODGE As Integer

    Private m_szQuickChangeSource As String

    Private m_bInitialising As Boolean
    Private frmDigit As frmDigitiser

    Private m_oSprites As CSprites

    Private m_bResizing As Boolean

    Private m_bShowStencil As Boolean
    Private m_szStencil As String
    Private m_bmpStencil As Bitmap

    Private nTextXLoc As Integer
    Private nTextYLoc As Integer

    Private m_oScreenKbd As frmTools
    Private m_oFltPalette As frmFltPalette
    Private m_oFltExtPalette As frmFltExtPalette
    Private m_oFltECMPalette As frmFltECMPalette

    ''' <summary>
    ''' The imported function takes a pointer to an ICONINFO structure and returns an HICON, or zero
    ''' on failure. Any non-zero handle belongs to the caller and must be released with DestroyIcon.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="CreateIconIndirect")> _
    Private Shared Function CreateIconIndirect(ByVal iconInfo As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' DestroyIcon frees an HICON such as one returned by CreateIconIndirect. CharSet has no effect
    ''' here because no strings are passed.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="DestroyIcon", CharSet:=CharSet.Auto)> _
    Public Shared Function DestroyIcon(ByVal handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' DeleteObject releases a GDI handle such as an HBITMAP and returns False if the handle is
    ''' invalid or still selected into a device context.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="DeleteObject")> _
    Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

End Class
