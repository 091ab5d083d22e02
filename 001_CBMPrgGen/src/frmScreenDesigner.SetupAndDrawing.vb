Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Partial Public Class frmScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The characters of quick select keys 1 to 9.
    ''' </summary>
    Private m_anQuickSelect() As Integer = {32, 160, 102, 64, 93, 112, 110, 109, 125}

    ''' <summary>
    ''' The form is built without a file name, so Load finds no file to read and starts with one new
    ''' screen in the current drawing colours.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Opens the editor on a screen designer file; Load reads it.
    ''' </summary>
    Public Sub New(ByVal szFileName As String)
        InitializeComponent()
        ' Only the path is stored here. Load reads it later and skips it when the file does not
        ' exist. SaveEditor writes back to this path without asking for a name, and
        ' UpdateScreenInfo and SaveEditor use its file name in the title.
        m_szFileName = szFileName
    End Sub

#Region "Set-up"

    ''' <summary>
    ''' The plain, 3K and 8K VIC-20 targets count alike. GetDrawColour and lblScreen_Paint use this
    ''' test to choose the VIC-20 colour slots and to allow per-cell multicolour.
    ''' </summary>
    Private Function IsVIC20() As Boolean
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Sets up the screen size, colours and addresses of the target, the screens (from the file
    ''' when one was given), the character grids and the key map, and the mode and tool chosen in
    ''' the options.
    ''' </summary>
    Private Sub frmScreenDesigner_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Both flags stay True until UpdateScreenInfo and SizeScreenArea have run.
        ' txtName_TextChanged tests bLoading, so filling the name box during set-up does not write
        ' the name back or mark the screens edited.
        m_bInitialising = True
        bLoading = True

        ' This form registers itself with frmMain here. FormClosed clears the reference only while
        ' frmMain still points at this same instance.
        frmMain.m_frmScreenDesigner = Me
        frmMain.m_bDisplayingScreenDesigner = True

        ' These objects must exist before anything paints. RefreshDGChars, pbKeyMap_Paint and
        ' lblScreen_Paint all return early while m_oCharSet is Nothing.
        m_oCharSet = New CCharSet
        m_oUndoStack = New UndoRedo
        m_brNodeBrush = New SolidBrush(Color.Red)
        m_brPathBrush = New SolidBrush(Color.Yellow)
        ' The three display flags start from the menu check marks set in the designer, so the menu
        ' items and the fields agree from the first paint.
        m_bShowGrid = ShowGridToolStripMenuItem.Checked
        m_bShowPath = PathToolStripMenuItem.Checked
        m_bShowBorder = BorderToolStripMenuItem.Checked
        ' Both adjustments come from the settings and are added to the screen label size in
        ' SizeScreenArea. SIZE_BODGE is also read from the settings here.
        m_nScreenXAdjust = My.Settings.cfgScreenEdWidthAdjust
        m_nScreenYAdjust = My.Settings.cfgScreenEdHeightAdjust
        SIZE_BODGE = My.Settings.cfgSIZEBODGE
        m_nLayout = 1
        ' Quick colour changes go to slot [11] by default, because "CharColour" falls into the
        ' Case Else branch of GetNewQuickColour.
        m_szQuickChangeSource = "CharColour"
        m_nScreenMode = Constants.ScreenMode.SingleColour
        bMode = Constants.DesignerMode.DrawModeChars

        ' 40 x 25 cells of 8 x 8 pixels, drawn twice the size.
        nColumns = 40
        ' dCharSizeX and dCharSizeY are the on-screen pixels per cell. Further down they are
        ' divided by 8 to give the scale, so 16 / 8 = 2 screen pixels for each character pixel.
        nRows = 25
        dCharSizeX = 16
        dCharSizeY = 16
        ' ModeDontCare stays the column mode on every target except the C128 and PET targets.
        ' ExportBASIC and the assembler export branch on this value for those targets.
        nColumnMode = Constants.ScreenDesignerColumnMode.ModeDontCare
        ' These defaults hold for targets the Select below does not name. UpdateScreenInfo later
        ' replaces every colour field with the colours stored in the current screen, so after
        ' loading these defaults only shape a screen that is newly added.
        m_n00BackgroundColour = Constants.SPColours.SPColourBlue
        m_nBorderColour = Constants.SPColours.SPColourLightBlue
        ' Slots [01] and [10] start from the character set object's m_nBK1 and m_nBK2 rather than
        ' from fixed colours.
        m_n01BK1 = m_oCharSet.m_nBK1
        m_n10BK2 = m_oCharSet.m_nBK2
        m_n11MCol3 = Constants.SPColours.SPColourLightBlue
        ' Every luminance starts at 7, so each slot has a defined value for
        ' MiscFunctions.GetColour. This includes targets whose palettes offer no luminance choice.
        m_n00BackgroundLuminance = 7
        m_n01BK1Luminance = 7
        m_n10BK2Luminance = 7
        m_n11MCol3Luminance = 7
        m_nBorderLuminance = 7
        ' The screen base address comes from cGenerator. The colour address starts at 55296
        ' ($D800), and some targets below replace it.
        m_nBaseAddress = cGenerator.GetScreenAddress()
        m_nColourAddress = 55296
        ' The flash, hold-flash and underline boxes start hidden. The C128 branch shows all three,
        ' and the C16/Plus4 branch shows only the two flash boxes. Only these two branches enable
        ' tmrFlash.
        chkFlashing.Visible = False
        chkHoldFlash.Visible = False
        chkUnderline.Visible = False

        Select Case frmMain.m_project.TargetMachineType
            ' On the VIC-20 the screen is 22 x 23 cells, and only this branch calls
            ' SetColourLabels and shows the size menu.
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                ' The VIC-20's [01] is the border colour, [10] the character colour and [11] the
                ' auxiliary colour.
                nColumns = 22
                nRows = 23
                m_n00BackgroundColour = Constants.SPColours.SPColourWhite
                m_nBorderColour = Constants.SPColours.SPColourCyan
                m_n01BK1 = Constants.SPColours.SPColourCyan
                m_n10BK2 = Constants.SPColours.SPColourBlue
                m_n11MCol3 = Constants.SPColours.SPColourBlack
                m_nColourAddress = 38400
                SetColourLabels()
                SetSizeToolStripMenuItem.Visible = True
            Case Constants.targetMachine.C128
                ' The C128 starts in 40-column mode with the Columns menu enabled. That menu lets
                ' the mode change later, and nColumnMode decides between the VDC and the standard
                ' output at export time.
                nColumnMode = Constants.ScreenDesignerColumnMode.Mode40Columns
                ColumnsToolStripMenuItem.Enabled = True
                ToolStripMenuItem2.Checked = True
                chkFlashing.Visible = True
                chkHoldFlash.Visible = True
                chkHoldFlash.Enabled = True
                chkUnderline.Visible = True
                tmrFlash.Enabled = True
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                m_n00BackgroundColour = Constants.SPColours.SPColourWhite
                m_nBorderColour = Constants.SPColours.SPColourWhite
                m_n11MCol3 = Constants.SPColours.SPColourBlack
                ' On the C16 and Plus/4 the border luminance is 6, unlike the 7 used elsewhere.
                ' The colour address is derived from the base address: a base of 3072 gives 3072 -
                ' 1024 = 2048.
                m_nBorderLuminance = 6
                m_nColourAddress = m_nBaseAddress - 1024
                chkFlashing.Visible = True
                chkHoldFlash.Visible = True
                chkHoldFlash.Enabled = True
                tmrFlash.Enabled = True
            Case Constants.targetMachine.PETBV2
                nColumnMode = Constants.ScreenDesignerColumnMode.Mode40Columns
                m_n00BackgroundColour = Constants.SPColours.SPColourBlack
                m_nBorderColour = Constants.SPColours.SPColourBlack
                m_n11MCol3 = Constants.SPColours.SPColourGreen
                ' Both PET targets set the colour address to 0 and use a green character colour on
                ' black.
                m_nColourAddress = 0
            Case Constants.targetMachine.PETBV4
                ' PETBV4 has 80 columns, and dCharSizeX is halved to 8 so the drawn width stays
                ' the same: 80 * 8 = 640 pixels, as for 40 * 16. dXScale then becomes 1 while
                ' dYScale stays 2.
                nColumns = 80
                dCharSizeX = 8
                nColumnMode = Constants.ScreenDesignerColumnMode.Mode80Columns
                m_n00BackgroundColour = Constants.SPColours.SPColourBlack
                m_nBorderColour = Constants.SPColours.SPColourBlack
                m_n11MCol3 = Constants.SPColours.SPColourGreen
                m_nColourAddress = 0
        End Select
        ' These values are derived after the target Select, so they reflect any target's changes.
        ' With 16-pixel cells, nPixelWidth = 2 and nMultiPixelWidth = 4, because a multicolour
        ' pixel covers two character bits. On PETBV4 the widths are 1 and 2.
        nDrawColumns = nColumns
        dXScale = dCharSizeX / 8
        dYScale = dCharSizeY / 8
        nPixelWidth = CInt(dXScale)
        nMultiPixelWidth = nPixelWidth * 2
        nPixelHeight = CInt(dYScale)
        ' m_n00BackgroundColourGlobal keeps the target's default background before
        ' UpdateScreenInfo overwrites m_n00BackgroundColour with the current screen's colour.
        m_n00BackgroundColourGlobal = m_n00BackgroundColour
        ' These are the default extended colour mode colours ($D021 to $D024 and the character
        ' colour). They are saved into a new screen when the file yields none, and are otherwise
        ' replaced from the loaded screen.
        m_nD021Colour = Constants.SPColours.SPColourBlue
        m_nD022Colour = Constants.SPColours.SPColourBlack
        m_nD023Colour = Constants.SPColours.SPColourYellow
        m_nD024Colour = Constants.SPColours.SPColourGreen
        m_nECMCharColour = Constants.SPColours.SPColourCyan

        ' The collection is sized from the target's cell counts. A loaded file may bring screens
        ' of its own size, and UpdateScreenInfo reads each screen's ColCount and RowCount.
        SDscreens = New cScreens(nColumns, nRows)
        SDscreens.ShowGrid = m_bShowGrid
        ' If the load throws, the message is shown and SDscreens is replaced by a fresh empty
        ' collection, so no partly loaded data survives. The Count = 0 branch below then creates
        ' the first screen.
        If m_szFileName <> "" AndAlso File.Exists(m_szFileName) Then
            Try
                SDscreens.Load(m_szFileName)
                ' The screen mode comes from the file and is applied near the end of Load by
                ' calling the matching mode menu handler.
                m_nScreenMode = SDscreens.ScreenMode
                ' The character set is reloaded only if the file names one and that file exists.
                ' Otherwise m_oCharSet keeps the state it was created with.
                If SDscreens.CharSetFile <> "" AndAlso File.Exists(SDscreens.CharSetFile) Then
                    m_oCharSet.LoadCharSetFromXML(SDscreens.CharSetFile)
                End If
            Catch ex As Exception
                MessageBox.Show("Unable to load " & m_szFileName & ": " & ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                SDscreens = New cScreens(nColumns, nRows)
            End Try
        End If
        ' Screens are numbered from 1. m_nCurrentScreen, tbScreen.Maximum = Count and the "Screen
        ' n of m" status text all use this 1-based numbering.
        m_nCurrentScreen = 1
        ' An empty collection gets one screen in the current drawing colour, and both colour sets
        ' are stored into it. Edited is then reset, so the blank starting screen does not count as
        ' an unsaved change.
        If SDscreens.Count = 0 Then
            Dim nColour As Integer
            Dim nLuminance As Integer
            GetDrawColour(nColour, nLuminance)
            SDscreens.AddScreen(nColour, nLuminance)
            SaveScreenColoursForCurrentScreen()
            SaveECMScreenColoursForCurrentScreen()
            SDscreens.Edited = False
        End If
        ' The trackbar's maximum equals the screen count, so its values map one to one onto screen
        ' numbers.
        tbScreen.Maximum = SDscreens.Count

        ' Layout 1 shows the codes in order, layout 2 column by column.
        ReDim charCodes(7, 15)
        ' Both tables hold codes 0 to 127, and pbKeyMap_Paint adds 128 when Reversed is checked.
        ' For row 1, column 2, layout 1 gives 1 * 16 + 2 = 18 and layout 2 gives 2 * 8 + 1 = 17,
        ' so layout 2 runs the codes down each column of eight rows.
        ReDim charCodesLayout2(7, 15)
        For nY As Integer = 0 To 7
            For nX As Integer = 0 To 15
                charCodes(nY, nX) = CByte(nY * 16 + nX)
                charCodesLayout2(nY, nX) = CByte(nX * 8 + nY)
            Next
        Next

        ' UpdateScreenInfo loads screen 1's colours and cell counts into the fields before
        ' SizeScreenArea uses nDrawColumns and nRows to size the labels.
        UpdateScreenInfo()
        SizeScreenArea()
        ' The loading flags are cleared before the grids are filled and the mode handlers are
        ' called, so the calls below run with bLoading and m_bInitialising both False.
        bLoading = False
        m_bInitialising = False

        ' RefreshDGChars(True) builds the character grid's columns and 128 rows.
        ' RefreshDGQuickSelect(-1, "") builds the quick select grid without reassigning any key.
        RefreshDGChars(True)
        RefreshDGQuickSelect(-1, "")

        ' The mode handler matching the loaded mode is called directly, with this form as the
        ' sender. The extended colour handler receives Nothing instead of EventArgs.Empty.
        Select Case m_nScreenMode
            Case Constants.ScreenMode.Multicolour
                MulticolourToolStripMenuItem1_Click(Me, EventArgs.Empty)
            Case Constants.ScreenMode.ExtendedColour
                ExtendedColourToolStripMenuItem_Click(Me, Nothing)
            Case Else
                SingleColourToolStripMenuItem_Click(Me, EventArgs.Empty)
        End Select
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                ' The C16 and Plus/4 colours have a luminance, which only the extended palette
                ' offers.
                If m_oFltPalette IsNot Nothing Then
                    ' Any floating standard palette is closed and replaced by the extended palette
                    ' window. Its m_oSD is set to this editor before Show.
                    m_oFltPalette.Close()
                    m_oFltPalette = Nothing
                End If
                m_oFltExtPalette = New frmFltExtPalette
                m_oFltExtPalette.m_oSD = Me
                m_oFltExtPalette.Show()
        End Select

        ' Setting an option's Checked raises its CheckedChanged handler, which sets bMode. Values
        ' 1 to 4 pick selection, recolour, text or path, and any other value, 0 included, picks
        ' drawing.
        Select Case My.Settings.cfgScreenDesignerDefaultAction
            Case 1
                optSelection.Checked = True
            Case 2
                optRecolour.Checked = True
            Case 3
                optText.Checked = True
            Case 4
                optPath.Checked = True
            Case Else
                optDraw.Checked = True
        End Select
        ' The path menu is updated once the tool is chosen, from the current screen's path.
        UpdatePathMenu()

        ' The undo stack is emptied first so no history from before the load remains. CommitChange
        ' then runs with the loaded screens in place.
        m_oUndoStack.Clear()
        CommitChange()
    End Sub

    ''' <summary>
    ''' Closes the floating windows that belong to the editor.
    ''' </summary>
    Private Sub frmScreenDesigner_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The display flag is cleared unconditionally. The form reference is cleared only if
        ' frmMain still points at this instance, so a different designer registered later keeps
        ' its entry.
        frmMain.m_bDisplayingScreenDesigner = False
        If frmMain.m_frmScreenDesigner Is Me Then frmMain.m_frmScreenDesigner = Nothing
        ' Each floating window is checked for Nothing because each is created only on demand. The
        ' screen keyboard is disposed, and the palettes and frmDigit are closed.
        If m_oScreenKbd IsNot Nothing Then m_oScreenKbd.Dispose()
        If m_oFltPalette IsNot Nothing Then m_oFltPalette.Close()
        If m_oFltExtPalette IsNot Nothing Then m_oFltExtPalette.Close()
        If m_oFltECMPalette IsNot Nothing Then m_oFltECMPalette.Close()
        If frmDigit IsNot Nothing Then frmDigit.Close()
    End Sub

    ''' <summary>
    ''' Sizes the screen and its border from the cell count and cell size, puts the colour boxes
    ''' under them and fits the form round everything.
    ''' </summary>
    Private Sub SizeScreenArea()
        ' With 40 columns of 16 pixels, the width is 640 plus m_nScreenXAdjust. The height is 25 *
        ' 16 + 1 = 401 plus m_nScreenYAdjust. The border label is 80 pixels larger in each
        ' direction.
        lblScreen.Width = CInt(nDrawColumns * dCharSizeX) + m_nScreenXAdjust
        lblScreen.Height = CInt(nRows * dCharSizeY) + 1 + m_nScreenYAdjust
        lblBorder.Width = lblScreen.Width + 80
        lblBorder.Height = lblScreen.Height + 80
        ' The colour boxes go 8 pixels below the border when it is shown, otherwise below the
        ' screen. gbExtendedColour takes the same place because ShowModeColours shows only one of
        ' the two group boxes.
        GroupBox2.Top = If(m_bShowBorder, lblBorder.Bottom, lblScreen.Bottom) + 8
        gbExtendedColour.Location = GroupBox2.Location
        ' The client width reaches 12 pixels past whichever of the border and GroupBox2 extends
        ' further right. The height covers the lower of GroupBox3 and GroupBox2, plus the status
        ' strip and 8 pixels.
        ClientSize = New Size(Math.Max(lblBorder.Right, GroupBox2.Right) + 12,
                              Math.Max(GroupBox3.Bottom, GroupBox2.Bottom) + StatusStrip1.Height + 8)
    End Sub

    ''' <summary>
    ''' Shows the current screen: its name and colours go into the fields and swatches, and its
    ''' size into the cell counts (SizeScreenArea or UpdateScreenSize then sizes the drawing area).
    ''' </summary>
    Private Sub UpdateScreenInfo()
        ' m_nCurrentScreen must already be a valid screen number from 1 to Count, since the screen
        ' is fetched by that index.
        Dim oScreen As CBMScreen = SDscreens.screens(m_nCurrentScreen)
        ' bLoading is forced True only around the name assignment, so txtName_TextChanged neither
        ' writes the name back nor sets Edited. The earlier value is then restored, so calls made
        ' during Load keep bLoading True.
        Dim bWasLoading As Boolean = bLoading

        bLoading = True
        txtName.Text = oScreen.Name
        bLoading = bWasLoading

        ' Every colour field is overwritten from the screen. A colour change not stored with
        ' SaveScreenColoursForCurrentScreen before switching screens is therefore lost here.
        m_n00BackgroundColour = oScreen.BackgroundColour
        m_n00BackgroundLuminance = oScreen.BackgroundLuminance
        m_nBorderColour = oScreen.BorderColour
        m_nBorderLuminance = oScreen.BorderLuminance
        m_n01BK1 = oScreen.BK1Colour
        m_n01BK1Luminance = oScreen.BK1Luminance
        m_n10BK2 = oScreen.BK2Colour
        m_n10BK2Luminance = oScreen.BK2Luminance
        m_n11MCol3 = oScreen.CharColour
        m_n11MCol3Luminance = oScreen.CharLuminance
        m_nD021Colour = oScreen.D021Colour
        m_nD022Colour = oScreen.D022Colour
        m_nD023Colour = oScreen.D023Colour
        m_nD024Colour = oScreen.D024Colour
        m_nECMCharColour = oScreen.ECMCharColour

        ' The cell counts come from the screen itself, so screens may differ in size. The caller
        ' must then resize the drawing area with SizeScreenArea or UpdateScreenSize.
        nColumns = oScreen.ColCount
        nDrawColumns = oScreen.ColCount
        nRows = oScreen.RowCount

        UpdateColoursFromPalette()
        ' The extended colour swatches always use luminance 7, matching how lblScreen_Paint and
        ' RenderCharImage draw those colours.
        pbECMD021.BackColor = MiscFunctions.GetColour(m_nD021Colour, 7)
        pbECMD022.BackColor = MiscFunctions.GetColour(m_nD022Colour, 7)
        pbECMD023.BackColor = MiscFunctions.GetColour(m_nD023Colour, 7)
        pbECMD024.BackColor = MiscFunctions.GetColour(m_nD024Colour, 7)
        pbECMCharColour.BackColor = MiscFunctions.GetColour(m_nECMCharColour, 7)
        ' The screen background goes through GetColour, and the border through GetCellColour, so
        ' the C128's 80-column VDC palette applies to both. The key map shares the screen's
        ' background.
        lblScreen.BackColor = GetColour()
        lblBorder.BackColor = GetCellColour(m_nBorderColour, m_nBorderLuminance)
        pbKeyMap.BackColor = lblScreen.BackColor

        ' The title changes only when a file name exists. An unsaved editor keeps its title until
        ' SaveEditor sets one.
        If m_szFileName <> "" Then
            Text = "Screen Editor [" & Path.GetFileName(m_szFileName) & "]"
        End If
        ToolStripStatusLabel1.Text = "Screen " & m_nCurrentScreen.ToString & " of " & SDscreens.Count.ToString
        UpdatePathMenu()
    End Sub

    ''' <summary>
    ''' Only the ten swatch fields (five colours and five luminances) are written here. The extended
    ''' colour set goes through SaveECMScreenColours, so callers that need a full snapshot call
    ''' both.
    ''' </summary>
    Private Sub SaveScreenColours(ByVal oScreen As CBMScreen)
        oScreen.BackgroundColour = m_n00BackgroundColour
        oScreen.BackgroundLuminance = m_n00BackgroundLuminance
        oScreen.BorderColour = m_nBorderColour
        oScreen.BorderLuminance = m_nBorderLuminance
        oScreen.BK1Colour = m_n01BK1
        oScreen.BK1Luminance = m_n01BK1Luminance
        oScreen.BK2Colour = m_n10BK2
        oScreen.BK2Luminance = m_n10BK2Luminance
        oScreen.CharColour = m_n11MCol3
        oScreen.CharLuminance = m_n11MCol3Luminance
    End Sub

    ''' <summary>
    ''' The extended colours carry no luminance; every reader shows them at luminance 7.
    ''' </summary>
    Private Sub SaveECMScreenColours(ByVal oScreen As CBMScreen)
        oScreen.D021Colour = m_nD021Colour
        oScreen.D022Colour = m_nD022Colour
        oScreen.D023Colour = m_nD023Colour
        oScreen.D024Colour = m_nD024Colour
        oScreen.ECMCharColour = m_nECMCharColour
    End Sub

    ''' <summary>
    ''' Stores the colours of the swatches ([00] to [11], border) with the current screen.
    ''' </summary>
    Private Sub SaveScreenColoursForCurrentScreen()
        ' This writes into the screen object held by SDscreens at the current index. It does not
        ' set Edited.
        SaveScreenColours(SDscreens.screens(m_nCurrentScreen))
    End Sub

    ''' <summary>
    ''' Stores the extended colour mode colours ($D021 to $D024, character) with the current
    ''' screen.
    ''' </summary>
    Private Sub SaveECMScreenColoursForCurrentScreen()
        SaveECMScreenColours(SDscreens.screens(m_nCurrentScreen))
    End Sub

#End Region

#Region "Colours"

    ''' <summary>
    ''' A colour of the target's palette; the C128 in 80 columns uses the VDC palette.
    ''' </summary>
    Private Function GetCellColour(ByVal nColour As Integer, ByVal nLuminance As Integer) As Color
        ' In the C128's 80-column mode the colour is masked to 0 to 15 and the luminance is
        ' ignored, so colour 17 becomes 17 And 15 = 1. Every other case goes through
        ' MiscFunctions.GetColour with the luminance.
        If frmMain.m_project.TargetMachineType = Constants.targetMachine.C128 And nColumnMode = Constants.ScreenDesignerColumnMode.Mode80Columns Then
            Return frmMain.m_oColourGen.GetVDCPaletteColour(nColour And 15)
        End If
        Return MiscFunctions.GetColour(nColour, nLuminance)
    End Function

    ''' <summary>
    ''' The screen background colour ([00]).
    ''' </summary>
    Private Function GetColour() As Color
        ' This parameterless GetColour always gives slot [00] with its luminance, passed through
        ' GetCellColour so the VDC palette applies on the C128 in 80 columns.
        Return GetCellColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
    End Function

    ''' <summary>
    ''' The colour new characters are drawn in: [10] on the VIC-20, [11] elsewhere.
    ''' </summary>
    Private Sub GetDrawColour(ByRef nColour As Integer, ByRef nLuminance As Integer)
        ' Extended colour mode takes priority over the target. It uses the extended colour mode
        ' character colour at luminance 7, then the VIC-20 uses [10] and all others use [11].
        ' PutChar, RecolourCell, RenderCharImage and the screen creators all take their colour
        ' from here.
        If m_nScreenMode = Constants.ScreenMode.ExtendedColour Then
            nColour = m_nECMCharColour
            nLuminance = 7
        ElseIf IsVIC20() Then
            nColour = m_n10BK2
            nLuminance = m_n10BK2Luminance
        Else
            nColour = m_n11MCol3
            nLuminance = m_n11MCol3Luminance
        End If
    End Sub

    ''' <summary>
    ''' The extended colour mode background chosen with the $D021 to $D024 options, 0 to 3.
    ''' </summary>
    Private Function GetECMBackground() As Integer
        ' The first checked option wins, and $D021 or no checked option gives 0. Callers shift the
        ' result into the top two bits of a code: the $D023 option gives 2, and 2 << 6 = 128.
        If optD022.Checked Then Return 1
        If optD023.Checked Then Return 2
        If optD024.Checked Then Return 3
        Return 0
    End Function

    ''' <summary>
    ''' Opens the palette for an extended colour mode swatch: "D021" to "D024" or "CharColour".
    ''' </summary>
    Private Sub GetNewECMColour(ByVal szColour As String)
        ' A name outside the five listed opens no palette, but the extended colours are still
        ' saved and the screen is still repainted.
        Select Case szColour
            Case "D021"
                SetD021ColourToolStripMenuItem_Click(Me, EventArgs.Empty)
            Case "D022"
                SetD022ColourToolStripMenuItem_Click(Me, EventArgs.Empty)
            Case "D023"
                SetD023ColourToolStripMenuItem_Click(Me, EventArgs.Empty)
            Case "D024"
                SetD024ColourToolStripMenuItem_Click(Me, EventArgs.Empty)
            Case "CharColour"
                SetCharacterColourToolStripMenuItem1_Click(Me, EventArgs.Empty)
        End Select
        ' The extended colours are stored with the current screen straight after the dialog.
        ' Otherwise UpdateScreenInfo would replace them on the next screen switch.
        SaveECMScreenColoursForCurrentScreen()
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Gives nColour to the swatch the quick change menu points at (m_szQuickChangeSource).
    ''' </summary>
    Private Sub GetNewQuickColour(ByVal nColour As Integer)
        ' "Colour2" sets [01] and "Colour3" sets [10]. Any other string, including the default
        ' "CharColour", sets [11]. Only the background updates lblScreen directly, and no
        ' luminance is changed.
        Select Case m_szQuickChangeSource
            Case "Background"
                m_n00BackgroundColour = nColour
                lblScreen.BackColor = GetColour()
            Case "Colour2"
                m_n01BK1 = nColour
            Case "Colour3"
                m_n10BK2 = nColour
            Case Else
                m_n11MCol3 = nColour
        End Select
        ' The swatches are repainted before the colours are stored, then the screens are marked
        ' edited. The grid images are re-rendered in the new colours before the screen is
        ' repainted.
        UpdateColoursFromPalette()
        SaveScreenColoursForCurrentScreen()
        SDscreens.Edited = True
        RefreshDGChars(False)
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Chooses the [01] colour, from the palette of the target.
    ''' </summary>
    Private Sub pbColour01_Click(sender As Object, e As EventArgs) Handles pbColour01.Click
        ' The VIC-20 palette has no luminance, so the luminance is fixed at 7. The C16/Plus4
        ' dialog returns both colour and luminance, and the other targets read SpriteColour from
        ' dlgPalette. A cancelled dialog changes nothing, but the lines after the Select still
        ' run.
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                Dim aForm As New dlgVIC20Palette(m_n01BK1)
                If aForm.ShowDialog() = DialogResult.OK Then
                    m_n01BK1 = aForm.Colour
                    m_n01BK1Luminance = 7
                    SDscreens.Edited = True
                End If
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                Dim aForm As New dlgExtPalette(m_n01BK1, m_n01BK1Luminance)
                If aForm.ShowDialog() = DialogResult.OK Then
                    m_n01BK1 = aForm.Colour
                    m_n01BK1Luminance = aForm.Luminance
                    SDscreens.Edited = True
                End If
            Case Else
                Dim aForm As New dlgPalette(m_n01BK1, True)
                If aForm.ShowDialog() = DialogResult.OK Then
                    m_n01BK1 = aForm.SpriteColour
                    SDscreens.Edited = True
                End If
        End Select
        ' These run whether or not the dialog was accepted. After a cancel they rewrite the
        ' unchanged values.
        UpdateColoursFromPalette()
        SaveScreenColoursForCurrentScreen()
        RefreshDGChars(False)
        lblScreen.Refresh()
    End Sub

#End Region

#Region "Character grids"

    ''' <summary>
    ''' A 16 x 16 image of a character in the current colours and mode.
    ''' </summary>
    Private Function RenderCharImage(ByVal nCharCode As Integer) As Bitmap
        ' Each character pixel becomes a 2 x 2 block in a 16 x 16 bitmap, whatever dCharSizeX is.
        ' Masking with 255 keeps the index inside the set, so code 300 renders character 44.
        Dim bmp As New Bitmap(16, 16)
        Dim byData() As Byte = m_oCharSet.GetCharData(nCharCode And 255, False, optSet2.Checked)
        Dim nColour As Integer
        Dim nLuminance As Integer
        Dim aColours(3) As Color
        ' The colour table is indexed by pixel value. Index 0 is the background (the $D021 colour
        ' in extended colour mode), 1 is [01], 2 is [10], and 3 is the drawing colour. In
        ' multicolour, index 3 is replaced by [11] on every target.
        Dim bMulti As Boolean = (m_nScreenMode = Constants.ScreenMode.Multicolour)

        GetDrawColour(nColour, nLuminance)
        aColours(0) = If(m_nScreenMode = Constants.ScreenMode.ExtendedColour, MiscFunctions.GetColour(m_nD021Colour, 7), GetColour())
        aColours(3) = GetCellColour(nColour, nLuminance)
        If bMulti Then
            aColours(1) = GetCellColour(m_n01BK1, m_n01BK1Luminance)
            aColours(2) = GetCellColour(m_n10BK2, m_n10BK2Luminance)
            aColours(3) = GetCellColour(m_n11MCol3, m_n11MCol3Luminance)
        End If
        For nRow As Integer = 0 To 7
            For nBit As Integer = 0 To 7
                Dim nIndex As Integer
                If bMulti Then
                    ' In multicolour, bits are read in pairs. nBit And 6 maps bits 0-1 to shift 6,
                    ' 2-3 to 4, 4-5 to 2 and 6-7 to 0, so both pixels of a pair take one colour.
                    ' The byte 180 (%10110100) gives indices 2, 3, 1, 0 from left to right.
                    nIndex = (byData(nRow) >> (6 - (nBit And 6))) And 3
                Else
                    ' In single colour, 128 >> nBit tests the bits from the most significant down.
                    ' A set bit uses index 3 and a clear bit uses index 0.
                    nIndex = If((byData(nRow) And (128 >> nBit)) <> 0, 3, 0)
                End If
                bmp.SetPixel(nBit * 2, nRow * 2, aColours(nIndex))
                bmp.SetPixel(nBit * 2 + 1, nRow * 2, aColours(nIndex))
                bmp.SetPixel(nBit * 2, nRow * 2 + 1, aColours(nIndex))
                bmp.SetPixel(nBit * 2 + 1, nRow * 2 + 1, aColours(nIndex))
            Next
        Next
        Return bmp
    End Function

    Private Sub ShowCurrentCharacter()
        ' Code 65 shows as "Character 65 ($41)". PadLeft keeps two hex digits below 16, so 10
        ' shows "$0A".
        lblCharSet.Text = "Character " & m_nCurrentCharCode.ToString & " ($" & Hex(m_nCurrentCharCode).PadLeft(2, "0"c) & ")"
    End Sub

    ''' <summary>
    ''' Fills the character grid with the 128 characters of the set (the reversed half when
    ''' Reversed is checked): the code, then its image. bInit builds the columns first.
    ''' </summary>
    Private Sub RefreshDGChars(ByVal bInit As Boolean)
        ' Nothing happens until Load has created the character set object.
        If m_oCharSet Is Nothing Then Exit Sub
        ' The columns are rebuilt when asked, or when the grid has none. Otherwise the existing
        ' 128 rows are reused and only their values are replaced.
        If bInit Or dgChars.Columns.Count = 0 Then
            dgChars.Columns.Clear()
            dgChars.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Code", .Width = 150})
            dgChars.Columns.Add(New DataGridViewImageColumn With {.HeaderText = "Character", .Width = 80})
            dgChars.RowHeadersVisible = False
            dgChars.RowTemplate.Height = 20
            dgChars.Rows.Add(128)
        End If

        ' With Reversed checked the grid shows codes 128 to 255, so row 0 holds code 128.
        Dim nOffset As Integer = If(chkReverse.Checked, 128, 0)
        ' The previous bitmaps are held until every cell has its new image, and only then
        ' disposed. No cell keeps a reference to a disposed image.
        Dim imgOld() As Bitmap = m_imgEditChar
        ReDim m_imgEditChar(127)
        For nRow As Integer = 0 To 127
            Dim nCode As Integer = nRow + nOffset
            m_imgEditChar(nRow) = RenderCharImage(nCode)
            dgChars.Rows(nRow).Cells(0).Value = nCode.ToString & " ($" & Hex(nCode).PadLeft(2, "0"c) & ")"
            dgChars.Rows(nRow).Cells(1).Value = m_imgEditChar(nRow)
        Next
        If imgOld IsNot Nothing Then
            For Each bmp As Bitmap In imgOld
                bmp.Dispose()
            Next
        End If
        ShowCurrentCharacter()
        ' The quick select grid is refreshed only once it has columns. During Load,
        ' RefreshDGChars(True) runs before RefreshDGQuickSelect has built them.
        If dgQuickSelect.Columns.Count > 0 Then RefreshDGQuickSelect(-1, "")
    End Sub

    ''' <summary>
    ''' Gives quick select key nKey (0 to 8) the character whose grid text is szCode ("code
    ''' ..."), then refills the quick select grid: key, code, image. A negative nKey only refills.
    ''' </summary>
    Private Sub RefreshDGQuickSelect(ByVal nKey As Integer, ByVal szCode As String)
        ' The code is the text before the first space, so "65 ($41)" assigns 65. nKey must be 0 to
        ' 8 because the array has nine entries, and text that is not a number makes CInt throw.
        If nKey >= 0 Then
            m_anQuickSelect(nKey) = CInt(szCode.Split(" "c)(0))
        End If
        If dgQuickSelect.Columns.Count = 0 Then
            dgQuickSelect.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Key", .Width = 60})
            dgQuickSelect.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Code", .Width = 150})
            dgQuickSelect.Columns.Add(New DataGridViewImageColumn With {.HeaderText = "Character", .Width = 80})
            dgQuickSelect.RowHeadersVisible = False
            dgQuickSelect.RowTemplate.Height = 20
            dgQuickSelect.Rows.Add(9)
        End If

        ' The old images are swapped out and disposed the same way as in RefreshDGChars.
        Dim imgOld() As Bitmap = m_imgEditQSChar
        ReDim m_imgEditQSChar(8)
        For nRow As Integer = 0 To 8
            Dim nCode As Integer = m_anQuickSelect(nRow)
            m_imgEditQSChar(nRow) = RenderCharImage(nCode)
            ' Key labels are 1-based: row 0 shows "Key 1" and holds m_anQuickSelect(0).
            dgQuickSelect.Rows(nRow).Cells(0).Value = "Key " & (nRow + 1).ToString
            dgQuickSelect.Rows(nRow).Cells(1).Value = nCode.ToString & " ($" & Hex(nCode).PadLeft(2, "0"c) & ")"
            dgQuickSelect.Rows(nRow).Cells(2).Value = m_imgEditQSChar(nRow)
        Next
        If imgOld IsNot Nothing Then
            For Each bmp As Bitmap In imgOld
                bmp.Dispose()
            Next
        End If
    End Sub

    Private Sub pbKeyMap_Paint(sender As Object, e As PaintEventArgs) Handles pbKeyMap.Paint
        ' The map is 16 x 8 cells on a 20-pixel pitch, each image 16 pixels wide at an offset of
        ' 1. Cell (3, 2) is drawn at (61, 41). Each image is rendered fresh and disposed after
        ' drawing. Nearest-neighbour interpolation keeps the pixels sharp.
        If m_oCharSet Is Nothing Or charCodes Is Nothing Then Exit Sub
        Dim nOffset As Integer = If(chkReverse.Checked, 128, 0)
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        For nY As Integer = 0 To 7
            For nX As Integer = 0 To 15
                Dim nCode As Integer = If(m_nLayout = 1, charCodes(nY, nX), charCodesLayout2(nY, nX)) + nOffset
                Using bmp As Bitmap = RenderCharImage(nCode)
                    e.Graphics.DrawImage(bmp, nX * 20 + 1, nY * 20 + 1, 16, 16)
                End Using
            Next
        Next
        ' The key boundary rectangle is drawn only when it has a positive width.
        If m_mapKeyBoundary.Width > 0 Then
            e.Graphics.DrawRectangle(Pens.Red, m_mapKeyBoundary)
        End If
    End Sub

    Private Sub pbKeyMap_MouseClick(sender As Object, e As MouseEventArgs) Handles pbKeyMap.MouseClick
        ' A click only copies the current character's text to the status bar. m_nCurrentCharCode
        ' is not changed here.
        ShowCurrentCharacter()
        ToolStripStatusLabel1.Text = lblCharSet.Text
    End Sub

#End Region

#Region "Drawing surface"

    ''' <summary>
    ''' Extended colour mode shows its four background colours in place of the colour boxes.
    ''' </summary>
    Private Sub ShowModeColours()
        ' Only one of the two colour group boxes is shown at a time, which is why SizeScreenArea
        ' gives both the same location.
        Dim bECM As Boolean = (m_nScreenMode = Constants.ScreenMode.ExtendedColour)
        gbExtendedColour.Visible = bECM
        GroupBox2.Visible = Not bECM
    End Sub

    Private Sub lblScreen_Paint(sender As Object, e As PaintEventArgs) Handles lblScreen.Paint
        ' Painting waits until both the screens and the character set exist.
        If SDscreens Is Nothing Or m_oCharSet Is Nothing Then Exit Sub

        Dim oScreen As CBMScreen = SDscreens.screens(m_nCurrentScreen)
        Dim bECM As Boolean = (m_nScreenMode = Constants.ScreenMode.ExtendedColour)
        Dim bVIC As Boolean = IsVIC20()

        ' Every cell is drawn at 8 x 8 pixels into one image, which is then scaled to the cell size.
        Dim nWidth As Integer = oScreen.ColCount * 8
        ' There is one ARGB Integer per pixel. A 40 x 25 screen gives 320 x 200 = 64000 entries.
        Dim nHeight As Integer = oScreen.RowCount * 8
        Dim anPixels(nWidth * nHeight - 1) As Integer
        Dim nBackground As Integer = GetColour().ToArgb
        ' The four extended colour mode backgrounds come from $D021 to $D024 at luminance 7. Each
        ' cell's code picks one of them by its top two bits.
        Dim anECM() As Integer = {MiscFunctions.GetColour(m_nD021Colour, 7).ToArgb, MiscFunctions.GetColour(m_nD022Colour, 7).ToArgb,
                                  MiscFunctions.GetColour(m_nD023Colour, 7).ToArgb, MiscFunctions.GetColour(m_nD024Colour, 7).ToArgb}
        Dim anColours(3) As Integer

        For nY As Integer = 0 To oScreen.RowCount - 1
            For nX As Integer = 0 To oScreen.ColCount - 1
                Dim nCode As Integer = oScreen.GetCharCode(nX, nY)
                Dim nColour As Integer = oScreen.GetColour(nX, nY)
                ' The per-cell multicolour flag takes effect only on the VIC-20 or in multicolour
                ' screen mode. Otherwise the cell is drawn in single colour.
                Dim bMulti As Boolean = oScreen.GetMulticolour(nX, nY) And (bVIC Or m_nScreenMode = Constants.ScreenMode.Multicolour)

                anColours(0) = nBackground
                If bECM Then
                    ' In extended colour mode the top two bits choose the background and the low
                    ' six bits choose the glyph. Code 200 gives 200 >> 6 = 3, the $D024 colour,
                    ' and glyph 200 And 63 = 8.
                    anColours(0) = anECM(nCode >> 6)
                    nCode = nCode And 63
                End If
                ' VIC-20 multicolour uses [01], then the cell's colour masked to 0 to 7 at
                ' luminance 7, then [11].
                If bMulti And bVIC Then
                    anColours(1) = GetCellColour(m_n01BK1, m_n01BK1Luminance).ToArgb
                    anColours(2) = GetCellColour(nColour And 7, 7).ToArgb
                    anColours(3) = GetCellColour(m_n11MCol3, m_n11MCol3Luminance).ToArgb
                ElseIf bMulti Then
                    anColours(1) = GetCellColour(m_n01BK1, m_n01BK1Luminance).ToArgb
                    anColours(2) = GetCellColour(m_n10BK2, m_n10BK2Luminance).ToArgb
                    anColours(3) = GetCellColour(nColour And 7, oScreen.GetLuminance(nX, nY)).ToArgb
                Else
                    ' Single colour reads only indices 0 and 3. Entries 1 and 2, which may still
                    ' hold a previous cell's colours, are never used for such cells.
                    anColours(3) = GetCellColour(nColour, oScreen.GetLuminance(nX, nY)).ToArgb
                End If

                ' The cell's flash flag is combined with m_bFlash, so a flashing cell's glyph data
                ' changes only while m_bFlash is True. Underline is passed from the cell as it is.
                Dim byData() As Byte = m_oCharSet.GetCharData(nCode, oScreen.GetUnderline(nX, nY), optSet2.Checked, oScreen.GetFlash(nX, nY) And m_bFlash)
                For nRow As Integer = 0 To 7
                    ' This is the start of this character row in the pixel array. Cell (2, 1), row
                    ' 3, on a 320-pixel-wide image starts at (8 + 3) * 320 + 16 = 3536.
                    Dim nOffset As Integer = (nY * 8 + nRow) * nWidth + nX * 8
                    For nBit As Integer = 0 To 7
                        If bMulti Then
                            ' The multicolour pixels use the same bit-pair extraction as
                            ' RenderCharImage.
                            anPixels(nOffset + nBit) = anColours((byData(nRow) >> (6 - (nBit And 6))) And 3)
                        Else
                            anPixels(nOffset + nBit) = anColours(If((byData(nRow) And (128 >> nBit)) <> 0, 3, 0))
                        End If
                    Next
                Next
            Next
        Next

        Dim nDrawWidth As Integer = CInt(oScreen.ColCount * dCharSizeX)
        Dim nDrawHeight As Integer = CInt(oScreen.RowCount * dCharSizeY)
        Using bmp As New Bitmap(nWidth, nHeight, PixelFormat.Format32bppArgb)
            ' A new Format32bppArgb bitmap has rows of exactly nWidth * 4 bytes, each pixel one
            ' 32-bit value in ToArgb's layout. The Integer array can therefore be copied in one
            ' block.
            Dim oBits As BitmapData = bmp.LockBits(New Rectangle(0, 0, nWidth, nHeight), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
            Marshal.Copy(anPixels, 0, oBits.Scan0, anPixels.Length)
            bmp.UnlockBits(oBits)
            ' Nearest-neighbour scaling keeps character pixels square. PixelOffsetMode.Half stops
            ' the scaled image being shifted by half a pixel at the edges, and the mode is reset
            ' so later drawing uses the default offsets.
            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            e.Graphics.DrawImage(bmp, New Rectangle(0, 0, nDrawWidth, nDrawHeight))
            e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.Default
        End Using

        ' A loaded stencil shows through the screen as a guide.
        If m_bShowStencil And m_bmpStencil IsNot Nothing Then
            ' Matrix33 scales the alpha channel, so 0.5 draws the stencil half transparent. It is
            ' stretched over the same area as the screen image.
            Dim oAttributes As New ImageAttributes
            Dim oMatrix As New ColorMatrix With {.Matrix33 = 0.5F}
            oAttributes.SetColorMatrix(oMatrix)
            e.Graphics.DrawImage(m_bmpStencil, New Rectangle(0, 0, nDrawWidth, nDrawHeight), 0, 0, m_bmpStencil.Width, m_bmpStencil.Height, GraphicsUnit.Pixel, oAttributes)
        End If

        If My.Settings.cfgShowSpaceColourValues Then
            Using oFont As New Font("Arial", 6), br As New SolidBrush(My.Settings.cfgShowSpaceColour)
                For nY As Integer = 0 To oScreen.RowCount - 1
                    For nX As Integer = 0 To oScreen.ColCount - 1
                        ' Codes 32 and 160 (32 with bit 7 set) both count as spaces. Their stored
                        ' colour number is printed at the cell's top left, since a blank cell does
                        ' not otherwise show its colour.
                        If (oScreen.GetCharCode(nX, nY) And 127) = 32 Then
                            e.Graphics.DrawString(oScreen.GetColour(nX, nY).ToString, oFont, br, CSng(nX * dCharSizeX), CSng(nY * dCharSizeY))
                        End If
                    Next
                Next
            End Using
        End If

        If m_bShowGrid Then
            ' Only the inner cell boundaries are drawn (1 to Count - 1), in a grey with alpha 96,
            ' so the outer edge stays clear.
            Using oPen As New Pen(Color.FromArgb(96, Color.Gray))
                For nX As Integer = 1 To oScreen.ColCount - 1
                    e.Graphics.DrawLine(oPen, CInt(nX * dCharSizeX), 0, CInt(nX * dCharSizeX), nDrawHeight)
                Next
                For nY As Integer = 1 To oScreen.RowCount - 1
                    e.Graphics.DrawLine(oPen, 0, CInt(nY * dCharSizeY), nDrawWidth, CInt(nY * dCharSizeY))
                Next
            End Using
        End If

        ' SelectRect is in label pixels and is set by lblScreen_MouseUp in select mode. An empty
        ' selection draws nothing.
        If SelectRect.Width > 0 And SelectRect.Height > 0 Then
            Using oPen As New Pen(Color.Red, 2)
                oPen.DashStyle = Drawing2D.DashStyle.Dash
                e.Graphics.DrawRectangle(oPen, SelectRect)
            End Using
        End If

        Select Case bMode
            Case Constants.DesignerMode.DrawModeLines
                ' In line mode a red box marks the first end point until the second click draws
                ' the line and clears m_bEndPoint.
                If m_bEndPoint Then
                    e.Graphics.DrawRectangle(Pens.Red, CInt(m_nStartX * dCharSizeX), CInt(m_nStartY * dCharSizeY), CInt(dCharSizeX), CInt(dCharSizeY))
                End If
            Case Constants.DesignerMode.TextMode
                ' The text cursor box is one pixel smaller than the cell, so it lies inside it.
                e.Graphics.DrawRectangle(Pens.White, CInt(nTextXLoc * dCharSizeX), CInt(nTextYLoc * dCharSizeY), CInt(dCharSizeX) - 1, CInt(dCharSizeY) - 1)
        End Select

        Dim oPath As cPath = oScreen.m_oPath
        ' Path points are stored in label pixels. Lines are drawn only with two or more points,
        ' each node is a 7 x 7 square centred on its point, and node numbers start at 1.
        If m_bShowPath And oPath.PointCount > 0 Then
            Dim lPoints As List(Of Point) = oPath.GetPoints()
            If lPoints.Count > 1 Then
                Using oPen As New Pen(m_brPathBrush.Color, 2)
                    e.Graphics.DrawLines(oPen, lPoints.ToArray)
                End Using
            End If
            Using oFont As New Font("Arial", 7)
                For nIndex As Integer = 0 To lPoints.Count - 1
                    e.Graphics.FillRectangle(m_brNodeBrush, lPoints(nIndex).X - 3, lPoints(nIndex).Y - 3, 7, 7)
                    If m_bShowNodeOrder Then
                        e.Graphics.DrawString((nIndex + 1).ToString, oFont, m_brNodeBrush, lPoints(nIndex).X + 4, lPoints(nIndex).Y + 4)
                    End If
                Next
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The cell under a point of the drawing area, kept inside the screen.
    ''' </summary>
    Private Function GetCell(ByVal nX As Integer, ByVal nY As Integer) As Point
        Dim oScreen As CBMScreen = SDscreens.screens(m_nCurrentScreen)
        ' Int floors the pixel position, so x = 50 with 16-pixel cells gives column 3. Positions
        ' left of or above the label floor to negative values and are clamped to 0, and positions
        ' past the far edge are clamped to the last cell.
        Return New Point(Math.Max(0, Math.Min(oScreen.ColCount - 1, CInt(Int(nX / dCharSizeX)))),
                         Math.Max(0, Math.Min(oScreen.RowCount - 1, CInt(Int(nY / dCharSizeY)))))
    End Function

    ''' <summary>
    ''' Puts a character in a cell with the current colour and attributes; in extended colour mode
    ''' its top bits select the chosen background.
    ''' </summary>
    Private Sub PutChar(ByVal nX As Integer, ByVal nY As Integer, ByVal nCharCode As Integer)
        Dim nColour As Integer
        Dim nLuminance As Integer
        GetDrawColour(nColour, nLuminance)
        If m_nScreenMode = Constants.ScreenMode.ExtendedColour Then
            ' In extended colour mode the glyph keeps its low six bits and the chosen background
            ' fills the top two. Code 5 with the $D024 option becomes 5 Or 192 = 197.
            nCharCode = (nCharCode And 63) Or (GetECMBackground() << 6)
        End If
        ' The cell is marked multicolour only while the multicolour box is both visible and
        ' checked, so a hidden box always stores False.
        SDscreens.screens(m_nCurrentScreen).SetCell(nX, nY, nCharCode, nColour, nLuminance, chkMulticolour.Visible And chkMulticolour.Checked,
                                                    chkFlashing.Checked, chkUnderline.Checked)
        ' This marks the screens edited but commits nothing. Each caller (mouse release, line end,
        ' box, drop, text) calls CommitChange once its whole change is complete.
        SDscreens.Edited = True
    End Sub

    ''' <summary>
    ''' Gives a cell the current colour (and in extended colour mode the chosen background).
    ''' </summary>
    Private Sub RecolourCell(ByVal nX As Integer, ByVal nY As Integer)
        Dim oScreen As CBMScreen = SDscreens.screens(m_nCurrentScreen)
        Dim nColour As Integer
        Dim nLuminance As Integer
        GetDrawColour(nColour, nLuminance)
        If m_nScreenMode = Constants.ScreenMode.ExtendedColour Then
            ' Recolouring keeps the glyph and replaces only the top two background bits in
            ' extended colour mode. Outside that mode the code is untouched.
            oScreen.SetCharCode(nX, nY, (oScreen.GetCharCode(nX, nY) And 63) Or (GetECMBackground() << 6))
        End If
        oScreen.SetColour(nX, nY, nColour, nLuminance)
        SDscreens.Edited = True
    End Sub

    ''' <summary>
    ''' Draws a line of the current character from one cell to another.
    ''' </summary>
    Private Sub DrawCharLine(ByVal nX1 As Integer, ByVal nY1 As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer)
        ' This is an integer line walk with nDY kept negative. From (0,0) to (3,1): dx = 3, dy =
        ' -1, error = 2. It puts (0,0), then (1,0), then (2,1) where both steps fire, then (3,1).
        Dim nDX As Integer = Math.Abs(nX2 - nX1)
        Dim nDY As Integer = -Math.Abs(nY2 - nY1)
        Dim nStepX As Integer = If(nX1 < nX2, 1, -1)
        Dim nStepY As Integer = If(nY1 < nY2, 1, -1)
        Dim nError As Integer = nDX + nDY
        Do
            PutChar(nX1, nY1, m_nCurrentCharCode)
            ' The test comes after PutChar, so both end points are drawn, and equal start and end
            ' cells put a single character.
            If nX1 = nX2 And nY1 = nY2 Then Exit Do
            Dim nError2 As Integer = 2 * nError
            If nError2 >= nDY Then
                nError += nDY
                nX1 += nStepX
            End If
            If nError2 <= nDX Then
                nError += nDX
                nY1 += nStepY
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Draws a box between two corner cells with the box characters of the options, or the current
    ''' character, and fills it when the options say so.
    ''' </summary>
    Private Sub DrawCharBox(ByVal pStart As Point, ByVal pEnd As Point)
        ' FromLTRB is given the inclusive last cell as Right and Bottom, so the loops below run up
        ' to them. A one-cell box has zero width but still runs once. m_bBox keeps the rectangle
        ' after the call.
        m_bBox = Rectangle.FromLTRB(Math.Min(pStart.X, pEnd.X), Math.Min(pStart.Y, pEnd.Y), Math.Max(pStart.X, pEnd.X), Math.Max(pStart.Y, pEnd.Y))
        Dim bCurrent As Boolean = My.Settings.cfgBoxUseCurrentChar
        ' The fill code is worked out once. With cfgBoxFillCurrChar it is the current character,
        ' otherwise the configured fill character.
        Dim nFill As Integer = If(My.Settings.cfgBoxFillCurrChar, m_nCurrentCharCode, My.Settings.cfgBoxFillChar)

        For nY As Integer = m_bBox.Top To m_bBox.Bottom
            For nX As Integer = m_bBox.Left To m_bBox.Right
                Dim nCode As Integer = -1
                ' The corners are tested first, so in a one-row box both ends get corner
                ' characters, and a single cell gets the top-left corner. Interior cells are
                ' written only when cfgBoxUseFillChar is set; otherwise nCode stays -1 and the
                ' cell is left alone.
                If nY = m_bBox.Top And nX = m_bBox.Left Then
                    nCode = If(bCurrent, m_nCurrentCharCode, My.Settings.cfgBoxTLChar)
                ElseIf nY = m_bBox.Top And nX = m_bBox.Right Then
                    nCode = If(bCurrent, m_nCurrentCharCode, My.Settings.cfgBoxTRChar)
                ElseIf nY = m_bBox.Bottom And nX = m_bBox.Left Then
                    nCode = If(bCurrent, m_nCurrentCharCode, My.Settings.cfgBoxBLChar)
                ElseIf nY = m_bBox.Bottom And nX = m_bBox.Right Then
                    nCode = If(bCurrent, m_nCurrentCharCode, My.Settings.cfgBoxBRChar)
                ElseIf nY = m_bBox.Top Then
                    nCode = If(bCurrent, m_nCurrentCharCode, My.Settings.cfgBoxTopChar)
                ElseIf nY = m_bBox.Bottom Then
                    nCode = If(bCurrent, m_nCurrentCharCode, My.Settings.cfgBoxBottomChar)
                ElseIf nX = m_bBox.Left Then
                    nCode = If(bCurrent, m_nCurrentCharCode, My.Settings.cfgBoxLeftChar)
                ElseIf nX = m_bBox.Right Then
                    nCode = If(bCurrent, m_nCurrentCharCode, My.Settings.cfgBoxRightChar)
                ElseIf My.Settings.cfgBoxUseFillChar Then
                    nCode = nFill
                End If
                If nCode >= 0 Then PutChar(nX, nY, nCode)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Puts the pasted cells, or the scratch pad tile, with its top left at a cell, then returns to
    ''' the tool chosen.
    ''' </summary>
    Private Sub DropBuffer(ByVal nX As Integer, ByVal nY As Integer)
        ' A scratchpad tile takes precedence over the paste buffer. Its loops run to GetXSize and
        ' GetYSize inclusive, and codes below 0 or cells outside the screen are skipped.
        If m_oTempTile IsNot Nothing Then
            For nRow As Integer = 0 To m_oTempTile.GetYSize
                For nCol As Integer = 0 To m_oTempTile.GetXSize
                    Dim nCode As Integer = m_oTempTile.GetCode(CByte(nCol), CByte(nRow))
                    If nCode >= 0 And SDscreens.screens(m_nCurrentScreen).InScreen(nX + nCol, nY + nRow) Then
                        PutChar(nX + nCol, nY + nRow, nCode)
                    End If
                Next
            Next
        ElseIf m_oScreenBuffer IsNot Nothing Then
            SDscreens.screens(m_nCurrentScreen).PasteArea(m_oScreenBuffer, nX, nY)
        End If
        ' After a drop the screens are marked edited and the change is committed. The cursor is
        ' reset and the tool chosen in the options replaces Dragging.
        SDscreens.Edited = True
        CommitChange()
        lblScreen.Cursor = Cursors.Default
        RestoreMode()
    End Sub

    ''' <summary>
    ''' Sets the mode from the tool options.
    ''' </summary>
    Private Sub RestoreMode()
        ' The options are tested in a fixed order, and drawing characters is the fallback when no
        ' other option is checked.
        If optSelection.Checked Then
            bMode = Constants.DesignerMode.SelectMode
        ElseIf optRecolour.Checked Then
            bMode = Constants.DesignerMode.RecolourMode
        ElseIf optText.Checked Then
            bMode = Constants.DesignerMode.TextMode
        ElseIf optPath.Checked Then
            bMode = Constants.DesignerMode.PathMode
        ElseIf optLines.Checked Then
            bMode = Constants.DesignerMode.DrawModeLines
        ElseIf optBoxes.Checked Then
            bMode = Constants.DesignerMode.DrawModeBoxes
        Else
            bMode = Constants.DesignerMode.DrawModeChars
        End If
    End Sub

    Private Sub ClearSelection()
        ' All three selection stores are cleared together: the pixel rectangle used for painting,
        ' the cell rectangle, and the SDscreens copy that copy, cut and fill read.
        SelectRect = Rectangle.Empty
        SelectGridRect = Rectangle.Empty
        SDscreens.SelectionRect = Rectangle.Empty
    End Sub

    Private Sub lblScreen_MouseDown(sender As Object, e As MouseEventArgs) Handles lblScreen.MouseDown
        If SDscreens Is Nothing Then Exit Sub
        Dim pCell As Point = GetCell(e.X, e.Y)
        Dim oPath As cPath = SDscreens.screens(m_nCurrentScreen).m_oPath

        ' The pressed cell is recorded before the mode Select, whatever the mode and button.
        m_nLastMouseColX = pCell.X
        m_nLastMouseColY = pCell.Y

        Select Case bMode
            Case Constants.DesignerMode.DrawModeChars
                ' Only the left button draws. The change is committed on release in
                ' lblScreen_MouseUp.
                If e.Button = MouseButtons.Left Then PutChar(pCell.X, pCell.Y, m_nCurrentCharCode)

            Case Constants.DesignerMode.DrawModeLines
                If e.Button = MouseButtons.Left Then
                    ' The first left click stores the start cell. The second draws the line,
                    ' clears the flag and commits, so clicks alternate between start and end.
                    If m_bEndPoint = False Then
                        m_nStartX = pCell.X
                        m_nStartY = pCell.Y
                        m_bEndPoint = True
                    Else
                        m_nEndX = pCell.X
                        m_nEndY = pCell.Y
                        DrawCharLine(m_nStartX, m_nStartY, m_nEndX, m_nEndY)
                        m_bEndPoint = False
                        CommitChange()
                    End If
                End If

            ' Boxes and selection share the start cell on a left press. A right press in select
            ' mode opens CMSSelection inside the current selection and cmsSelectionMode outside
            ' it.
            Case Constants.DesignerMode.DrawModeBoxes, Constants.DesignerMode.SelectMode
                If e.Button = MouseButtons.Left Then
                    m_pStart = pCell
                ElseIf bMode = Constants.DesignerMode.SelectMode Then
                    If SDscreens.SelectionRect.Contains(pCell) Then
                        CMSSelection.Show(lblScreen, e.Location)
                    Else
                        cmsSelectionMode.Show(lblScreen, e.Location)
                    End If
                End If

            Case Constants.DesignerMode.RecolourMode
                If e.Button = MouseButtons.Left Then RecolourCell(pCell.X, pCell.Y)

            Case Constants.DesignerMode.TextMode
                nTextXLoc = pCell.X
                nTextYLoc = pCell.Y
                ' With the virtual keyboard option, the keyboard window is reused unless it has
                ' been disposed. Otherwise InputBox asks for text, and an empty answer adds
                ' nothing since AddText loops over no characters.
                If My.Settings.cfgDlgSDUseVKbd Then
                    If m_oScreenKbd Is Nothing OrElse m_oScreenKbd.IsDisposed Then
                        m_oScreenKbd = New frmTools
                        m_oScreenKbd.m_oScreenDesigner = Me
                    End If
                    m_oScreenKbd.Show()
                    If My.Settings.cfgSetFocusToVKbd Then m_oScreenKbd.Activate()
                Else
                    m_szAddTextString = InputBox("Text to add", My.Settings.cfgAppName)
                    AddText(m_szAddTextString)
                End If

            Case Constants.DesignerMode.PathMode
                ' In path mode only a press on an existing point acts. nPointIndex is passed to
                ' MouseOnPoint and used on release to move that point. A left press starts the
                ' move and any other button opens the point menu.
                If oPath.MouseOnPoint(e.X, e.Y, nPointIndex) Then
                    If e.Button = MouseButtons.Left Then
                        bMovingPoint = True
                    Else
                        ContextMenuStrip1.Show(lblScreen, e.Location)
                    End If
                End If

        End Select
        lblScreen.Refresh()
    End Sub

    Private Sub lblScreen_MouseUp(sender As Object, e As MouseEventArgs) Handles lblScreen.MouseUp
        If SDscreens Is Nothing Then Exit Sub
        Dim pCell As Point = GetCell(e.X, e.Y)
        Dim oPath As cPath = SDscreens.screens(m_nCurrentScreen).m_oPath

        ' The cell is computed first, but any button other than the left ends the handler.
        If e.Button <> MouseButtons.Left Then Exit Sub

        Select Case bMode
            ' Drawing and recolouring commit once on release, so a whole press-and-drag becomes
            ' one change.
            Case Constants.DesignerMode.DrawModeChars, Constants.DesignerMode.RecolourMode
                CommitChange()

            Case Constants.DesignerMode.DrawModeBoxes
                m_pEnd = pCell
                DrawCharBox(m_pStart, m_pEnd)
                CommitChange()

            Case Constants.DesignerMode.SelectMode
                m_pEnd = pCell
                ' Unlike DrawCharBox, the cell rectangle's right and bottom are one past the last
                ' cell. Dragging from (2,3) to (5,4) gives X 2, Y 3, W 4, H 2, which is (32, 48,
                ' 64, 32) in pixels at 16-pixel cells.
                SelectGridRect = Rectangle.FromLTRB(Math.Min(m_pStart.X, m_pEnd.X), Math.Min(m_pStart.Y, m_pEnd.Y), Math.Max(m_pStart.X, m_pEnd.X) + 1, Math.Max(m_pStart.Y, m_pEnd.Y) + 1)
                SelectRect = New Rectangle(CInt(SelectGridRect.X * dCharSizeX), CInt(SelectGridRect.Y * dCharSizeY), CInt(SelectGridRect.Width * dCharSizeX), CInt(SelectGridRect.Height * dCharSizeY))
                SDscreens.SelectionRect = SelectGridRect
                ShiftUpToolStripMenuItem.Enabled = True
                ShiftDownToolStripMenuItem.Enabled = True
                ShiftLeftToolStripMenuItem.Enabled = True
                ShiftRightToolStripMenuItem.Enabled = True

            Case Constants.DesignerMode.Dragging
                ' Dragging is entered by paste or scratchpad import, and the release drops the
                ' buffer at the cell under the mouse.
                DropBuffer(pCell.X, pCell.Y)

            Case Constants.DesignerMode.PathMode
                If bMovingPoint Then
                    ' On release the dragged point moves to the release position, otherwise a new
                    ' point is added there, both in label pixels. LastPoint is then refreshed from
                    ' the path.
                    oPath.SetPoint(nPointIndex, e.Location)
                    bMovingPoint = False
                Else
                    oPath.AddPoint(e.Location)
                End If
                oPath.LastPoint = oPath.GetLastPoint
                SDscreens.Edited = True
                UpdatePathMenu()
                CommitChange()
        End Select
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' A character dragged from the grids or the key map lands in the cell under the mouse; each
    ''' source has already made it the current character.
    ''' </summary>
    Private Sub lblScreen_DragDrop(sender As Object, e As DragEventArgs) Handles lblScreen.DragDrop
        If SDscreens Is Nothing Then Exit Sub
        ' Drag events give screen coordinates, so they are converted to the label's client area
        ' before finding the cell.
        Dim pPoint As Point = lblScreen.PointToClient(New Point(e.X, e.Y))
        Dim pCell As Point = GetCell(pPoint.X, pPoint.Y)
        PutChar(pCell.X, pCell.Y, m_nCurrentCharCode)
        CommitChange()
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Types a character at the text position, which then moves one cell on (to the next row at
    ''' the end of one). The text mode keyboard (frmTools) calls this.
    ''' </summary>
    Public Sub AddTextCharacter(ByVal nCharCode As Integer)
        If SDscreens Is Nothing Then Exit Sub
        Dim oScreen As CBMScreen = SDscreens.screens(m_nCurrentScreen)
        ' The text position advances and wraps. On a 40-column screen, x = 39 wraps to x = 0 on
        ' the next row, and past the last row it returns to row 0.
        PutChar(nTextXLoc, nTextYLoc, nCharCode)
        nTextXLoc += 1
        If nTextXLoc >= oScreen.ColCount Then
            nTextXLoc = 0
            nTextYLoc = If(nTextYLoc + 1 >= oScreen.RowCount, 0, nTextYLoc + 1)
        End If
        ' Each character is committed on its own, so AddText commits once per character it types.
        CommitChange()
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Types a text at the text position as screen codes. Character set 1 shows upper case only,
    ''' so the text is made upper case (m_bAddTextForceUpper); in set 2 the case of the letters is
    ''' swapped into PETSCII first.
    ''' </summary>
    Private Sub AddText(ByVal szText As String)
        ' The flag is read from the character set option on every call, so switching sets between
        ' calls takes effect at once.
        m_bAddTextForceUpper = optSet1.Checked
        For Each chText As Char In szText
            Dim nCode As Integer
            If m_bAddTextForceUpper Then
                ' In set 2, an upper case letter gains 128 and a lower case letter loses 32, so
                ' 'A' (65) gives 193 and 'a' (97) gives 65. Other characters keep their code.
                nCode = AscW(System.Char.ToUpper(chText))
            ElseIf System.Char.IsUpper(chText) Then
                nCode = AscW(chText) + 128
            ElseIf System.Char.IsLower(chText) Then
                nCode = AscW(chText) - 32
            Else
                nCode = AscW(chText)
            End If
            ' Masking with 255 keeps CByte from overflowing, so a character such as U+20AC becomes
            ' 172. The translated code then gets bit 7 set when Reversed is checked.
            nCode = TranslateCharacter(CByte(nCode And 255))
            If chkReverse.Checked Then nCode = nCode Or 128
            AddTextCharacter(nCode)
        Next
    End Sub

#End Region

#Region "Tools"

    Private Sub optDraw_CheckedChanged(sender As Object, e As EventArgs) Handles optDraw.CheckedChanged
        ' The draw option owns Panel1 and calls RestoreMode rather than setting one mode, because
        ' drawing covers characters, lines and boxes.
        Panel1.Enabled = optDraw.Checked
        If optDraw.Checked Then RestoreMode()
        lblScreen.Refresh()
    End Sub

    Private Sub optSelection_CheckedChanged(sender As Object, e As EventArgs) Handles optSelection.CheckedChanged
        ' Unchecking leaves bMode alone, since the newly checked option's handler sets it.
        ' Scratchpad import is offered only while selection is chosen.
        If optSelection.Checked Then bMode = Constants.DesignerMode.SelectMode
        ImportScratchpadToolStripMenuItem.Enabled = optSelection.Checked
        lblScreen.Refresh()
    End Sub

    Private Sub optRecolour_CheckedChanged(sender As Object, e As EventArgs) Handles optRecolour.CheckedChanged
        If optRecolour.Checked Then bMode = Constants.DesignerMode.RecolourMode
        lblScreen.Refresh()
    End Sub

    Private Sub optPath_CheckedChanged(sender As Object, e As EventArgs) Handles optPath.CheckedChanged
        If optPath.Checked Then bMode = Constants.DesignerMode.PathMode
        lblScreen.Refresh()
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        ' Changes made while loading, such as UpdateScreenInfo filling the box, are ignored here.
        If bLoading Or SDscreens Is Nothing Then Exit Sub
        SDscreens.screens(m_nCurrentScreen).Name = txtName.Text
        SDscreens.Edited = True
    End Sub

    ''' <summary>
    ''' Return takes the name and moves on to the screen.
    ''' </summary>
    Private Sub txtName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress stops the Enter key going further. The name is stored again but
            ' Edited is not set, since TextChanged has already done that.
            e.SuppressKeyPress = True
            SDscreens.screens(m_nCurrentScreen).Name = txtName.Text
            tbScreen.Focus()
        End If
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Value is set only inside Minimum and Maximum, since setting a TrackBar's Value outside
        ' that range throws.
        If tbScreen.Value < tbScreen.Maximum Then tbScreen.Value += 1
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        If tbScreen.Value > tbScreen.Minimum Then tbScreen.Value -= 1
    End Sub

    Private Sub ImportFromScratchpad()
        ' An 8 x 8 tile is filled from the scratchpad and Dragging is entered. The next left
        ' release drops it through DropBuffer.
        m_oTempTile = New cTile(8, 8)
        m_oTempTile.LoadScratchpad()
        bMode = Constants.DesignerMode.Dragging
        lblScreen.Cursor = Cursors.Cross
    End Sub

#End Region

#Region "Screens"

    Private Sub AddNewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewToolStripMenuItem.Click
        Dim nColour As Integer
        Dim nLuminance As Integer

        ' The current screen's name and colours are stored first. The new screen then gets the
        ' same colours, extended colours and size, and setting tbScreen.Value moves to it.
        SDscreens.screens(m_nCurrentScreen).Name = txtName.Text
        SaveScreenColoursForCurrentScreen()
        SaveECMScreenColoursForCurrentScreen()
        GetDrawColour(nColour, nLuminance)
        ' The number AddScreen returns is used as the new screen's index for the colours, the size
        ' and the trackbar.
        Dim nScreen As Integer = SDscreens.AddScreen(nColour, nLuminance)
        SaveScreenColours(SDscreens.screens(nScreen))
        SaveECMScreenColours(SDscreens.screens(nScreen))
        SDscreens.screens(nScreen).SetSize(SDscreens.screens(m_nCurrentScreen).ColCount, SDscreens.screens(m_nCurrentScreen).RowCount)
        tbScreen.Maximum = SDscreens.Count
        tbScreen.Value = nScreen
    End Sub

    ''' <summary>
    ''' Removes the current screen; the last one left is only cleared.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        ' The last remaining screen is cleared instead of removed, so the collection always keeps
        ' at least one screen.
        If SDscreens.Count = 1 Then
            ClearToolStripMenuItem_Click(sender, e)
            Exit Sub
        End If
        SDscreens.RemoveScreen(m_nCurrentScreen)
        ' After removing the highest-numbered screen, the current index is clamped to the new
        ' count, so deleting screen 3 of 3 shows screen 2.
        m_nCurrentScreen = Math.Min(m_nCurrentScreen, SDscreens.Count)
        UpdateScreenInfo()
        SizeScreenArea()
        tbScreen.Maximum = SDscreens.Count
        tbScreen.Value = m_nCurrentScreen
        ' The undo history is emptied, then CommitChange runs with the reduced set of screens.
        m_oUndoStack.Clear()
        CommitChange()
        lblScreen.Refresh()
    End Sub

    Private Sub DeleteAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllToolStripMenuItem.Click
        ' Only Yes goes on; No and closing the box leave everything unchanged.
        If MessageBox.Show("Delete all screens?", My.Settings.cfgAppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If
        Dim nColour As Integer
        Dim nLuminance As Integer
        ' The drawing colour is read before RemoveAll, and the single new screen takes the current
        ' swatch and extended colours.
        GetDrawColour(nColour, nLuminance)
        SDscreens.RemoveAll()
        SDscreens.AddScreen(nColour, nLuminance)
        m_nCurrentScreen = 1
        SaveScreenColoursForCurrentScreen()
        SaveECMScreenColoursForCurrentScreen()
        ClearSelection()
        UpdateScreenInfo()
        SizeScreenArea()
        tbScreen.Maximum = 1
        tbScreen.Value = 1
        m_oUndoStack.Clear()
        CommitChange()
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the whole screen, whatever is selected.
    ''' </summary>
    Private Sub FillToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FillToolStripMenuItem.Click
        ' The selection is emptied before the shared fill handler runs, which already sets Edited;
        ' this handler adds the commit.
        ClearSelection()
        FillToolStripMenuItem1_Click_1(sender, e)
        CommitChange()
    End Sub

    ''' <summary>
    ''' Clears the whole screen, whatever is selected.
    ''' </summary>
    Private Sub ClearToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem.Click
        ' The selection is emptied first. The shared clear handler already commits, and Edited is
        ' set here as well.
        ClearSelection()
        ClearToolStripMenuItem1_Click(sender, e)
        SDscreens.Edited = True
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click, CopyToolStripMenuItem1.Click
        ' An empty selection copies nothing and leaves any earlier buffer in place.
        If SDscreens.SelectionRect.IsEmpty Then Exit Sub
        m_oScreenBuffer = SDscreens.screens(m_nCurrentScreen).CopyArea(SDscreens.GetArea(m_nCurrentScreen))
    End Sub

    Private Sub CutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CutToolStripMenuItem.Click, CutToolStripMenuItem1.Click
        If SDscreens.SelectionRect.IsEmpty Then Exit Sub
        CopyToolStripMenuItem_Click(sender, e)
        ' Cut clears with the same colours as the Clear menu: [11] for the characters and [00] for
        ' the background, each with its luminance.
        SDscreens.Clear(m_nCurrentScreen, m_n11MCol3, m_n11MCol3Luminance, m_n00BackgroundColour, m_n00BackgroundLuminance)
        CommitChange()
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' The copied cells are put down where the screen is next clicked.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click, PasteToolStripMenuItem1.Click
        If m_oScreenBuffer Is Nothing Then Exit Sub
        ' The scratchpad tile is dropped so DropBuffer takes the paste buffer branch on the next
        ' left release.
        m_oTempTile = Nothing
        bMode = Constants.DesignerMode.Dragging
        lblScreen.Cursor = Cursors.Cross
    End Sub

#End Region

#Region "Path"

    ''' <summary>
    ''' Draws the path segment from point nPoint to the next as characters (the current one), in
    ''' the cells the segment crosses within nCols x nRows.
    ''' </summary>
    Private Sub GeneratePathAsChars(ByVal nPoint As Integer, ByVal nCols As Integer, ByVal nRows As Integer)
        Dim oPath As cPath = SDscreens.screens(m_nCurrentScreen).m_oPath
        ' The segment needs point nPoint + 1 to exist. The cells are stepped one pixel at a time
        ' along the angle, with y decreasing as the sine grows.
        Dim ptStart As Point = oPath.GetPoint(nPoint)
        Dim ptEnd As Point = oPath.GetPoint(nPoint + 1)
        Dim nLength As Integer
        Dim dAngle As Double = GetLineParams(ptStart, ptEnd, nLength)

        ' When GetLineParams returns 1000, nLength is forced to 0, so only the start point's cell
        ' is written.
        If dAngle = 1000 Then nLength = 0
        For nStep As Integer = 0 To nLength
            ' A start of (40, 20) at angle 0 with a length of 32 and 16-pixel cells covers x 40 to
            ' 72, which is columns 2 to 4 on row 1.
            Dim nX As Integer = CInt(Int((ptStart.X + nStep * Math.Cos(dAngle)) / dCharSizeX))
            Dim nY As Integer = CInt(Int((ptStart.Y - nStep * Math.Sin(dAngle)) / dCharSizeY))
            ' Cells outside nCols by nRows are skipped, so a path running off the screen writes
            ' nothing there.
            If nX >= 0 And nY >= 0 And nX < nCols And nY < nRows Then
                PutChar(nX, nY, m_nCurrentCharCode)
            End If
        Next
    End Sub

    Private Sub PathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PathToolStripMenuItem.Click
        ' The path's visibility flag and its menu check mark are toggled together before
        ' repainting.
        m_bShowPath = Not m_bShowPath
        PathToolStripMenuItem.Checked = m_bShowPath
        lblScreen.Refresh()
    End Sub

    Private Sub ShowOrderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowOrderToolStripMenuItem.Click
        m_bShowNodeOrder = Not m_bShowNodeOrder
        ShowOrderToolStripMenuItem.Checked = m_bShowNodeOrder
        lblScreen.Refresh()
    End Sub

    Private Sub SubdivideToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubdivideToolStripMenuItem.Click
        Dim oPath As cPath = SDscreens.screens(m_nCurrentScreen).m_oPath
        ' Fewer than two points have no segment to subdivide. LastPoint is refreshed after the
        ' points change.
        If oPath.PointCount < 2 Then Exit Sub
        SubdividePath().Copy(oPath)
        oPath.LastPoint = oPath.GetLastPoint
        SDscreens.Edited = True
        CommitChange()
        lblScreen.Refresh()
    End Sub

    Private Sub ClearToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem2.Click
        ' Clearing the path also updates the path menu and records an undo step.
        SDscreens.screens(m_nCurrentScreen).m_oPath.Clear()
        SDscreens.Edited = True
        UpdatePathMenu()
        CommitChange()
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Makes the path the curve of a function of x (dlgFunction): one point for each step of x
    ''' from the start to the end value, in pixels.
    ''' </summary>
    Private Sub UseFunctionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UseFunctionToolStripMenuItem.Click
        Dim dlg As New dlgFunction
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim oPath As cPath = SDscreens.screens(m_nCurrentScreen).m_oPath
        ' The start value is read directly from the settings. The end and step go through Val, so
        ' text that is not a number gives 0, and the step is raised to at least 1. From 0 to 300
        ' in steps of 10 gives 31 points.
        Dim nFrom As Integer = My.Settings.cfgpgXFrom
        Dim nTo As Integer = CInt(Val(My.Settings.cfgpgXTo))
        Dim nStep As Integer = Math.Max(1, CInt(Val(My.Settings.cfgpgXStep)))
        Dim mp As New MathParserNet.Parser()

        oPath.Clear()
        Try
            For nX As Integer = nFrom To nTo Step nStep
                ' x is added before and removed after each evaluation, so the parser holds exactly
                ' one x each time. The result is rounded to an integer y.
                mp.AddVariable("x", nX)
                oPath.AddPoint(New Point(nX, mp.SimplifyInt(dlg.m_szFunction, MathParserNet.Parser.RoundingMethods.Round)))
                mp.RemoveVariable("x")
            Next
        Catch ex As Exception
            ' On a parse error the loop stops, but the points added before the error stay in the
            ' path.
            MessageBox.Show("Function is badly formed", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' LastPoint is updated only when at least one point was made.
        If oPath.PointCount > 0 Then oPath.LastPoint = oPath.GetLastPoint
        SDscreens.Edited = True
        UpdatePathMenu()
        CommitChange()
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the points of the path, in screen pixels, as BASIC DATA lines (the point count, then
    ''' x,y pairs) or as assembler data (a count byte, x words, y bytes), into a new source file.
    ''' </summary>
    Private Sub GenerateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerateToolStripMenuItem.Click
        Dim lPoints As List(Of Point) = SDscreens.screens(m_nCurrentScreen).m_oPath.GetPoints()
        ' A path needs at least two points to be written.
        If lPoints.Count < 2 Then Exit Sub

        Dim nResult As DialogResult = MessageBox.Show("Generate the path as BASIC DATA statements? (No generates assembler data.)", My.Settings.cfgAppName,
                                                      MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        If nResult = DialogResult.Cancel Then Exit Sub

        Dim szName As String = "path" & m_nCurrentScreen.ToString
        Dim sbCode As New System.Text.StringBuilder
        Dim lX As New List(Of String)
        Dim lY As New List(Of String)
        For Each oPoint As Point In lPoints
            ' Label pixels are scaled back to machine pixels: x = 100 with 16-pixel cells gives
            ' 50. CInt rounds halves to even, so 25 gives 12.5, which becomes 12.
            lX.Add(CInt(oPoint.X * 8 / dCharSizeX).ToString)
            lY.Add(CInt(oPoint.Y * 8 / dCharSizeY).ToString)
        Next

        If nResult = DialogResult.Yes Then
            Dim nLine As Integer = CInt(Val(My.Settings.cfgGenBasicLineStart))
            Dim nInc As Integer = CInt(Val(My.Settings.cfgGenBasicLineInc))
            ' Zero or non-numeric settings fall back to 10. With start 100 and step 10, three
            ' points give a count line at 100 and point lines at 110, 120 and 130.
            If nLine = 0 Then nLine = 10
            If nInc = 0 Then nInc = 10
            sbCode.Append(nLine.ToString & " DATA " & lPoints.Count.ToString & vbCrLf)
            For nIndex As Integer = 0 To lPoints.Count - 1
                nLine += nInc
                sbCode.Append(nLine.ToString & " DATA " & lX(nIndex) & "," & lY(nIndex) & vbCrLf)
            Next
            FileEventHandler.NewBASICSource(szName & ".bas", sbCode.ToString, My.Settings.cfgAutoAddFilesToProject)
        Else
            sbCode.Append("; path of screen " & m_nCurrentScreen.ToString & ": " & SDscreens.screens(m_nCurrentScreen).Name & vbCrLf)
            ' The labels share the prefix path plus the screen number, for example path2count,
            ' path2x and path2y.
            sbCode.Append(szName & "count" & vbCrLf & "        byte " & lPoints.Count.ToString & vbCrLf)
            sbCode.Append(szName & "x" & vbCrLf)
            ' The x words and the y bytes are each written eight values to a line, and the last
            ' line may be shorter.
            For nIndex As Integer = 0 To lX.Count - 1 Step 8
                sbCode.Append("        word " & String.Join(",", lX.Skip(nIndex).Take(8)) & vbCrLf)
            Next
            sbCode.Append(szName & "y" & vbCrLf)
            For nIndex As Integer = 0 To lY.Count - 1 Step 8
                sbCode.Append("        byte " & String.Join(",", lY.Skip(nIndex).Take(8)) & vbCrLf)
            Next
            FileEventHandler.NewAssemblySource(szName & ".asm", sbCode.ToString, My.Settings.cfgAutoAddFilesToProject)
        End If
    End Sub

#End Region

#Region "File"

    ''' <summary>
    ''' Saves the screens to the editor's file, asking for a name the first time; a new file is
    ''' added to the project.
    ''' </summary>
    Private Sub SaveEditor()
        Dim bNewFile As Boolean = False

        ' The current name, colours and character set path are stored before saving, so edits
        ' since the last screen switch are included.
        SDscreens.screens(m_nCurrentScreen).Name = txtName.Text
        SaveScreenColoursForCurrentScreen()
        SaveECMScreenColoursForCurrentScreen()
        If m_oCharSet.m_szLoadedFile <> "" Then SDscreens.CharSetFile = m_oCharSet.m_szLoadedFile

        ' Cancelling the dialog leaves m_szFileName empty and saves nothing.
        If m_szFileName = "" Then
            Dim dlg As New SaveFileDialog
            dlg.InitialDirectory = frmMain.m_project.Location
            dlg.Filter = "Screen Designs (*.sdd)|*.sdd"
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            m_szFileName = dlg.FileName
            bNewFile = True
        End If

        Try
            ' On a save error the title and the project are left unchanged.
            SDscreens.Save(m_szFileName)
        Catch ex As Exception
            MessageBox.Show("Unable to save " & m_szFileName & ": " & ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Text = "Screen Editor [" & Path.GetFileName(m_szFileName) & "]"

        ' Only a file named in this call is added, and only while a project is loaded.
        If bNewFile And frmMain.m_project.ProjectLoaded Then
            frmMain.m_project.AddFile(m_szFileName, frmMain.m_project.Location, Constants.sourceFileType.ScreenDesignerData)
            frmMain.m_project.ShowInProjectTree()
        End If
    End Sub

    Private Sub ExToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExToolStripMenuItem.Click
        Close()
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Help.ShowHelp(Me, My.Settings.cfgHelpFile, HelpNavigator.TableOfContents)
    End Sub

    Private Sub LoadCharacterSetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadCharacterSetToolStripMenuItem.Click
        ' The file path is recorded and the grids and screen refreshed only when
        ' LoadCharSetFromXML returns True.
        If m_oCharSet.LoadCharSetFromXML() Then
            If m_oCharSet.m_szLoadedFile <> "" Then SDscreens.CharSetFile = m_oCharSet.m_szLoadedFile
            SDscreens.Edited = True
            RefreshDGChars(False)
            pbKeyMap.Refresh()
            lblScreen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The data of screens nStart to nEnd of a screen designer file as Kick Assembler .byte lines,
    ''' one line a row, for .incbin: the codes in szChars and the colour bytes in szColours. With
    ''' GroupData each screen is run-length packed as its run lengths (ending with 0) followed by
    ''' the run values; with InterleaveData as length, value pairs ending with a 0 length.
    ''' </summary>
    Public Sub GetIncBinData(ByVal szFilename As String, ByVal nStart As Integer, ByVal nEnd As Integer, ByRef szChars As String, ByRef szColours As String,
                             ByVal oRLEOptions As cGenerator.GenOptions, ByVal oGenOption As ScreenDataGenOptions)
        ' The screens are loaded into a separate 40 x 25 collection, so the editor's own screens
        ' are not touched. A name that is not found as given is retried relative to the project
        ' location.
        Dim oScreens As New cScreens(40, 25)
        Dim sbChars As New System.Text.StringBuilder
        Dim sbColours As New System.Text.StringBuilder

        If Not File.Exists(szFilename) Then szFilename = frmMain.m_project.Location & szFilename
        oScreens.Load(szFilename)

        ' The range is clamped to the file's screen count. A start beyond the count runs no
        ' screens and returns empty strings.
        For nScreen As Integer = nStart To Math.Min(nEnd, oScreens.Count)
            Dim oScreen As CBMScreen = oScreens.screens(nScreen)
            sbChars.Append("// screen " & nScreen.ToString & " characters: " & oScreen.Name & vbCrLf)
            sbColours.Append("// screen " & nScreen.ToString & " colours: " & oScreen.Name & vbCrLf)
            ' Unpacked data is written ColCount bytes to a line, so each screen row is one line;
            ' packed data switches to 16 bytes a line.
            AppendIncBinBytes(sbChars, cGenerator.GetCharacters(oScreen), oScreen.ColCount, oRLEOptions)
            AppendIncBinBytes(sbColours, cGenerator.GetColours(oScreen, cGenerator.GetColumnMode(oScreen)), oScreen.ColCount, oRLEOptions)
        Next
        szChars = sbChars.ToString
        szColours = sbColours.ToString
    End Sub

    Private Sub AppendIncBinBytes(ByVal sb As System.Text.StringBuilder, ByVal lData As List(Of Byte), ByVal nPerLine As Integer, ByVal oRLEOptions As cGenerator.GenOptions)
        ' Runs of equal bytes are counted up to 255. The data 32, 32, 32, 1 gives counts 3, 1 and
        ' values 32, 1. GroupData then emits 3, 1, 0, 32, 1, and interleaving emits 3, 32, 1, 1,
        ' 0. A run of 300 becomes 255 and 45.
        If oRLEOptions <> cGenerator.GenOptions.None Then
            Dim lCounts As New List(Of Byte)
            Dim lValues As New List(Of Byte)
            Dim nIndex As Integer = 0
            Do While nIndex < lData.Count
                Dim nCount As Integer = 1
                Do While nIndex + nCount < lData.Count AndAlso lData(nIndex + nCount) = lData(nIndex) AndAlso nCount < 255
                    nCount += 1
                Loop
                lCounts.Add(CByte(nCount))
                lValues.Add(lData(nIndex))
                nIndex += nCount
            Loop
            lData = New List(Of Byte)
            If oRLEOptions = cGenerator.GenOptions.GroupData Then
                lData.AddRange(lCounts)
                lData.Add(0)
                lData.AddRange(lValues)
            Else
                For nRun As Integer = 0 To lCounts.Count - 1
                    lData.Add(lCounts(nRun))
                    lData.Add(lValues(nRun))
                Next
                lData.Add(0)
            End If
            nPerLine = 16
        End If
        For nIndex As Integer = 0 To lData.Count - 1 Step nPerLine
            ' Each byte is written as "$" and two upper case hex digits, so 10 becomes $0A, and
            ' the last line may be shorter.
            sb.Append(".byte " & String.Join(",", lData.Skip(nIndex).Take(nPerLine).Select(Function(by) "$" & by.ToString("X2"))) & vbCrLf)
        Next
    End Sub

#End Region

End Class
