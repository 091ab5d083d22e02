' Keeps the screen designer form in step with edits made elsewhere, and handles its smaller menus
' and controls: copying edited glyphs into the character set, resizing the current screen, loading
' a stencil image, raw export, colour tooltips and the path, column and layout options. Most
' handlers act on the current screen, SDscreens.screens(m_nCurrentScreen), and repaint lblScreen
' afterwards. Handlers that change screen data also call CommitChange. Sprite placement turns a
' sprite render into a mouse cursor by writing a .cur image into memory. The character and
' quick-select grids feed m_nCurrentCharCode by parsing the leading number of a cell's text.
Imports System.Runtime.InteropServices
Partial Public Class frmScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies all eight row bytes of the edited buffer into character nCharCode of m_oCharSet. It
    ''' then refreshes the character grid and repaints the screen label so the changed glyph appears
    ''' at once.
    ''' </summary>
    Public Sub UpdateCharFromCharEditor(nCharCode As Integer, oCharBuffer As CCharacter)

        For iRow As Integer = 0 To 7
            m_oCharSet.SetCharData(nCharCode, iRow, oCharBuffer.GetCharData(iRow))

        Next
        RefreshDGChars(False)
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Builds a cursor from the bitmap, with the hotspot at the top-left pixel: the bitmap is
    ''' written as a one-image .cur stream (32 bit colour, transparent pixels masked out), which
    ''' Cursor reads.
    ''' </summary>
    Public Function CreateCursor(bmp As Bitmap) As Cursor

        Dim nWidth As Integer = bmp.Width
        Dim nHeight As Integer = bmp.Height
        ' Each mask row holds one bit per pixel and is padded to a multiple of four bytes. For
        ' example, a width of 48 gives (48 + 31) \ 32 = 1, times 4 = 4 bytes per row.
        Dim nMaskStride As Integer = ((nWidth + 31) \ 32) * 4
        ' Header, colour data and mask together. For a 48 x 42 sprite this is 40 + 8064 + 168 =
        ' 8272 bytes.
        Dim nImageSize As Integer = 40 + nWidth * nHeight * 4 + nMaskStride * nHeight
        Dim oStream As New IO.MemoryStream
        Dim oWriter As New IO.BinaryWriter(oStream)

        ' Cursor directory: one cursor image, hotspot (0, 0).
        oWriter.Write(CShort(0))
        ' Type 2 marks a cursor resource (1 would be an icon), and the count of 1 says one
        ' directory entry follows.
        oWriter.Write(CShort(2))
        oWriter.Write(CShort(1))
        ' Width and height are single bytes; a value of 256 wraps to 0, which the format reads as
        ' 256.
        oWriter.Write(CByte(nWidth And 255))
        oWriter.Write(CByte(nHeight And 255))
        ' Colour count 0 (no palette, since the pixels are 32 bit) and a reserved zero byte.
        oWriter.Write(CByte(0))
        oWriter.Write(CByte(0))
        ' In a cursor entry these two shorts are the hotspot x and y, so the click point is the
        ' top-left pixel.
        oWriter.Write(CShort(0))
        oWriter.Write(CShort(0))
        oWriter.Write(nImageSize)
        ' Offset of the image data: a 6-byte header plus one 16-byte entry gives 22.
        oWriter.Write(22)

        ' Bitmap header: the height counts the colour rows and the mask rows.
        oWriter.Write(40)
        oWriter.Write(nWidth)
        oWriter.Write(nHeight * 2)
        ' One plane, 32 bits per pixel.
        oWriter.Write(CShort(1))
        oWriter.Write(CShort(32))
        ' Compression 0 means uncompressed pixel data; the following value is the size of colour
        ' data plus mask.
        oWriter.Write(0)
        oWriter.Write(nImageSize - 40)
        ' Resolution and palette fields are left at zero, since a 32-bit image needs no colour
        ' table.
        oWriter.Write(0)
        oWriter.Write(0)
        oWriter.Write(0)
        oWriter.Write(0)

        ' Rows run bottom-up; a mask bit of 1 leaves the screen showing through.
        For nY As Integer = nHeight - 1 To 0 Step -1
            For nX As Integer = 0 To nWidth - 1
                ' ToArgb written little-endian lays the bytes out as blue, green, red, alpha,
                ' which is the 32-bit pixel order. Width times four is already a multiple of four,
                ' so colour rows need no padding.
                oWriter.Write(bmp.GetPixel(nX, nY).ToArgb())
            Next
        Next
        For nY As Integer = nHeight - 1 To 0 Step -1
            ' A fresh zeroed row for each line, so only pixels with alpha exactly 0 set bits;
            ' partly transparent pixels stay opaque in the mask.
            Dim byMask(nMaskStride - 1) As Byte
            For nX As Integer = 0 To nWidth - 1
                If bmp.GetPixel(nX, nY).A = 0 Then
                    ' The leftmost pixel of each byte is its high bit. For example, nX = 10 lands
                    ' in byte 1 with bit value 128 >> 2 = 32.
                    byMask(nX \ 8) = byMask(nX \ 8) Or CByte(128 >> (nX Mod 8))
                End If
            Next
            oWriter.Write(byMask)
        Next
        oWriter.Flush()
        ' Rewinds the stream so the Cursor constructor reads the image from its first byte.
        oStream.Position = 0

        Return New Cursor(oStream)

    End Function

    ''' <summary>
    ''' Returns 0 when no sprite set is loaded instead of failing on a Nothing reference.
    ''' </summary>
    Public Function GetSpriteCount() As Integer
        If m_oSprites Is Nothing Then
            Return 0
        Else
            Return m_oSprites.Count
        End If
    End Function

    ''' <summary>
    ''' Makes the mouse cursor over the screen label show sprite nSpriteNo at its chosen expansion,
    ''' so it can be placed by clicking at the top-left. nSpriteNo must be a valid index into
    ''' m_cSprites. Nothing changes when no sprites are loaded.
    ''' </summary>
    Public Sub SetSprite(nSpriteNo As Integer, bExpandX As Boolean, bExpandY As Boolean)

        Dim bmpCursor As Bitmap

        If m_oSprites IsNot Nothing Then

            If bExpandX And Not bExpandY Then
                bmpCursor = New Bitmap(96, 42, Imaging.PixelFormat.Format32bppPArgb)
                ' The cursor is built from the bitmap RenderTransparent returns. Each branch
                ' passes the two expand flags straight through.
                bmpCursor = m_oSprites.m_cSprites(nSpriteNo).RenderTransparent(True, False)
            ElseIf Not bExpandX And bExpandY Then
                bmpCursor = New Bitmap(48, 84, Imaging.PixelFormat.Format32bppPArgb)
                bmpCursor = m_oSprites.m_cSprites(nSpriteNo).RenderTransparent(False, True)
            ElseIf bExpandX And bExpandY Then
                bmpCursor = New Bitmap(96, 84, Imaging.PixelFormat.Format32bppPArgb)
                bmpCursor = m_oSprites.m_cSprites(nSpriteNo).RenderTransparent(True, True)
            ElseIf Not bExpandX And Not bExpandY Then
                bmpCursor = New Bitmap(48, 42, Imaging.PixelFormat.Format32bppPArgb)
                bmpCursor = m_oSprites.m_cSprites(nSpriteNo).RenderTransparent(False, False)
            End If

            lblScreen.Cursor = CreateCursor(bmpCursor)

        End If

    End Sub

    ''' <summary>
    ''' Opens the size dialog seeded with the current screen's rows and columns. m_bResizing stays
    ''' True through the dialog and the update, and is cleared whether the dialog is accepted or
    ''' cancelled.
    ''' </summary>
    Private Sub SetSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetSizeToolStripMenuItem.Click

        Dim dlg As New dlgScreenSize

        dlg.m_nRows = SDscreens.screens(m_nCurrentScreen).RowCount
        dlg.m_nCols = SDscreens.screens(m_nCurrentScreen).ColCount

        m_bResizing = True

        If dlg.ShowDialog() = vbOK Then

            SDscreens.screens(m_nCurrentScreen).RowCount = dlg.m_nRows
            SDscreens.screens(m_nCurrentScreen).ColCount = dlg.m_nCols
            ' The form-wide column and row counts are kept equal to the new screen size so drawing
            ' uses the same dimensions.
            nDrawColumns = dlg.m_nCols
            nColumns = dlg.m_nCols
            nRows = dlg.m_nRows

            ' Called after RowCount and ColCount are set, so the screen's own data is resized
            ' before the label is resized from those counts.
            SDscreens.screens(m_nCurrentScreen).SetSize(dlg.m_nCols, dlg.m_nRows)

            UpdateScreenSize()

            SDscreens.Edited = True

        End If

        m_bResizing = False

    End Sub

    ''' <summary>
    ''' Only VIC20 and PET targets resize the screen label. For any other target
    ''' the label keeps its size, and only the border is recalculated from it.
    ''' </summary>
    Private Sub UpdateScreenSize()

        With frmMain.m_project

            Select Case .TargetMachineType

                Case Constants.targetMachine.VIC20, Constants.targetMachine.PETBV2, Constants.targetMachine.PETBV4

                    lblScreen.Height = SDscreens.screens(m_nCurrentScreen).RowCount * dCharSizeY + 1 + m_nScreenYAdjust
                    lblScreen.Width = SDscreens.screens(m_nCurrentScreen).ColCount * dCharSizeX + m_nScreenXAdjust
                    lblScreen.BackColor = GetColour()

                    ' Screens of more than 22 rows make the form follow the label height plus 250
                    ' pixels; smaller ones use a fixed height of 822.
                    If SDscreens.screens(m_nCurrentScreen).RowCount > 22 Then
                        Me.Height = lblScreen.Height + 250
                    Else
                        Me.Height = 822
                    End If

                    ' From 22 columns up, the form width follows the label's right edge plus 110
                    ' pixels; narrower screens get a fixed 1060.
                    If SDscreens.screens(m_nCurrentScreen).ColCount >= 22 Then
                        Me.Width = lblScreen.Left + lblScreen.Width + 30 + 80       'attempt to adjust form width to correct width when screen is wider than 22 chars
                    Else
                        Me.Width = 1060
                    End If
                    ' screenWidth and screenHeight are updated only for these targets; other
                    ' targets keep their earlier values.
                    screenWidth = lblScreen.Width
                    screenHeight = lblScreen.Height

            End Select

        End With
        ' The border is 80 pixels larger than the screen label in each direction, for every
        ' target.
        lblBorder.Width = lblScreen.Width + 80
        lblBorder.Height = lblScreen.Height + 80
        ' The colour boxes go under the border, and the form must still hold every group.
        SizeScreenArea()

    End Sub

    Private Sub frmScreenDesigner_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    ''' <summary>
    ''' Switches the current screen to single colour, then repaints and records the change. The
    ''' multicolour handler below does the same with True.
    ''' </summary>
    Private Sub ToSingleColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToSingleColourToolStripMenuItem.Click
        SDscreens.SetGraphicMode(m_nCurrentScreen, False)
        lblScreen.Refresh()
        CommitChange()

    End Sub

    Private Sub ToMulticolourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToMulticolourToolStripMenuItem.Click
        SDscreens.SetGraphicMode(m_nCurrentScreen, True)
        lblScreen.Refresh()
        CommitChange()
    End Sub

    Private Sub Key1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Key1ToolStripMenuItem.Click
        ' Each Key item stores the character selected in dgChars into quick-select slot 0 to 8
        ' (Key1 is slot 0). At least one grid row must be selected.
        RefreshDGQuickSelect(0, dgChars.SelectedRows(0).Cells(0).Value)
    End Sub

    Private Sub Key2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Key2ToolStripMenuItem.Click
        RefreshDGQuickSelect(1, dgChars.SelectedRows(0).Cells(0).Value)
    End Sub

    Private Sub Key3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Key3ToolStripMenuItem.Click
        RefreshDGQuickSelect(2, dgChars.SelectedRows(0).Cells(0).Value)
    End Sub

    Private Sub Key4ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Key4ToolStripMenuItem.Click
        RefreshDGQuickSelect(3, dgChars.SelectedRows(0).Cells(0).Value)
    End Sub

    Private Sub Key5ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Key5ToolStripMenuItem.Click
        RefreshDGQuickSelect(4, dgChars.SelectedRows(0).Cells(0).Value)
    End Sub

    Private Sub Key6ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Key6ToolStripMenuItem.Click
        RefreshDGQuickSelect(5, dgChars.SelectedRows(0).Cells(0).Value)
    End Sub

    Private Sub Key7ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Key7ToolStripMenuItem.Click
        RefreshDGQuickSelect(6, dgChars.SelectedRows(0).Cells(0).Value)
    End Sub

    Private Sub Key8ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Key8ToolStripMenuItem.Click
        RefreshDGQuickSelect(7, dgChars.SelectedRows(0).Cells(0).Value)
    End Sub

    Private Sub Key9ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Key9ToolStripMenuItem.Click
        RefreshDGQuickSelect(8, dgChars.SelectedRows(0).Cells(0).Value)
    End Sub

    ''' <summary>
    ''' Selects the pressed quick-select row and takes the current character code from the number
    ''' before the first space in its second cell. For example, text starting "12 " gives 12.
    ''' Convert.ToUInt32 throws if that part is not a number.
    ''' </summary>
    Private Sub dgQuickSelect_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgQuickSelect.CellMouseDown

        Dim nRow As Integer = e.RowIndex

        ' Header presses report row -1, so selection and the code update are skipped; the drag
        ' still starts, carrying -1.
        If nRow >= 0 Then
            dgQuickSelect.Rows(nRow).Selected = True
            Dim szParts As String() = dgQuickSelect.SelectedCells(1).Value.split(" ")
            m_nCurrentCharCode = Convert.ToUInt32(szParts(0))
        End If

        dgQuickSelect.DoDragDrop(nRow, DragDropEffects.Copy)
    End Sub

    Private Sub tbChars_TabIndexChanged(sender As Object, e As EventArgs) Handles tbChars.TabIndexChanged

    End Sub

    ''' <summary>
    ''' Re-reads the current character code from the grid on the newly selected tab. Tab 1 leaves it
    ''' unchanged. Tab 2 is read only when a quick-select row is selected, while tab 0 expects a
    ''' selected cell in dgChars.
    ''' </summary>
    Private Sub tbChars_Selected(sender As Object, e As TabControlEventArgs) Handles tbChars.Selected

        Trace.WriteLine("Tab " & tbChars.SelectedIndex.ToString())
        Select Case tbChars.SelectedIndex

            Case 0
                Dim szParts As String() = dgChars.SelectedCells(0).Value.split(" ")
                m_nCurrentCharCode = Convert.ToUInt32(szParts(0))

            Case 1

            Case 2
                If dgQuickSelect.SelectedRows.Count > 0 Then
                    Dim szParts As String() = dgQuickSelect.SelectedCells(1).Value.split(" ")
                    m_nCurrentCharCode = Convert.ToUInt32(szParts(0))
                End If

        End Select

    End Sub

    Private Sub ShowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowToolStripMenuItem.Click

        ' The menu check is toggled first and then copied into m_bShowStencil, so the two always
        ' agree after a click.
        ShowToolStripMenuItem.Checked = Not ShowToolStripMenuItem.Checked
        m_bShowStencil = ShowToolStripMenuItem.Checked

        If m_bShowStencil Then
            lblScreen.Image = m_bmpStencil
        Else
            lblScreen.Image = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Loads an image file as the stencil shown over the screen and turns the Show item on and
    ''' checked. Any exception in the dialog or the load is caught silently, leaving the previous
    ''' stencil in place.
    ''' </summary>
    Private Sub LoadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadToolStripMenuItem.Click

        Dim dgOpen As New OpenFileDialog

        Try
            dgOpen.InitialDirectory = frmMain.m_project.Location

            dgOpen.Filter = "Bitmap files (*.bmp)|*.bmp|GIF files (*.gif)|*.gif|JPEG files (*.jpg)|*.jpg|" &
                        "PNG files (*.png)|*.png|TIFF files (*.tiff)|*.tiff"

            If dgOpen.ShowDialog() = DialogResult.OK Then

                m_bmpStencil = New Bitmap(dgOpen.FileName)
                lblScreen.Image = m_bmpStencil
                m_bShowStencil = True
                m_szStencil = dgOpen.FileName
                ShowToolStripMenuItem.Enabled = True
                ShowToolStripMenuItem.Checked = True

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ExportRawToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportRawToolStripMenuItem.Click

        ' The dialog gets the screen count and is seeded with the form's screen and colour base
        ' addresses. The generator then writes the two files for the screens chosen in the dialog.
        Dim dlg As dlgGenRaw = New dlgGenRaw(SDscreens.Count())

        dlg.m_nScreenAddress = m_nBaseAddress
        dlg.m_nColourAddress = m_nColourAddress

        If dlg.ShowDialog() = DialogResult.OK Then
            Dim oGenerator As cGenerator = New cGenerator(SDscreens)
            oGenerator.CreateRawOutput(dlg.m_nScreenAddress, dlg.m_nColourAddress, dlg.m_szScreenDataFileName, dlg.m_szScreenColourFileName, dlg.Screenlist)
        End If

    End Sub

    ''' <summary>
    ''' Each colour box sets its tooltip from its own colour index when hovered, so the text follows
    ''' later colour changes.
    ''' </summary>
    Private Sub pbColour00_MouseHover(sender As Object, e As EventArgs) Handles pbColour00.MouseHover
        ToolTip1.SetToolTip(pbColour00, GetColourInfo(m_n00BackgroundColour))
    End Sub

    Private Sub pbColour10_MouseHover(sender As Object, e As EventArgs) Handles pbColour10.MouseHover
        ToolTip1.SetToolTip(pbColour10, GetColourInfo(m_n10BK2))
    End Sub

    Private Sub pbColour01_MouseHover(sender As Object, e As EventArgs) Handles pbColour01.MouseHover
        ToolTip1.SetToolTip(pbColour01, GetColourInfo(m_n01BK1))
    End Sub

    Private Sub pbColour11_MouseHover(sender As Object, e As EventArgs) Handles pbColour11.MouseHover
        ToolTip1.SetToolTip(pbColour11, GetColourInfo(m_n11MCol3))
    End Sub

    ''' <summary>
    ''' Builds the tooltip text from the palette setting and index. For example, index 2 in the VICE
    ''' palette gives "VICE palette, Index: 2 (" plus the generator's name for index 2 and ")". The
    ''' user palette shows no name, and any other setting returns an empty string.
    ''' </summary>
    Private Function GetColourInfo(ByVal nColour As Integer) As String

        Dim szPalette As String = ""
        Dim szNameIndex As String = ""

        Select Case My.Settings.cfgPalette

            Case Constants.ColourPalette.VICE
                szPalette = "VICE palette, "
                szNameIndex = "Index: " & nColour.ToString() & " (" & frmMain.m_oColourGen.GetColourNameFromIndex(nColour) & ")"

            Case Constants.ColourPalette.Pepto
                szPalette = "Pepto palette, "
                szNameIndex = "Index: " & nColour.ToString() & " (" & frmMain.m_oColourGen.GetColourNameFromIndex(nColour) & ")"

            Case Constants.ColourPalette.User
                szPalette = "User palette, "
                szNameIndex = "Index: " & nColour.ToString()

        End Select

        Return szPalette & szNameIndex
    End Function

    Private Sub PathToolStripMenuItem1_DropDownOpening(sender As Object, e As EventArgs) Handles PathToolStripMenuItem1.DropDownOpening

        ' The path commands need at least two points; with zero or one point they are all disabled
        ' each time the menu opens.
        Dim bPath = SDscreens.screens(m_nCurrentScreen).m_oPath.PointCount > 1

        GenerateToolStripMenuItem.Enabled = bPath
        TestToolStripMenuItem.Enabled = bPath
        TranslateToolStripMenuItem.Enabled = bPath
        ShowOrderToolStripMenuItem.Enabled = bPath
        SubdivideToolStripMenuItem.Enabled = bPath
        ClearToolStripMenuItem2.Enabled = bPath

    End Sub

    ''' <summary>
    ''' Moves the whole path of the current screen by the dialog's x and y offsets, then records the
    ''' change and repaints.
    ''' </summary>
    Private Sub TranslateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TranslateToolStripMenuItem.Click
        Dim dlg = New dlgPathTranslate

        If dlg.ShowDialog() = vbOK Then
            SDscreens.screens(m_nCurrentScreen).m_oPath.Translate(dlg.m_nX, dlg.m_nY)
            CommitChange()
            lblScreen.Refresh()
        End If
    End Sub

    Private Sub ExportPBASICToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportPBASICToolStripMenuItem.Click
        ExportBASIC(True)
    End Sub

    ''' <summary>
    ''' The check is reloaded from the setting on every opening, so it never drifts from the stored
    ''' value.
    ''' </summary>
    Private Sub ColoursToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles ColoursToolStripMenuItem.DropDownOpening
        ShowCharColoursToolStripMenuItem.Checked = My.Settings.cfgShowSpaceColourValues
    End Sub

    Private Sub ShowCharColoursToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowCharColoursToolStripMenuItem.Click
        ' The toggle is saved at once, so it persists between sessions; the repaint shows or hides
        ' the values straight away.
        My.Settings.cfgShowSpaceColourValues = Not My.Settings.cfgShowSpaceColourValues
        My.Settings.Save()
        lblScreen.Refresh()
    End Sub

    Private Sub SetColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetColourToolStripMenuItem.Click
        Dim dlg = New ColorDialog

        If dlg.ShowDialog = DialogResult.OK Then
            ' The chosen colour goes into the settings object, and the repaint draws with it.
            My.Settings.cfgShowSpaceColour = dlg.Color
            lblScreen.Refresh()
        End If
    End Sub

    Private Sub ColumnsToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles ColumnsToolStripMenuItem.DropDownOpening
        ' The two column-mode items mirror SDscreens.Mode: item 2 is checked in pixel mode and
        ' item 3 in any other mode.
        If SDscreens.Mode = Constants.DesignerMode.PixelsMode Then
            ToolStripMenuItem2.Checked = True
            ToolStripMenuItem3.Checked = False
        Else
            ToolStripMenuItem2.Checked = False
            ToolStripMenuItem3.Checked = True
        End If
    End Sub

    Private Sub optSet1_CheckedChanged_1(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Selecting a layout stores 1 or 2 in m_nLayout and repaints the key map, which reads that
    ''' value.
    ''' </summary>
    Private Sub optLayout1_CheckedChanged(sender As Object, e As EventArgs) Handles optLayout1.CheckedChanged
        m_nLayout = 1
        pbKeyMap.Refresh()
    End Sub

    Private Sub optLayout2_CheckedChanged(sender As Object, e As EventArgs) Handles optLayout2.CheckedChanged
        m_nLayout = 2
        pbKeyMap.Refresh()
    End Sub

    ''' <summary>
    ''' Creates the tools window on first use, giving it a reference back to this form, and shows it
    ''' whenever the text option is checked.
    ''' </summary>
    Private Sub optText_CheckedChanged_1(sender As Object, e As EventArgs)

        If optText.Checked Then

            If m_oScreenKbd Is Nothing Then
                m_oScreenKbd = New frmTools
                m_oScreenKbd.m_oScreenDesigner = Me
            End If

            m_oScreenKbd.Show()

        End If
    End Sub

    ''' <summary>
    ''' Recolours the four colour boxes from their stored index and luminance pairs, so it can be
    ''' called after the palette changes.
    ''' </summary>
    Public Sub UpdateColoursFromPalette()

        pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
        pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
        pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
        pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)

    End Sub

    ''' <summary>
    ''' Text mode disables scratchpad import and opens the tools window, but the window is created
    ''' and shown only the first time. The repaint happens whether the option was checked or
    ''' cleared.
    ''' </summary>
    Private Sub optText_CheckedChanged(sender As Object, e As EventArgs) Handles optText.CheckedChanged

        If optText.Checked Then

            bMode = Constants.DesignerMode.TextMode

            ImportScratchpadToolStripMenuItem.Enabled = False

            If m_oScreenKbd Is Nothing Then
                m_oScreenKbd = New frmTools
                m_oScreenKbd.m_oScreenDesigner = Me
                m_oScreenKbd.Show()
            End If

        End If

        lblScreen.Refresh()

    End Sub

    ''' <summary>
    ''' Maps a character code through fixed offsets and single substitutions, and returns unlisted
    ''' codes unchanged. For example, 65 becomes 1, 1 becomes 65, 200 becomes 72 and 176 becomes
    ''' 112. Every case stays within the Byte range, so the arithmetic cannot overflow.
    ''' </summary>
    Private Function TranslateCharacter(ByVal byCode As Byte) As Byte

        Select Case byCode

            Case 1 To 26        ' UK/US Commodore Inverted Upper Case Alphabet

                byCode = byCode + 64

            Case 94
                byCode = 30

            Case 65 To 91       ' UK/US Commodore Uppercase Alphabet

                byCode = byCode - 64

            Case 169
                byCode = 105

            Case 186
                byCode = 122

            Case 192
                byCode = 67

            Case 193 To 219
                byCode = byCode - 128

            Case 221
                byCode = 93

            Case 255
                byCode = 94

            Case 165
                byCode = 116

            Case 176, 188, 172, 177, 187, 191, 180, 162, 181, 161, 182, 167, 170, 185, 175, 171, 178, 174, 163,
                    184, 190, 179, 189, 183, 173, 166, 168       ' UK/US Commodore Inverted Lowercase Alphabet

                byCode = byCode - 64

            Case 220
                byCode = 92

            Case 223
                byCode = 95

        End Select

        Return byCode
    End Function

    Private Sub SingleColourToolStripMenuItem_Click_1(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Raises each floating window that exists; the main palette window is raised last, so it ends
    ''' up on top.
    ''' </summary>
    Private Sub BringToFrontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BringToFrontToolStripMenuItem.Click
        If m_oScreenKbd IsNot Nothing Then
            m_oScreenKbd.BringToFront()
        End If
        If m_oFltECMPalette IsNot Nothing Then
            m_oFltECMPalette.BringToFront()
        End If
        If m_oFltExtPalette IsNot Nothing Then
            m_oFltExtPalette.BringToFront()
        End If

        If m_oFltPalette IsNot Nothing Then
            m_oFltPalette.BringToFront()
        End If


    End Sub

    ''' <summary>
    ''' Sequential layout keeps the fields in declaration order for marshalling. The Boolean field
    ''' marshals by default as a four-byte Win32 BOOL.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure IconInfo
        Public fIcon As Boolean
        Public xHotspot As Integer
        Public yHotspot As Integer
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure

End Class
