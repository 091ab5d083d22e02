' Handles the sprite editor's file menu, keyboard shortcuts, drops onto the pad, background
' settings and the painting of the sprite grid. Loading copies colours and state from m_oSprites
' into the form's fields and controls, then refreshes the window; saving does the reverse, copying
' the form's colours into m_oSprites before writing. Exports go to the open listing, the preview,
' a binary file, or directly into the emulated RAM array of frmMain.m_oMemory. KeyDown and KeyUp
' share m_bShiftPressed, so Shift plus Up or Down moves a sprite. Option Compare Text makes the
' file's = and <> string comparisons case-insensitive.
Option Compare Text

Imports System.IO

Partial Public Class dlgSpriteEdit
    Inherits System.Windows.Forms.Form

#Region "Class Variables"


#End Region

    '   Loads a sprite Binary file
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' The import dialog supplies the file name and the padded and load-address flags that are
        ' passed to LoadFromBinaryFile.
        Dim oLoadSprites As New dlgImportFromBinary

        If oLoadSprites.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' m_nCurrentSprite is passed to the loader before being reset to 1, so the loader sees
            ' the sprite that was selected before the load.
            m_oSprites.LoadFromBinaryFile(oLoadSprites.m_szFilename, oLoadSprites.m_bPadded, oLoadSprites.m_bLoadAddress, m_nCurrentSprite)
            ' If the collection is empty after loading, none of the form state, title or controls
            ' below is updated.
            If m_oSprites.Count > 0 Then
                m_nCurrentSprite = 1
                '	Colours        
                m_nSpriteColour = m_oSprites.m_cSprites(m_nCurrentSprite).Colour
                m_nMCol1 = m_oSprites.m_cSprites(m_nCurrentSprite).M1Colour
                m_nMCol2 = m_oSprites.m_cSprites(m_nCurrentSprite).M2Colour
                ' Each colour index becomes a brush through the shared colour generator, so later
                ' painting uses the loaded sprite's colours.
                m_brSpriteColour = frmMain.m_oColourGen.GetBrush(m_nSpriteColour, 7)
                m_brMCol1 = frmMain.m_oColourGen.GetBrush(m_nMCol1, 7)
                m_brMCol2 = frmMain.m_oColourGen.GetBrush(m_nMCol2, 7)
                m_nSpriteBkgnd = m_oSprites.m_nSpriteBkgnd
                ' m_bLoading is True only while the description, counter and multicolour box are
                ' filled from the loaded data, and False again straight after.
                m_bLoading = True
                lblPreview.BackColor = frmMain.m_oColourGen.GetBrush(m_oSprites.m_nSpriteBkgnd, 7).Color

                txtDescription.Text = m_oSprites.GetSpriteDescription(m_nCurrentSprite)
                ' Shows the position and total, for example "1 of 12" after loading twelve
                ' sprites.
                txtSpriteNo.Text = m_nCurrentSprite & " of " & m_oSprites.GetNumSprites()
                chkMulti.Checked = m_oSprites.GetMultiColour(m_nCurrentSprite)
                m_bLoading = False

                Me.Invalidate()

                Dim oInfo As FileInfo = My.Computer.FileSystem.GetFileInfo(oLoadSprites.m_szFilename)
                ' The title shows the loaded name with the .spt extension, so "ship.bin" (or "ship")
                ' is shown as "ship.spt".
                Dim szSpriteFilename As String = Path.ChangeExtension(oLoadSprites.m_szFilename, ".spt")
                ' Only the Name of this FileInfo is read, to build the window title.
                oInfo = My.Computer.FileSystem.GetFileInfo(szSpriteFilename)
                Text = My.Settings.cfgSpriteEdTitle & "[" & oInfo.Name & "]"
                ' The steps that follow commit the load, enable rotation, sync the colour box and
                ' controls, and then repaint the sprite grid.
                CommitChange()
                gbRotate.Enabled = True
                UpdateColourBox()
                UpdateControls()
                pbSprite.Refresh()

            End If
        End If
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click

        ' Exporting to a listing needs an open source file, so without one the user is told and
        ' nothing is exported.
        If frmMain.m_project.CurrentSource Is Nothing Then
            MessageBox.Show("Open the listing to export the sprites to first.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Export(Constants.exportOptions.exportToListing)

    End Sub

    '   Export a sprite to memory
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        '   Export a sprite to memory

        Dim oExportToMem As New dlgExportToMemory
        ' A cancelled dialog writes nothing, but the grid is still repainted below.
        If oExportToMem.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' When the include-all setting is on, it overrides each sprite's own included flag.
            Dim bIncAll As Boolean = My.Settings.cfgGenIncludeAll
            Dim nMemPtr As Integer = oExportToMem.m_nAddress
            Dim bPad As Boolean = oExportToMem.m_bPad

            With m_oSprites
                Dim nNumSprites As Integer = .GetNumSprites()
                ' Sprites are numbered from 1. Each takes 21 rows of 3 bytes, 63 bytes, or 64 with
                ' padding. From address 8192 with padding, sprite 2 starts at 8256. Bytes past the
                ' end of memory are dropped.
                For nSprID As Integer = 1 To nNumSprites
                    ' Or is not short-circuit, so GetIncluded runs for every sprite even when
                    ' bIncAll is True.
                    If .GetIncluded(nSprID) Or bIncAll Then
                        Dim nRow As Integer
                        For nRow = 0 To 20
                            Dim byVal1 As Byte
                            Dim byVal2 As Byte
                            Dim byVal3 As Byte
                            m_oSprites.GetDataRowAsBytes(nSprID, nRow, byVal1, byVal2, byVal3)
                            ' The pointer advances even past 65535, so once the end is reached,
                            ' every later byte of this and later sprites is skipped instead of
                            ' wrapping round.
                            If nMemPtr <= 65535 Then frmMain.m_oMemory.m_byRAM(nMemPtr) = byVal1
                            nMemPtr += 1
                            If nMemPtr <= 65535 Then frmMain.m_oMemory.m_byRAM(nMemPtr) = byVal2
                            nMemPtr += 1
                            If nMemPtr <= 65535 Then frmMain.m_oMemory.m_byRAM(nMemPtr) = byVal3
                            nMemPtr += 1
                        Next
                        ' The zero pad byte makes each sprite 64 bytes long: from 8192, sprite 3
                        ' starts at 8320.
                        If bPad Then
                            If nMemPtr <= 65535 Then frmMain.m_oMemory.m_byRAM(nMemPtr) = 0
                            nMemPtr += 1
                        End If
                    End If
                Next
            End With

        End If
        ' Repaints whether or not the export dialog was confirmed.
        pbSprite.Refresh()
    End Sub

    '   Export a sprite to the preview window
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click

        ' Shares Export with the listing command, differing only in the target option.
        Export(Constants.exportOptions.exportToPreview)
        pbSprite.Refresh()

    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        Dim oExportOptions As New dlgExportToBinary
        '   Save the sprites 
        oExportOptions.m_nSprites = m_oSprites.Count

        ' The dialog is given the sprite count beforehand and returns the padded flag, load
        ' address and m_lSprites list that SaveSpritesToBinary receives.
        If oExportOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_oSprites.SaveSpritesToBinary(oExportOptions.m_bPadded, oExportOptions.m_nLoadAddress, oExportOptions.m_lSprites)
        End If
    End Sub

    Private Sub SaveToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem2.Click

        ' The editor keeps its working colours in its own fields, so they are copied into the
        ' collection before SaveSprites writes it.
        m_oSprites.m_nSpriteCol = m_nSpriteColour
        m_oSprites.m_nMCol1 = m_nMCol1
        m_oSprites.m_nMCol2 = m_nMCol2

        '   Save the sprites to a file
        If m_szFileName <> "" Then
            ' With a known file name the save is silent: no dialog, just a write and a title
            ' refresh.
            m_oSprites.SaveSprites(m_szFileName, m_oCells)

            Dim oInfo As FileInfo = My.Computer.FileSystem.GetFileInfo(m_szFileName)
            Text = My.Settings.cfgSpriteEdTitle & "[" & oInfo.Name & "]"
        Else
            Dim oSaveSprites As New dlgSaveSprites
            If oSaveSprites.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim szFilename As String = oSaveSprites.m_szFileName
                ' For example, a name entered as "ship" is saved as "ship.spt".
                If Not szFilename.EndsWith(".spt") Then
                    szFilename &= ".spt"
                End If
                ' Storing the full path here means the next save takes the silent branch above.
                m_szFileName = frmMain.m_project.Location & szFilename
                m_oSprites.SaveSprites(frmMain.m_project.Location & szFilename, m_oCells)
                If oSaveSprites.m_bAddToProject Then
                    ' The file is added to the project with type 7, then the project is saved and
                    ' its tree redrawn, in that order.
                    frmMain.m_project.AddFile(m_szFileName, frmMain.m_project.Location, 7)
                    frmMain.m_project.SaveProject(True)
                    frmMain.m_project.ShowInProjectTree()
                End If
                Dim oInfo As FileInfo = My.Computer.FileSystem.GetFileInfo(m_szFileName)
                Text = My.Settings.cfgSpriteEdTitle & "[" & oInfo.Name & "]"
            End If
        End If
        pbSprite.Refresh()

    End Sub

    '   Close the sprite editor
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape returns to select mode and clears m_nSpriteID to -1. Delete removes the current
    ''' sprite. Releasing Shift clears the flag that KeyDown set.
    ''' </summary>
    Private Sub dlgSpriteEdit_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case (e.KeyCode)
            Case Keys.Escape
                lblStatus.Text = SZ_MODE_SELECT
                m_nDrawMode = modeSelect
                m_nSpriteID = -1
            Case Keys.Delete
                RemoveSprite()
            Case Keys.Up
                ' m_bShiftPressed stays True from Shift's KeyDown until its own KeyUp, so the
                ' arrows move a sprite only while Shift is held.
                If (m_bShiftPressed) Then
                    btnMoveUp_Click(sender, e)
                End If
            Case Keys.Down
                If (m_bShiftPressed) Then
                    btnMoveDown_Click(sender, e)
                End If
            Case Keys.ShiftKey
                m_bShiftPressed = False
        End Select

    End Sub

    '	Handle a drop in the pad
    Private Sub pbPad_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pbPad.DragDrop

        ' Drag coordinates are in screen space, so they are converted to the pad's client
        ' coordinates before use.
        Dim nPosX As Integer = pbPad.PointToClient(New Point(e.X, e.Y)).X
        Dim nPosY As Integer = pbPad.PointToClient(New Point(e.X, e.Y)).Y
        ' Drops whose converted point falls outside the pad's bounds are ignored.
        If (nPosX >= 0 And nPosX < pbPad.Width And nPosY >= 0 And nPosY < pbPad.Height) Then
            Dim mPoint As Point = pbPad.PointToClient(New Point(e.X, e.Y))

            ' A pad cell is 48 by 42 pixels times the magnification, and Int floors the quotient.
            ' At magnification 1, x = 100 gives cell 2 and y = 90 gives cell 2.
            m_nCellXPos = Int(mPoint.X / (48 * m_lMagFactor))
            m_nCellYPos = Int(mPoint.Y / (42 * m_lMagFactor))

            ' The drag data carries the sprite ID as an Integer, which is added to the target
            ' cell.
            Dim nSpriteID As Integer = e.Data.GetData(GetType(Integer))
            m_oCells(m_nCellXPos, m_nCellYPos).AddSprite(nSpriteID)
            System.Diagnostics.Trace.WriteLine("Dragdrop on Pad x: " & m_nCellXPos.ToString() & " Y: " & m_nCellYPos.ToString() & " from ID " & nSpriteID.ToString)
            '   Added to the pad - add to the list
            UpdateLayerList()
            ' The collection is marked edited, and the first layer in the priority list is
            ' selected so that the invert button matches it.
            m_oSprites.Edited = True
            lbPriority.SelectedIndex = 0
            SetInvertButton()
            pbPad.Refresh()
        End If
    End Sub

    '   Permit a drop in the pad
    Private Sub pbPad_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pbPad.DragEnter
        ' Every drag entering the pad is offered a Copy effect, and the drop handler then reads
        ' the sprite ID.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub dlgSpriteEdit_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.ShiftKey Then
            m_bShiftPressed = True
        End If
    End Sub

    '	Alter the background colour of a sprite sheet
    Private Sub BackgroundColourToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundColourToolStripMenuItem.Click

        ' The palette dialog starts from the stored background colour.
        Dim dlg As New dlgPalette(My.Settings.cfgSptBackColour, True)
        With dlg

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The choice is kept in settings so it persists, and it is applied to the pad
                ' immediately.
                My.Settings.cfgSptBackColour = .SpriteColour
                pbPad.BackColor = frmMain.m_oColourGen.GetBrush(.SpriteColour, 7).Color
                pbPad.Refresh()
            End If
        End With

    End Sub

    Private Sub AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AToolStripMenuItem.Click

        '	Set a background image for drawing sprite mode
        Dim oDlg As New dlgSpriteBackground
        If oDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            pbSprite.BackgroundImage = Image.FromFile(My.Settings.cfgSptBkgndFileName)

            ' The settings image is redrawn at the stored opacity before being used as the grid
            ' background.
            pbSprite.BackgroundImage = ChangeOpacity(Image.FromFile(My.Settings.cfgSptBkgndFileName), My.Settings.cfgSptBkgndOpacity)
            ' Layout 0 removes the image altogether; any value outside 0 to 3 leaves the previous
            ' layout in place.
            Select Case My.Settings.cfgSptBkgndLayout
                Case 0
                    pbSprite.BackgroundImageLayout = ImageLayout.None
                    pbSprite.BackgroundImage = Nothing
                Case 1
                    pbSprite.BackgroundImageLayout = ImageLayout.Center
                Case 2
                    pbSprite.BackgroundImageLayout = ImageLayout.Zoom
                Case 3
                    pbSprite.BackgroundImageLayout = ImageLayout.Stretch
            End Select
            ' A transparent back colour lets the background image show through the empty cells.
            pbSprite.BackColor = Color.Transparent
        End If

    End Sub

    ''' <summary>
    ''' Copies img into a new bitmap of the same size through a colour matrix that is the identity
    ''' except for Matrix33, which scales alpha; an opacity of 0.5 halves every pixel's alpha.
    ''' </summary>
    Private Function ChangeOpacity(img As Image, opacityvalue As Single) As Bitmap
        Dim bmp As New Bitmap(img.Width, img.Height)
        Dim graphic_image As Graphics = Graphics.FromImage(bmp)
        Dim colormatrix As New System.Drawing.Imaging.ColorMatrix()
        colormatrix.Matrix33 = opacityvalue
        Dim imgAttribute As New System.Drawing.Imaging.ImageAttributes()
        imgAttribute.SetColorMatrix(colormatrix, System.Drawing.Imaging.ColorMatrixFlag.[Default], System.Drawing.Imaging.ColorAdjustType.Bitmap)
        graphic_image.DrawImage(img, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, img.Width,
        img.Height, GraphicsUnit.Pixel, imgAttribute)
        graphic_image.Dispose()
        Return bmp
    End Function

    Private Sub pbSprite_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbSprite.Paint
        ' Nothing is painted, and the preview is not refreshed, while an animation is running.
        If m_bAnimating = False Then
            If m_bDrawsprite = True Then

                Dim nCellX As Integer
                Dim nCellY As Integer
                Dim brushgrid As Pen = New Pen(Color.Black, 2)
                ' Hi-res view: 24 by 21 cells of 16 pixels times the scale. Bit x is drawn at
                ' column 23 - x, so bit 0 is at the right edge; a set bit is filled and a clear
                ' bit is outlined.
                If chkMulti.Checked = False Then
                    Dim brushOn As Brush = GetBrushColour(CType(m_oSprites.m_cSprites(m_nCurrentSprite).colour, Constants.SPColours))
                    Dim brushBkgnd As Brush = GetBrushColour(CType(m_oSprites.m_cSprites(m_nCurrentSprite).BackgroundColour, Constants.SPColours))
                    Dim nCellwidth As Integer = 16 * frmMain.GetScaleFactor()
                    Dim nCellDepth As Integer = 16 * frmMain.GetScaleFactor()
                    ' At scale 1, 128 and 256 are 8 and 16 cells, so the thick lines split the
                    ' grid into three 8-bit byte columns and mark rows 8 and 16.
                    Dim vSize As Integer = 128 * frmMain.GetScaleFactor()
                    Dim hSize As Integer = 256 * frmMain.GetScaleFactor()
                    For nCellY = 0 To 20
                        For nCellX = 0 To 23
                            If m_oSprites.IsBitSet(m_nCurrentSprite, nCellX, nCellY) = True Then
                                e.Graphics.FillRectangle(brushOn, (23 - nCellX) * nCellwidth, nCellY * nCellDepth, nCellwidth, nCellDepth)
                            Else
                                e.Graphics.DrawRectangle(Pens.Black, (23 - nCellX) * nCellwidth, nCellY * nCellDepth, nCellwidth, nCellDepth)
                            End If
                        Next
                    Next
                    e.Graphics.DrawLine(brushgrid, vSize, 0, vSize, CInt(345 * frmMain.GetScaleFactor()))
                    e.Graphics.DrawLine(brushgrid, hSize, 0, hSize, CInt(345 * frmMain.GetScaleFactor()))
                    e.Graphics.DrawLine(brushgrid, 0, vSize, CInt(386 * frmMain.GetScaleFactor()), vSize)
                    e.Graphics.DrawLine(brushgrid, 0, hSize, CInt(386 * frmMain.GetScaleFactor()), hSize)
                Else

                    ' Multicolour view: 12 double-width cells per row, each built from bits 2x and
                    ' 2x+1.
                    Dim brushOn As Brush = GetBrushColour(CType(m_oSprites.m_cSprites(m_nCurrentSprite).Colour, Constants.SPColours))
                    Dim brushMCo1 As Brush = GetBrushColour(CType(m_oSprites.m_cSprites(m_nCurrentSprite).M1Colour, Constants.SPColours))
                    Dim brushMCo2 As Brush = GetBrushColour(CType(m_oSprites.m_cSprites(m_nCurrentSprite).M2Colour, Constants.SPColours))
                    Dim brushBkgnd As Brush = GetBrushColour(CType(m_oSprites.m_cSprites(m_nCurrentSprite).BackgroundColour, Constants.SPColours))
                    Dim nCellwidth As Integer = 32 * frmMain.GetScaleFactor()
                    Dim nCellDepth As Integer = 16 * frmMain.GetScaleFactor()
                    For nCellY = 0 To 20
                        For nCellX = 0 To 11
                            ' Bit pairs map as follows: both clear is outlined only; first bit
                            ' only uses M1; second bit only uses the sprite colour; both set use
                            ' M2.
                            Dim bCol1 As Boolean = m_oSprites.IsBitSet(m_nCurrentSprite, nCellX * 2, nCellY)
                            Dim bCol2 As Boolean = m_oSprites.IsBitSet(m_nCurrentSprite, (nCellX * 2) + 1, nCellY)
                            If (bCol1 = False And bCol2 = False) Then
                                e.Graphics.DrawRectangle(Pens.Black, (11 - nCellX) * nCellwidth, nCellY * nCellDepth, nCellwidth, nCellDepth)
                            End If
                            If (bCol1 = True And bCol2 = False) Then
                                e.Graphics.FillRectangle(brushMCo1, (11 - nCellX) * nCellwidth, nCellY * nCellDepth, nCellwidth, nCellDepth)
                            End If
                            If (bCol1 = False And bCol2 = True) Then
                                e.Graphics.FillRectangle(brushOn, (11 - nCellX) * nCellwidth, nCellY * nCellDepth, nCellwidth, nCellDepth)
                            End If
                            If (bCol1 = True And bCol2 = True) Then
                                e.Graphics.FillRectangle(brushMCo2, (11 - nCellX) * nCellwidth, nCellY * nCellDepth, nCellwidth, nCellDepth)
                            End If
                            ' Every fourth cell gets a thick line at its right edge, so at scale 1
                            ' nCellX 0, 4 and 8 draw at 384, 256 and 128, the byte borders of the
                            ' hi-res view.
                            If (nCellX Mod 4 = 0) Then
                                e.Graphics.DrawLine(brushgrid, (12 - nCellX) * nCellwidth, 0, (12 - nCellX) * nCellwidth, CInt(23 * 16 * frmMain.GetScaleFactor()))
                            End If
                        Next

                        ' Rows 0, 8 and 16 get a thick horizontal line across their top.
                        If (nCellY Mod 8 = 0) Then
                            e.Graphics.DrawLine(brushgrid, 0, nCellY * nCellDepth, CInt(386 * frmMain.GetScaleFactor()), nCellY * nCellDepth)
                        End If
                    Next
                End If

            Else
                ' When no sprite is drawn, the number and description boxes are cleared.
                txtSpriteNo.Text = ""
                txtDescription.Text = ""
            End If
            ' The preview label is repainted after every paint that is not skipped for animation.
            lblPreview.Refresh()
        End If

    End Sub

End Class
