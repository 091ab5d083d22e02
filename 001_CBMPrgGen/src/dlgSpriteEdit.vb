Option Explicit On

Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Collections.Generic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class dlgSpriteEdit
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. Assigning a different object to
    ''' one of these fields unhooks its handlers from the old object and hooks them to the new one.
    ''' </summary>
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents LoadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch the controls
    ''' directly. Ticks stop while that thread is busy.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cboEndSprite As System.Windows.Forms.ComboBox
    Friend WithEvents cboStartSprite As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tkbSpeed As System.Windows.Forms.TrackBar
    Friend WithEvents btnAnimate As System.Windows.Forms.Button
    Friend WithEvents optPingPong As System.Windows.Forms.RadioButton
    Friend WithEvents optLoop As System.Windows.Forms.RadioButton
    Friend WithEvents PreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRotate As System.Windows.Forms.Button
    Friend WithEvents gbRotate As System.Windows.Forms.GroupBox
    Friend WithEvents txtAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optBackgrnd As System.Windows.Forms.RadioButton
    Friend WithEvents optSprite As System.Windows.Forms.RadioButton
    Friend WithEvents optMC1 As System.Windows.Forms.RadioButton
    Friend WithEvents optMC2 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxColour As System.Windows.Forms.GroupBox
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSwapColours As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbSpriteEditor As System.Windows.Forms.TabPage
    Friend WithEvents tbScratchpad As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents chkMulti As System.Windows.Forms.CheckBox
    Friend WithEvents btnShiftR As System.Windows.Forms.Button
    Friend WithEvents txtBuffer As System.Windows.Forms.TextBox
    Friend WithEvents ToSpriteToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents btnFlipUDTo As Button
    Friend WithEvents btnFlipLRTo As Button

    ' Retains the last mouse position during paint.
    Private m_nPX As Integer
    ''' <summary>
    ''' This is paired with m_nPX above, and the two hold one point.
    ''' </summary>
    Private m_nPY As Integer

    Private m_bGenData As Boolean
    Private m_bDrawsprite As Boolean ' Used to limit drawing operations when reading in saved file.
    Private m_nCurrentSprite As Integer ' The sprite number referenced in the picture and text boxes in the form.
    Private m_nCurrentAnimatingSprite As Integer
    Private m_oTempSprites As CSprites  ' used to retain a copy of the sprites
    ' when a user makes a temporary change (F10) and may decide to cancel them.
    Private m_nCurrentColour As Integer
    Private m_XPos As Integer
    Private m_YPos As Integer
    Private m_nXExpansion As Integer
    Private m_nYExpansion As Integer

    ''' <summary>
    ''' As a Public field, code outside the dialog can read it or swap the whole list without any
    ''' check from this form.
    ''' </summary>
    Public m_oSprites As CSprites  ' A list of the sprites displayed in this form.
    Private m_szFileName As String
    ''' <summary>
    ''' Both flags default to False, so the form starts out neither painting nor animating until
    ''' code sets them.
    ''' </summary>
    Private m_bPainting As Boolean
    Private m_bAnimating As Boolean
    Private m_nStartSprite As Integer
    Private m_nEndSprite As Integer
    ''' <summary>
    ''' This starts at 0, so an animation step adds nothing to the sprite index until it is set to a
    ''' non-zero step.
    ''' </summary>
    Private m_nAnimInc As Integer
    ''' <summary>
    ''' A Bitmap holds unmanaged GDI+ memory. Dispose the old image before assigning a new one, or
    ''' it lingers until the finalizer runs.
    ''' </summary>
    Private m_bmpPreview As Bitmap
    Private m_oUndoStack As UndoRedo
    Private m_oSpriteBuffer As CSprite ' A buffer to use when copying and pasting
    ' multicolour sprites between the 1X and 2X editors.
    Private m_brSpriteBkgnd As Brush
    Private m_brSpriteColour As Brush
    Private m_brMCol1 As Brush
    Private m_brMCol2 As Brush
    Private m_nSpriteBkgnd As Constants.SPColours
    Private m_nSpriteColour As Constants.SPColours
    Private m_nMCol1 As Constants.SPColours
    Private m_nMCol2 As Constants.SPColours
    Private m_bLoading As Boolean       ' If this is set the form is loading, so don't 
    ' update certain UI elements.

    Const CELLS_X As Integer = 12
    Const CELLS_Y As Integer = 12
    ''' <summary>
    ''' This defaults to False, so the grid stays hidden until something turns it on.
    ''' </summary>
    Private m_bShowGrid As Boolean
    ''' <summary>
    ''' This stays Nothing until the array is created. Indexing it before then throws, not just
    ''' returns an empty cell.
    ''' </summary>
    Private m_oCells As cell(,)
    Private m_nCellXPos As Integer
    Private m_nCellYPos As Integer
    Private m_nSpriteID As Object
    Private m_bEdited As Boolean    ' Records if any changes have been made to the sprite 
    ' that have not been used to update the original sprite.

    Private Const modeSelect = 1
    Private Const modeDraw = 2
    Private Const modeCopy = 3
    Private m_nDrawMode As Object      ' Sets the drawing mode.  Used at the moment only when
    ' using the F10 function for modifying the sprites (enlarging / reducing) in the 2x editor.

    Private m_SpriteSourceX As Integer       ' Used to hold the selected sprite when re-arranging
    Private m_SpriteSourceY As Integer

    ''' <summary>
    ''' The single trailing As Integer applies to both names, so fromIndex and dragIndex are both
    ''' Integer and start at 0.
    ''' </summary>
    Private fromIndex, dragIndex As Integer     ' Used when dragging and dropping sprite list order changes
    Private dragRect As Rectangle

    Private m_bShiftPressed As Boolean  ' Used to check when the shift key is pressed 
    ' to allow one-colour sprites to be drawn with the background colour on top of the sprite colour.

    Private m_lDrawList As List(Of Integer)

    Private m_lMagFactor As Integer         ' Records the size of the sprite being edited.
    Private m_nPBWidth As Integer         ' The width of the sprite being edited
    Private m_nPBHeight As Integer        ' The height of the sprite being edited

    Private m_bCurrentSpriteMC As Boolean ' Records if the current sprite being edited 
    ' is Multicolour or not.
    Private m_bCopyingCell As Boolean   ' Record if this is a cell copy
    Private m_szLastImportCharSet As String
    ''' <summary>
    ''' An enum field starts at the member whose value is 0 until it is assigned.
    ''' </summary>
    Private m_eLastCharImportOption As Constants.ImportCharOption

End Class
