Option Explicit On

Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class dlgSpriteEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The kind of file handed to Project.AddFile; the values are those of sourceFileType.
    ''' </summary>
    Private Enum ProjectFileItemType
        ''' <summary>
        ''' Only the sprite-data kind is needed here. It reuses the value of
        ''' sourceFileType.SpriteData so that both enums agree.
        ''' </summary>
        pfSprites = Constants.sourceFileType.SpriteData
    End Enum

    ''' <summary>
    ''' Status text of select mode. It is shown at load, when reorder mode is switched off and after
    ''' a cell copy.
    ''' </summary>
    Private Const SZ_MODE_SELECT As String = "Mode : Select (click a sprite in the 'Sprites' pad for 'draw' mode)"

    ''' <summary>
    ''' Creates the sprite set (empty until the window loads or a file is loaded), the draw list,
    ''' the undo stack and the empty cells of the scratch pad before the controls, whose events
    ''' read them.
    ''' </summary>
    Public Sub New()
        m_oSprites = New CSprites
        m_lDrawList = New List(Of Integer)
        m_oUndoStack = New UndoRedo
        ' The pad grid is CELLS_X by CELLS_Y with zero-based bounds. Every element gets its own
        ' cell object, so the loops that clear or renumber cells never meet Nothing.
        ReDim m_oCells(CELLS_X - 1, CELLS_Y - 1)
        For nX As Integer = 0 To CELLS_X - 1
            For nY As Integer = 0 To CELLS_Y - 1
                m_oCells(nX, nY) = New cell
            Next
        Next
        ' Magnification 1 matches the first entry of cboMagnification, which Load selects; the
        ' factor is always the selected index plus one.
        m_lMagFactor = 1
        m_nXExpansion = 2
        m_nYExpansion = 2
        m_nDrawMode = modeSelect
        ' Sprite number -1 means nothing is picked in the sprites pad. No outline is drawn there,
        ' and draw-mode clicks in the pad place nothing.
        m_nSpriteID = -1

        InitializeComponent()
    End Sub

    Private Sub dlgSpriteEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' While m_bLoading is set, the change events of the controls filled below return without
        ' writing into the sprites.
        m_bLoading = True
        ' The drawing area grows with the main form's scale factor, as do the 16-pixel cells that
        ' DrawSpritePixel uses.
        pbSprite.Size = New Size(CInt(385 * frmMain.GetScaleFactor()), CInt(337 * frmMain.GetScaleFactor()))
        pbPad.BackColor = frmMain.m_oColourGen.GetBrush(CByte(My.Settings.cfgSptBackColour), 7).Color

        ' A new editor starts with one blank sprite.
        If m_oSprites.Count = 0 Then
            m_oSprites.AddSprite(m_oSprites.NewSprite())
            ' Adding the starting sprite is not counted as an edit, so an untouched editor is not
            ' marked as changed.
            m_oSprites.Edited = False
        End If
        ' A file already loaded through LoadSpriteFile before the window was shown keeps the title
        ' that names it.
        If m_szFileName = "" Then Text = My.Settings.cfgSpriteEdTitle
        m_nSpriteBkgnd = m_oSprites.m_nSpriteBkgnd

        m_bDrawsprite = True
        optSprite.Checked = True
        cboMagnification.SelectedIndex = 0
        tkbSpeed_ValueChanged(Me, EventArgs.Empty)
        lblStatus.Text = SZ_MODE_SELECT
        ' m_nCurrentSprite is 0 for a new editor; UpdateControls, reached through ShowSprite,
        ' clamps it to 1.
        ShowSprite(m_nCurrentSprite)
        UpdateLayerList()
        m_bLoading = False
    End Sub

    Private Sub dlgSpriteEdit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' When CloseEditor returns False the window stays open; Timer1 is stopped only when the
        ' close goes ahead.
        If CloseEditor() = False Then
            e.Cancel = True
        Else
            Timer1.Stop()
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Closing this way still goes through FormClosing and CloseEditor.
        Me.Close()
    End Sub

#Region "Helpers"

    Private Function CurrentSprite() As CSprite
        ' m_cSprites is indexed by sprite number, 1 to Count, and UpdateControls keeps
        ' m_nCurrentSprite within that range.
        Return m_oSprites.m_cSprites(m_nCurrentSprite)
    End Function

    Private Shared Function GetPaletteColour(ByVal nColour As Integer) As Color
        ' Turns a palette index into a display colour through the main form's colour generator.
        Return frmMain.m_oColourGen.GetBrush(CByte(nColour), 7).Color
    End Function

    ''' <summary>
    ''' Makes nSprite the one being edited and starts its undo history.
    ''' </summary>
    Private Sub ShowSprite(ByVal nSprite As Integer)
        m_nCurrentSprite = nSprite
        UpdateControls()
        ' The history is cleared before CommitChange so that undo never reaches back into the
        ' sprite shown before. CommitChange then records the sprite as it now is as the first
        ' step.
        m_oUndoStack.Clear()
        CommitChange()
    End Sub

    ''' <summary>
    ''' Fills every control from the current sprite (kept within 1 to Count). The control events
    ''' this sets off change nothing, and the set's edited flag is kept.
    ''' </summary>
    Private Sub UpdateControls()
        ' Both flags are saved and restored at the end rather than reset. A call made while
        ' already loading therefore leaves m_bLoading set for its caller, and filling the controls
        ' never changes the edited state.
        Dim bLoading As Boolean = m_bLoading
        Dim bEdited As Boolean = m_oSprites.Edited
        Dim nCount As Integer = m_oSprites.Count
        If nCount = 0 Then Return

        m_bLoading = True
        If m_nCurrentSprite < 1 Then m_nCurrentSprite = 1
        ' For example, a new editor's sprite 0 becomes 1, and sprite 6 becomes 5 after the set has
        ' shrunk to five.
        If m_nCurrentSprite > nCount Then m_nCurrentSprite = nCount
        Dim oSprite As CSprite = CurrentSprite()

        txtSpriteNo.Text = m_nCurrentSprite & " of " & nCount
        txtDescription.Text = oSprite.Description
        txtLinks.Text = oSprite.Links
        chkInclude.Checked = oSprite.Included
        chkMulti.Checked = oSprite.MultiColour
        m_bCurrentSpriteMC = oSprite.MultiColour
        chkExpandX.Checked = oSprite.ExpandX
        chkExpandY.Checked = oSprite.ExpandY
        m_nSpriteColour = oSprite.Colour
        m_nMCol1 = oSprite.M1Colour
        m_nMCol2 = oSprite.M2Colour

        ' Maximum is set before Value so that any number up to the new count is accepted. The
        ' ValueChanged event this raises is ignored while m_bLoading is set.
        tbSprite.Maximum = nCount
        tbSprite.Value = m_nCurrentSprite
        btnFirst.Enabled = m_nCurrentSprite > 1
        btnPrev.Enabled = m_nCurrentSprite > 1
        btnNext.Enabled = m_nCurrentSprite < nCount
        btnLast.Enabled = m_nCurrentSprite < nCount

        ' The animation range lists every sprite and starts out as the whole set.
        If cboStartSprite.Items.Count <> nCount Then
            cboStartSprite.Items.Clear()
            cboEndSprite.Items.Clear()
            For nSprite As Integer = 1 To nCount
                cboStartSprite.Items.Add(nSprite)
                cboEndSprite.Items.Add(nSprite)
            Next
            cboStartSprite.SelectedIndex = 0
            cboEndSprite.SelectedIndex = nCount - 1
        End If

        gbRotate.Enabled = True
        UpdateColourBox()
        UpdateDrawList()
        UpdateSourceSize()

        m_oSprites.Edited = bEdited
        m_bLoading = bLoading
        pbSprite.Refresh()
        lblPreview.Refresh()
        pbSpriteSource.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the current sprite's colours in the colour boxes and behind the drawing area. The
    ''' multicolour choices are only offered for a multicolour sprite.
    ''' </summary>
    Private Sub UpdateColourBox()
        If m_oSprites.Count = 0 Then Return
        Dim oSprite As CSprite = CurrentSprite()

        PictureBox2.BackColor = GetPaletteColour(oSprite.Colour)
        PictureBox3.BackColor = GetPaletteColour(oSprite.M1Colour)
        PictureBox4.BackColor = GetPaletteColour(oSprite.M2Colour)
        ' The multicolour options and their boxes follow the checkbox rather than the stored
        ' sprite, so they change as soon as the box is ticked.
        optMC1.Enabled = chkMulti.Checked
        optMC2.Enabled = chkMulti.Checked
        PictureBox3.Enabled = chkMulti.Checked
        PictureBox4.Enabled = chkMulti.Checked
        ' Dropping multicolour while a multicolour option is chosen switches to the sprite colour,
        ' whose event sets m_nCurrentColour to 1. A one-colour sprite is therefore never drawn
        ' with colour 2 or 3.
        If Not chkMulti.Checked And (optMC1.Checked Or optMC2.Checked) Then optSprite.Checked = True

        lblPreview.BackColor = GetPaletteColour(oSprite.BackgroundColour)
        ' A background image, when set, is left to show; the plain colour is used only when there
        ' is none.
        If pbSprite.BackgroundImage Is Nothing Then pbSprite.BackColor = GetPaletteColour(oSprite.BackgroundColour)
    End Sub

    ''' <summary>
    ''' The preview draws the current sprite and the sprites named in its links, in that order.
    ''' </summary>
    Private Sub UpdateDrawList()
        m_lDrawList.Clear()
        ' A current number out of range leaves the list empty.
        If m_nCurrentSprite < 1 Or m_nCurrentSprite > m_oSprites.Count Then Return

        m_lDrawList.Add(m_nCurrentSprite)
        ' Links are comma-separated sprite numbers. With sprite 3 current and links "3,4,x,4,99"
        ' in a set of ten, the list is 3, 4: the repeat, the text (Val gives 0) and the number
        ' past Count are dropped.
        For Each szLink As String In CurrentSprite().Links.Split(","c)
            Dim nLink As Integer = Val(szLink)
            If nLink >= 1 And nLink <= m_oSprites.Count And Not m_lDrawList.Contains(nLink) Then
                m_lDrawList.Add(nLink)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the pixels, multicolour flag and colours of one sprite to another, keeping the
    ''' target's description, links and flags.
    ''' </summary>
    Private Shared Sub CopySpriteData(ByVal oFrom As CSprite, ByVal oTo As CSprite)
        ' Each row is copied as one integer through GetData and SetData.
        For nRow As Integer = 0 To 21
            oTo.SetData(nRow, oFrom.GetData(nRow))
        Next
        ' Description, links, the include flag and expansion are not touched.
        oTo.MultiColour = oFrom.MultiColour
        oTo.Colour = oFrom.Colour
        oTo.M1Colour = oFrom.M1Colour
        oTo.M2Colour = oFrom.M2Colour
    End Sub

    ''' <summary>
    ''' Applies an edit to the current sprite, records it for undo and redraws.
    ''' </summary>
    Private Sub ChangeCurrentSprite(ByVal oChange As Action(Of CSprite))
        If m_oSprites.Count = 0 Then Return
        ' The change runs on the set's own sprite, then CommitChange records the result, so each
        ' button press is one undo step.
        oChange(CurrentSprite())
        CommitChange()
        m_oSprites.Edited = True
        ' The scratch pad is repainted too, since its cells draw from the sprites' data.
        pbSprite.Refresh()
        pbSpriteSource.Refresh()
        pbPad.Refresh()
    End Sub

    ''' <summary>
    ''' Sets or clears the pixel under the mouse in the current drawing colour; the right button
    ''' always erases. In multicolour a cell is a bit pair: 10 sprite colour, 01 multicolour 1,
    ''' 11 multicolour 2. With Shift held a one-colour sprite is drawn in the background colour.
    ''' </summary>
    Private Sub DrawSpritePixel(ByVal e As MouseEventArgs)
        ' Nothing is drawn while animating or when the set is empty.
        If m_oSprites.Count = 0 Or m_bAnimating Then Return
        Dim nCellwidth As Integer = 16 * frmMain.GetScaleFactor()
        Dim nCellDepth As Integer = 16 * frmMain.GetScaleFactor()
        ' Cells are 16 screen pixels square times the scale factor. Rows past 20 lie outside the
        ' 21-row sprite.
        Dim nRow As Integer = e.Y \ nCellDepth
        If e.X < 0 Or e.Y < 0 Or nRow > 20 Then Return

        m_nPX = e.X
        m_nPY = e.Y
        Dim oSprite As CSprite = CurrentSprite()
        Dim nColour As Integer = If(e.Button = MouseButtons.Right, 0, m_nCurrentColour)

        If chkMulti.Checked Then
            ' In multicolour a pixel is two cells wide, and pairs count from the right. At scale
            ' 1, X = 40 is in pair column 1, giving pair 10 and bits 20 and 21. Beyond 12 pairs
            ' nPair goes negative and nothing is set.
            Dim nPair As Integer = 11 - (e.X \ (nCellwidth * 2))
            If nPair < 0 Then Return
            ' aBits maps the colour index (0 background, 1 sprite, 2 multicolour 1, 3 multicolour
            ' 2) to a bit pair. The low bit goes to the even bit and the high bit to the odd one,
            ' so colour 1 (2) clears bit nPair*2 and sets nPair*2+1.
            Dim aBits() As Integer = {0, 2, 1, 3}
            Dim nBits As Integer = aBits(nColour)
            oSprite.SetBit(nPair * 2, nRow, (nBits And 1) = 1)
            oSprite.SetBit(nPair * 2 + 1, nRow, (nBits And 2) = 2)
        Else
            ' In one-colour mode the leftmost column is bit 23, the top bit of the 24-bit row. At
            ' scale 1, X = 40 is column 2, which is bit 21.
            Dim nBit As Integer = 23 - (e.X \ nCellwidth)
            If nBit < 0 Then Return
            ' Shift has no effect in multicolour, where the right button is the only way to draw
            ' background.
            oSprite.SetBit(nBit, nRow, nColour <> 0 And Not m_bShiftPressed)
        End If

        ' No undo step is recorded here; MouseUp commits once per stroke, so a whole drag undoes
        ' at once.
        m_bEdited = True
        m_oSprites.Edited = True
        pbSprite.Refresh()
    End Sub

    ''' <summary>
    ''' Puts a blank sprite, in the current sprite's colours, at number nPosition; later sprites
    ''' and the scratch pad's references to them move up one.
    ''' </summary>
    Private Sub InsertNewSprite(ByVal nPosition As Integer)
        ' The blank sprite takes the colours of the current one when there is one.
        Dim oSprite As CSprite = m_oSprites.NewSprite()
        If m_oSprites.Count > 0 Then
            oSprite.CopyColours(CurrentSprite())
        End If
        ' Pad references are renumbered only when the new sprite goes before existing ones;
        ' appending at Count + 1 moves nothing. With five sprites, inserting at 3 makes references
        ' to 3-5 point at 4-6.
        If nPosition <= m_oSprites.Count Then
            For Each oCell As cell In m_oCells
                oCell.ProcessInsertLayer(nPosition)
            Next
        End If
        m_oSprites.AddSprite(oSprite, nPosition)
        ShowSprite(nPosition)
        UpdateLayerList()
        pbPad.Refresh()
    End Sub

    ''' <summary>
    ''' Adds sprites read from elsewhere at the end of the set and shows the first of them.
    ''' </summary>
    Private Sub AppendSprites(ByVal lSprites As List(Of CSprite))
        If lSprites.Count = 0 Then Return
        ' The first new number is taken before adding. An empty list returns early, so ShowSprite
        ' is never given a number past the set.
        Dim nFirst As Integer = m_oSprites.Count + 1
        For Each oSprite As CSprite In lSprites
            m_oSprites.AddSprite(oSprite)
        Next
        ShowSprite(nFirst)
    End Sub

    ''' <summary>
    ''' Builds sprites from raw bytes, 63 a sprite (64 when padded), in the current colours.
    ''' </summary>
    Private Function SpritesFromBytes(ByVal lBytes As List(Of Byte), ByVal bPadded As Boolean) As List(Of CSprite)
        Dim lSprites As New List(Of CSprite)
        Dim nSize As Integer = If(bPadded, 64, 63)
        ' Blocks start every 63 or 64 bytes and each needs 63, so a short tail is dropped and a
        ' padded block's last byte is skipped. For example, 130 bytes give two sprites either way:
        ' at 0 and 64 when padded, at 0 and 63 when not. Fewer than 63 bytes give none.
        For nStart As Integer = 0 To lBytes.Count - 63 Step nSize
            Dim oSprite As New CSprite(lBytes.GetRange(nStart, 63).ToArray())
            ' Imported sprites take the colours of the current sprite.
            oSprite.CopyColours(CurrentSprite())
            lSprites.Add(oSprite)
        Next
        Return lSprites
    End Function

    ''' <summary>
    ''' Loads a .spt file into the editor: its sprites and its scratch pad.
    ''' </summary>
    Public Sub LoadSpriteFile(ByVal szFileName As String)
        ' Cells are emptied first because LoadSprites fills them from the file.
        For Each oCell As cell In m_oCells
            oCell.Clear()
        Next
        ' On failure the file name and title stay as they were.
        If m_oSprites.LoadSprites(szFileName, m_oCells) = False Then
            MessageBox.Show("The sprite file " & szFileName & " cannot be read.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' A file without sprites still leaves one blank sprite, which is not counted as an edit.
        If m_oSprites.Count = 0 Then
            m_oSprites.AddSprite(m_oSprites.NewSprite())
            m_oSprites.Edited = False
        End If
        m_szFileName = szFileName
        m_nSpriteBkgnd = m_oSprites.m_nSpriteBkgnd
        Text = My.Settings.cfgSpriteEdTitle & "[" & Path.GetFileName(szFileName) & "]"
        ' Selection returns to the top-left cell of the pad.
        m_nCellXPos = 0
        m_nCellYPos = 0
        ShowSprite(1)
        UpdateLayerList()
        pbPad.Refresh()
    End Sub

    ''' <summary>
    ''' The sprites nStart to nEnd of a sprite file as Kick Assembler .byte lines, one a sprite,
    ''' each padded to 64 bytes with bPadTo64Bytes; "error" when the file or range is not valid.
    ''' </summary>
    Public Function GetIncBinData(ByVal szFilename As String, ByVal nStart As Integer, ByVal nEnd As Integer, ByVal bPadTo64Bytes As Boolean) As String
        Dim oSprites As New CSprites
        ' A separate set is loaded, with Nothing for the cells, so the editor's own sprites and
        ' pad are untouched.
        If oSprites.LoadSprites(szFilename, Nothing) = False Then Return "error"
        ' nStart and nEnd are 1-based and inclusive. Asking for 1-3 of a two-sprite file, or for
        ' 3-2, gives "error".
        If nStart < 1 Or nEnd > oSprites.Count Or nStart > nEnd Then Return "error"

        Dim lLines As New List(Of String)
        For nSprite As Integer = nStart To nEnd
            Dim lValues As New List(Of String)
            For Each byValue As Byte In CType(oSprites.m_cSprites(nSprite), CSprite).GetBytes()
                ' Each byte is written as two hex digits, so 255 becomes $FF.
                lValues.Add("$" & byValue.ToString("X2"))
            Next
            ' Padding adds one $00 after each sprite's bytes.
            If bPadTo64Bytes Then lValues.Add("$00")
            lLines.Add(".byte " & String.Join(",", lValues))
        Next
        ' Lines are joined by CRLF, with none after the last.
        Return String.Join(vbCrLf, lLines)
    End Function

#End Region

#Region "Sprite editor"

    Private Sub pbSprite_MouseDown(sender As Object, e As MouseEventArgs) Handles pbSprite.MouseDown
        ' m_bPainting marks a stroke in progress: MouseMove draws only while it is set, and
        ' MouseUp ends it.
        m_bPainting = True
        DrawSpritePixel(e)
    End Sub

    Private Sub pbSprite_MouseMove(sender As Object, e As MouseEventArgs) Handles pbSprite.MouseMove
        ' A move to the point last drawn is skipped.
        If m_bPainting And (e.X <> m_nPX Or e.Y <> m_nPY) Then DrawSpritePixel(e)
    End Sub

    Private Sub pbSprite_MouseUp(sender As Object, e As MouseEventArgs) Handles pbSprite.MouseUp
        If m_bPainting Then
            m_bPainting = False
            ' The finished stroke becomes one undo step, and the pads are repainted only now
            ' rather than at every pixel.
            CommitChange()
            pbSpriteSource.Refresh()
            pbPad.Refresh()
        End If
    End Sub

    Private Sub optColour_CheckedChanged(sender As Object, e As EventArgs) Handles optBackgrnd.CheckedChanged, optSprite.CheckedChanged, optMC1.CheckedChanged, optMC2.CheckedChanged
        ' The index set here, 0 to 3, is what DrawSpritePixel maps to bits.
        If optBackgrnd.Checked Then m_nCurrentColour = 0
        If optSprite.Checked Then m_nCurrentColour = 1
        If optMC1.Checked Then m_nCurrentColour = 2
        If optMC2.Checked Then m_nCurrentColour = 3
    End Sub

    Private Sub PictureBoxColour_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click, PictureBox3.Click, PictureBox4.Click
        Dim oSprite As CSprite = CurrentSprite()
        ' The clicked box decides which colour the palette starts from and which one is set:
        ' PictureBox2 is the sprite colour, PictureBox3 multicolour 1, PictureBox4 multicolour 2.
        Dim nColour As Integer = If(sender Is PictureBox2, oSprite.Colour, If(sender Is PictureBox3, oSprite.M1Colour, oSprite.M2Colour))
        Dim dlg As New dlgPalette(nColour, True)
        ' Cancelling the palette changes nothing.
        If dlg.ShowDialog() <> DialogResult.OK Then Return

        If sender Is PictureBox2 Then
            oSprite.Colour = dlg.SpriteColour
            ' The cached copy is kept in step with the sprite.
            m_nSpriteColour = dlg.SpriteColour
        ElseIf sender Is PictureBox3 Then
            oSprite.M1Colour = dlg.SpriteColour
            m_nMCol1 = dlg.SpriteColour
        Else
            oSprite.M2Colour = dlg.SpriteColour
            m_nMCol2 = dlg.SpriteColour
        End If
        m_oSprites.Edited = True
        UpdateColourBox()
        pbSprite.Refresh()
        pbSpriteSource.Refresh()
        pbPad.Refresh()
    End Sub

    Private Sub chkMulti_CheckedChanged(sender As Object, e As EventArgs) Handles chkMulti.CheckedChanged
        ' Guarded so that when UpdateControls sets the box for a newly shown sprite, the flag is
        ' not written back and no undo step is added.
        If m_bLoading Or m_oSprites.Count = 0 Then Return
        m_oSprites.SetMultiColour(m_nCurrentSprite, chkMulti.Checked)
        m_bCurrentSpriteMC = chkMulti.Checked
        CommitChange()
        UpdateColourBox()
        pbSprite.Refresh()
        pbSpriteSource.Refresh()
        pbPad.Refresh()
    End Sub

    Private Sub tbSprite_ValueChanged(sender As Object, e As EventArgs) Handles tbSprite.ValueChanged
        ' Setting the bar while loading, or to the current number, does nothing, so UpdateControls
        ' setting it cannot call ShowSprite again.
        If Not m_bLoading And tbSprite.Value <> m_nCurrentSprite Then ShowSprite(tbSprite.Value)
    End Sub

    Private Sub btnFirst_Click(sender As Object, e As EventArgs) Handles btnFirst.Click
        ShowSprite(1)
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        ' Prev and Next stop at the ends of the set.
        If m_nCurrentSprite > 1 Then ShowSprite(m_nCurrentSprite - 1)
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If m_nCurrentSprite < m_oSprites.Count Then ShowSprite(m_nCurrentSprite + 1)
    End Sub

    Private Sub btnLast_Click(sender As Object, e As EventArgs) Handles btnLast.Click
        ShowSprite(m_oSprites.Count)
    End Sub

    Private Sub btnNewSprite_Click(sender As Object, e As EventArgs) Handles btnNewSprite.Click
        ' New sprites go at the end; the menu items insert after or before the current one.
        InsertNewSprite(m_oSprites.Count + 1)
    End Sub

    Private Sub AfterCurrentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AfterCurrentToolStripMenuItem.Click
        InsertNewSprite(m_nCurrentSprite + 1)
    End Sub

    Private Sub BeforeCurrentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeforeCurrentToolStripMenuItem.Click
        InsertNewSprite(m_nCurrentSprite)
    End Sub

    ''' <summary>
    ''' Deletes the current sprite; the scratch pad loses its layers of it and the references to
    ''' later sprites move down one. The set always keeps one sprite.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If m_oSprites.Count = 0 Then Return
        ' The deleted number is still m_nCurrentSprite when the cells are told about it.
        m_oSprites.RemoveSprite(m_nCurrentSprite)
        For Each oCell As cell In m_oCells
            oCell.ProcessDeleteLayer(m_nCurrentSprite)
        Next
        ' An emptied set gets a blank sprite, so there is always one to show.
        If m_oSprites.Count = 0 Then m_oSprites.AddSprite(m_oSprites.NewSprite())
        ' Deleting the last of five shows the new last, sprite 4. Otherwise the sprite that moved
        ' into the deleted number is shown.
        ShowSprite(Math.Min(m_nCurrentSprite, m_oSprites.Count))
        UpdateLayerList()
        pbPad.Refresh()
    End Sub

    Private Sub DeleteAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllToolStripMenuItem.Click
        If MessageBox.Show("Delete all sprites?", My.Settings.cfgAppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        ' The list is emptied directly and the whole pad cleared, since no pad reference can stay
        ' valid.
        m_oSprites.m_cSprites.Clear()
        For Each oCell As cell In m_oCells
            oCell.Clear()
        Next
        m_oSprites.AddSprite(m_oSprites.NewSprite())
        ShowSprite(1)
        UpdateLayerList()
        pbPad.Refresh()
    End Sub

    Private Sub NewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewToolStripMenuItem.Click
        ' Unsaved work is offered to CloseEditor first; if it returns False the set is kept as it
        ' is.
        If CloseEditor() = False Then Return
        m_oSprites.Clear()
        For Each oCell As cell In m_oCells
            oCell.Clear()
        Next
        m_oSprites.AddSprite(m_oSprites.NewSprite())
        ' The blank start sprite is not an edit, and the empty file name gives the plain title.
        m_oSprites.Edited = False
        m_szFileName = ""
        Text = My.Settings.cfgSpriteEdTitle
        ShowSprite(1)
        UpdateLayerList()
        pbPad.Refresh()
    End Sub

    Private Sub LoadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadToolStripMenuItem.Click
        If CloseEditor() = False Then Return
        Dim oFileDialog As New OpenFileDialog
        oFileDialog.Filter = "Sprite Data Files (*.spt)|*.spt"
        ' The dialog opens in the project's folder.
        oFileDialog.InitialDirectory = frmMain.m_project.Location
        If oFileDialog.ShowDialog() = DialogResult.OK Then LoadSpriteFile(oFileDialog.FileName)
    End Sub

    Private Sub btnShiftUp_Click(sender As Object, e As EventArgs) Handles btnShiftUp.Click
        ' Each transform goes through ChangeCurrentSprite, so it is one undo step and repaints the
        ' editor and both pads.
        ChangeCurrentSprite(Sub(o) o.ShiftUp())
    End Sub

    Private Sub btnShiftDown_Click(sender As Object, e As EventArgs) Handles btnShiftDown.Click
        ChangeCurrentSprite(Sub(o) o.ShiftDown())
    End Sub

    Private Sub btnShiftL_Click(sender As Object, e As EventArgs) Handles btnShiftL.Click
        ChangeCurrentSprite(Sub(o) o.ShiftLeft())
    End Sub

    Private Sub btnShiftR_Click(sender As Object, e As EventArgs) Handles btnShiftR.Click
        ChangeCurrentSprite(Sub(o) o.ShiftRight())
    End Sub

    Private Sub btnFlipLR_Click(sender As Object, e As EventArgs) Handles btnFlipLR.Click
        ChangeCurrentSprite(Sub(o) o.FlipLR())
    End Sub

    Private Sub btnFlipUD_Click(sender As Object, e As EventArgs) Handles btnFlipUD.Click
        ChangeCurrentSprite(Sub(o) o.FlipUD())
    End Sub

    Private Sub btnInvert_Click(sender As Object, e As EventArgs) Handles btnInvert.Click
        ChangeCurrentSprite(Sub(o) o.Invert())
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ChangeCurrentSprite(Sub(o) o.Clear())
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' The buffer keeps a CSprite built from the current one until the next Copy; Paste does
        ' nothing before the first Copy.
        m_oSpriteBuffer = New CSprite(CurrentSprite())
    End Sub

    Private Sub btnPaste_Click(sender As Object, e As EventArgs) Handles btnPaste.Click
        If m_oSpriteBuffer Is Nothing Then Return
        ' Only pixels, multicolour and colours are pasted. UpdateControls then shows the pasted
        ' multicolour flag and colours.
        ChangeCurrentSprite(Sub(o) CopySpriteData(m_oSpriteBuffer, o))
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Flips the current sprite into another sprite, chosen by number, leaving the current one as
    ''' it is: left/right from the Flip L/R button's menu, up/down from the Flip U/D one.
    ''' </summary>
    Private Sub ToSpriteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToSpriteToolStripMenuItem.Click, ToSpriteToolStripMenuItem1.Click
        ' The suggested target is the next sprite, or the last one when the current one is last.
        ' Text that is not a number gives 0, which is rejected along with any number outside 1 to
        ' Count.
        Dim nTarget As Integer = Val(InputBox("Flip into sprite number (1 to " & m_oSprites.Count & "):", My.Settings.cfgAppName, CStr(Math.Min(m_nCurrentSprite + 1, m_oSprites.Count))))
        If nTarget < 1 Or nTarget > m_oSprites.Count Then Return

        Dim oTarget As CSprite = m_oSprites.m_cSprites(nTarget)
        CopySpriteData(CurrentSprite(), oTarget)
        ' The menu item clicked decides the flip: ToSpriteToolStripMenuItem flips left/right, the
        ' other up/down.
        If sender Is ToSpriteToolStripMenuItem Then
            oTarget.FlipLR()
        Else
            oTarget.FlipUD()
        End If
        m_oSprites.Edited = True
        ' The target is shown, which starts its own undo history.
        ShowSprite(nTarget)
    End Sub

    ''' <summary>
    ''' Writes text into the current sprite, three characters a line on two lines (rows 0-7 and
    ''' 8-15), from the character editor's set when it is open, otherwise the target's ROM set.
    ''' </summary>
    Private Sub btnAddText_Click(sender As Object, e As EventArgs) Handles btnAddText.Click
        Dim szText As String = InputBox("Text to add (three characters a line, two lines):", My.Settings.cfgAppName)
        ' An empty answer, as Cancel gives, does nothing.
        If szText = "" Then Return

        Dim oCharSet As CCharSet
        ' The character editor's set is used when that editor exists and holds one;
        ' m_eLastCharImportOption records which source was taken.
        If frmMain.m_frmCharacterEditor IsNot Nothing AndAlso frmMain.m_frmCharacterEditor.m_oCharSet IsNot Nothing Then
            oCharSet = frmMain.m_frmCharacterEditor.m_oCharSet
            m_eLastCharImportOption = Constants.ImportCharOption.optFromCharEditor
        Else
            oCharSet = New CCharSet
            m_eLastCharImportOption = Constants.ImportCharOption.optFromDefaultCharSet
        End If

        ChangeCurrentSprite(Sub(o)
                                ' Up to six characters are used; any more are ignored.
                                For nChar As Integer = 0 To Math.Min(szText.Length, 6) - 1
                                    ' Letters become screen codes 1-26, "@" 0; digits and signs keep their code.
                                    Dim nCode As Integer = Asc(Char.ToUpper(szText(nChar)))
                                    ' Lower case is raised first, so "a" and "A" (65) both become
                                    ' 1. Codes 32-63 stay as they are, and anything else becomes
                                    ' 32, a space.
                                    If nCode >= 64 And nCode <= 95 Then
                                        nCode -= 64
                                    ElseIf nCode < 32 Or nCode > 63 Then
                                        nCode = 32
                                    End If
                                    ' The first character of each line fills the top byte of the
                                    ' 24-bit row (shift 16), the second shift 8 and the third
                                    ' shift 0. Character 4 therefore goes to rows 8-15 at shift 8.
                                    Dim nShift As Integer = (2 - (nChar Mod 3)) * 8
                                    For nRow As Integer = 0 To 7
                                        Dim nSpriteRow As Integer = (nChar \ 3) * 8 + nRow
                                        ' The character's eight bits are cleared before its glyph
                                        ' row is put in, so the text replaces what was there and
                                        ' the rest of the row is kept.
                                        Dim nData As Integer = o.GetData(nSpriteRow) And Not (&HFF << nShift)
                                        o.SetData(nSpriteRow, nData Or (CInt(oCharSet.GetCharData(nCode, nRow)) << nShift))
                                    Next
                                Next
                            End Sub)
    End Sub

    Private Sub chkInclude_CheckedChanged(sender As Object, e As EventArgs) Handles chkInclude.CheckedChanged
        ' Guarded like chkMulti, so showing a sprite does not write its flag back.
        If Not m_bLoading And m_oSprites.Count > 0 Then m_oSprites.SetIncluded(m_nCurrentSprite, chkInclude.Checked)
    End Sub

    Private Sub txtDescription_TextChanged(sender As Object, e As EventArgs) Handles txtDescription.TextChanged
        If m_bLoading Or m_oSprites.Count = 0 Then Return
        m_oSprites.SetSpriteDescription(m_nCurrentSprite, txtDescription.Text)
        m_oSprites.Edited = True
    End Sub

    Private Sub txtLinks_TextChanged(sender As Object, e As EventArgs) Handles txtLinks.TextChanged
        If m_bLoading Or m_oSprites.Count = 0 Then Return
        ' Links change the preview at once: the draw list is rebuilt and the preview repainted.
        CurrentSprite().Links = txtLinks.Text
        m_oSprites.Edited = True
        UpdateDrawList()
        lblPreview.Refresh()
    End Sub

    ''' <summary>
    ''' Gives the current sprite's colours, multicolour and expansion to a range of sprites.
    ''' </summary>
    Private Sub RangeOperationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RangeOperationsToolStripMenuItem.Click
        Dim szRange As String = InputBox("Give the colours, multicolour and expansion of sprite " & m_nCurrentSprite & " to sprites (e.g. 1-" & m_oSprites.Count & "):", My.Settings.cfgAppName, "1-" & m_oSprites.Count)
        If szRange = "" Then Return
        ' The range is one pair: "2-5" means 2 to 5 and "4" just 4. Ends are clamped, so "0-99" in
        ' a set of ten means 1 to 10, and a reversed range such as "5-2" changes nothing. An end
        ' that is not a number counts as 0.
        Dim szBounds() As String = szRange.Split("-"c)
        Dim nFrom As Integer = Math.Max(1, CInt(Val(szBounds(0))))
        Dim nTo As Integer = Math.Min(m_oSprites.Count, CInt(Val(szBounds(szBounds.Length - 1))))
        Dim oSource As CSprite = CurrentSprite()

        ' The current sprite is in the range too and gets its own values back.
        For nSprite As Integer = nFrom To nTo
            Dim oSprite As CSprite = m_oSprites.m_cSprites(nSprite)
            oSprite.CopyColours(oSource)
            oSprite.ExpandX = oSource.ExpandX
            oSprite.ExpandY = oSource.ExpandY
        Next
        ' Only the set is marked as edited; no undo step is recorded.
        m_oSprites.Edited = True
        UpdateControls()
        pbPad.Refresh()
    End Sub

    ' Import from the DATA or byte lines of the open listing.
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Dim oSource As frmProgram = frmMain.m_project.CurrentSource
        If oSource Is Nothing Then
            MessageBox.Show("Open the listing that holds the sprite data first.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim lBytes As New List(Of Byte)
        ' Lines are split at LF. In each line "data" is looked for first and only then "byte",
        ' anywhere in the line and in any case.
        For Each szLine As String In oSource.FastColoredTextBox1.Text.Split(CChar(vbLf))
            ' The values follow DATA (BASIC) or byte/.byte (assembly), up to a comment or the
            ' next statement.
            Dim nPos As Integer = szLine.IndexOf("data", StringComparison.OrdinalIgnoreCase)
            If nPos < 0 Then nPos = szLine.IndexOf("byte", StringComparison.OrdinalIgnoreCase)
            If nPos >= 0 Then
                ' The values run from just after the four-letter keyword to the first ":", ";" or
                ' "/". For example, "10 DATA 0,255,24:REM" gives 0, 255 and 24.
                Dim szValues As String = szLine.Substring(nPos + 4).Split(New Char() {":"c, ";"c, "/"c})(0)
                For Each szValue As String In szValues.Split(","c)
                    Dim nValue As Integer = dlgExportToMemory.ParseAddress(szValue)
                    ' Values that ParseAddress cannot read, or that lie outside 0 to 255, are
                    ' dropped. Bytes from all lines run on as one stream before being cut into
                    ' sprites.
                    If nValue >= 0 And nValue <= 255 Then lBytes.Add(nValue)
                Next
            End If
        Next
        ' cfgPadSprites decides whether each sprite in the stream takes 63 or 64 bytes.
        AppendSprites(SpritesFromBytes(lBytes, My.Settings.cfgPadSprites))
    End Sub

    ' Import from the program's memory.
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        Dim nAddress As Integer = dlgExportToMemory.ParseAddress(InputBox("Address of the first sprite ($hex or decimal):", My.Settings.cfgAppName, "$2000"))
        ' -1 is the failure value of ParseAddress, and no sprites are read then.
        If nAddress = -1 Then Return
        Dim nSprites As Integer = Val(InputBox("Number of sprites:", My.Settings.cfgAppName, "1"))
        Dim nSize As Integer = If(My.Settings.cfgPadSprites, 64, 63)

        Dim lBytes As New List(Of Byte)
        ' Reading stops at the end of RAM. At $2000 (8192), two unpadded sprites read 8192 to
        ' 8317, and a count of 0 reads nothing.
        For nPos As Integer = nAddress To Math.Min(nAddress + nSprites * nSize, frmMain.m_oMemory.m_byRAM.GetUpperBound(0) + 1) - 1
            lBytes.Add(frmMain.m_oMemory.m_byRAM(nPos))
        Next
        AppendSprites(SpritesFromBytes(lBytes, My.Settings.cfgPadSprites))
    End Sub

    ' Import the sprites of another sprite file.
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Dim oFileDialog As New OpenFileDialog
        oFileDialog.Filter = "Sprite Data Files (*.spt)|*.spt"
        oFileDialog.InitialDirectory = frmMain.m_project.Location
        If oFileDialog.ShowDialog() <> DialogResult.OK Then Return

        Dim oImport As New CSprites
        ' A file that cannot be read adds nothing and shows no message; its scratch pad is not
        ' loaded.
        If oImport.LoadSprites(oFileDialog.FileName, Nothing) Then
            Dim lSprites As New List(Of CSprite)
            For Each oSprite As CSprite In oImport.m_cSprites
                lSprites.Add(oSprite)
            Next
            AppendSprites(lSprites)
        End If
    End Sub

#End Region

#Region "Scratch pad"

    Private Function CurrentCell() As cell
        ' The selected cell, at the pad position set in pbPad_MouseClick and reset by
        ' LoadSpriteFile.
        Return m_oCells(m_nCellXPos, m_nCellYPos)
    End Function

    ''' <summary>
    ''' Lists the layers of the selected cell, layer 1 (drawn on top) first.
    ''' </summary>
    Private Sub UpdateLayerList()
        lbPriority.Items.Clear()
        ' Numbers outside the set are listed bare, without a description.
        For Each nId As Byte In CurrentCell().GetRenderSequence()
            If nId >= 1 And nId <= m_oSprites.Count Then
                lbPriority.Items.Add(nId & ": " & m_oSprites.GetSpriteDescription(nId))
            Else
                lbPriority.Items.Add(nId.ToString)
            End If
        Next
        ' Clearing the items leaves nothing selected, so the layer buttons stay disabled until a
        ' caller selects a layer.
        SetInvertButton()
    End Sub

    ''' <summary>
    ''' Sets the layer buttons for the selected layer: the invert button says whether it is
    ''' inverted, the labels give its offset; with no layer they are disabled.
    ''' </summary>
    Private Sub SetInvertButton()
        ' List index 0 is layer 1; no selection gives 0 and disables the buttons.
        Dim nLayer As Integer = lbPriority.SelectedIndex + 1
        For Each ctl As Control In New Control() {btnMoveUp, btnMoveDown, btnRemove, btnExpX, btnExpY, btnSPColour, btnSPFlipLR, btnSPFlipUD, btnSPInvert, btnUp, btnDown, btnLeft, btnRight, btnReset}
            ctl.Enabled = nLayer > 0
        Next
        If nLayer < 1 Then
            btnSPInvert.Text = "Invert"
            lblXOffset.Text = "X: 0"
            lblYOffset.Text = "Y: 0"
            Return
        End If
        btnSPInvert.Text = If(CurrentCell().GetSpriteInverted(nLayer), "Uninvert", "Invert")
        lblXOffset.Text = "X: " & CurrentCell().XOffset(nLayer)
        lblYOffset.Text = "Y: " & CurrentCell().YOffset(nLayer)
    End Sub

    ''' <summary>
    ''' Applies a change to the selected layer of the selected cell.
    ''' </summary>
    Private Sub ChangeLayer(ByVal oChange As Action(Of cell, Integer))
        ' The cell methods take the 1-based layer number; with nothing selected the change is
        ' skipped.
        Dim nLayer As Integer = lbPriority.SelectedIndex + 1
        If nLayer < 1 Then Return
        oChange(CurrentCell(), nLayer)
        m_oSprites.Edited = True
        ' SetInvertButton runs after the change so the invert label and offsets show the new
        ' values.
        SetInvertButton()
        pbPad.Refresh()
    End Sub

    ''' <summary>
    ''' Removes the selected layer from the selected cell.
    ''' </summary>
    Private Sub RemoveSprite()
        Dim nIndex As Integer = lbPriority.SelectedIndex
        If nIndex < 0 Then Return
        ' Remove takes the list index, not the layer number.
        CurrentCell().Remove(nIndex)
        UpdateLayerList()
        ' The selection stays at the same place or moves to the new last item, so removing the
        ' third of three selects the second.
        If lbPriority.Items.Count > 0 Then lbPriority.SelectedIndex = Math.Min(nIndex, lbPriority.Items.Count - 1)
        m_oSprites.Edited = True
        pbPad.Refresh()
    End Sub

    Private Function SourceCellSize() As Size
        Dim nScale As Integer = If(optTwoX.Checked, 2, 1)
        ' A sprite is 24 by 21 pixels, doubled with optTwoX, plus a 3-pixel margin each side: 30
        ' by 27 at 1x, 54 by 48 at 2x.
        Return New Size(24 * nScale + 6, 21 * nScale + 6)
    End Function

    Private Sub UpdateSourceSize()
        Dim sz As Size = SourceCellSize()
        ' As many cells as fit across the panel beside its scroll bar, at least one. For example,
        ' 283 usable pixels at 1x give 9 columns, and 20 sprites then need (20 + 8) \ 9 = 3 rows,
        ' a 270 by 81 box.
        Dim nColumns As Integer = Math.Max(1, (Panel1.ClientSize.Width - SystemInformation.VerticalScrollBarWidth) \ sz.Width)
        pbSpriteSource.Size = New Size(nColumns * sz.Width, Math.Max(1, (m_oSprites.Count + nColumns - 1) \ nColumns) * sz.Height)
    End Sub

    ''' <summary>
    ''' The number of the sprite shown at a point of the sprites pad, 0 for none.
    ''' </summary>
    Private Function GetSourceSpriteAt(ByVal nX As Integer, ByVal nY As Integer) As Integer
        Dim sz As Size = SourceCellSize()
        Dim nColumns As Integer = Math.Max(1, pbSpriteSource.Width \ sz.Width)
        ' A point right of the last column gives 0 rather than wrapping to the next row.
        If nX < 0 Or nY < 0 Or nX \ sz.Width >= nColumns Then Return 0
        ' At 2x with five columns, the point (120, 60) is row 1, column 2, so it is sprite 1*5 + 2
        ' + 1 = 8; a number past Count gives 0.
        Dim nSprite As Integer = (nY \ sz.Height) * nColumns + (nX \ sz.Width) + 1
        Return If(nSprite <= m_oSprites.Count, nSprite, 0)
    End Function

    Private Sub pbSpriteSource_Paint(sender As Object, e As PaintEventArgs) Handles pbSpriteSource.Paint
        Dim sz As Size = SourceCellSize()
        Dim nColumns As Integer = Math.Max(1, pbSpriteSource.Width \ sz.Width)
        ' Nearest-neighbour scaling keeps the sprite pixels sharp at 2x.
        e.Graphics.InterpolationMode = InterpolationMode.NearestNeighbor
        e.Graphics.PixelOffsetMode = PixelOffsetMode.Half
        For nSprite As Integer = 1 To m_oSprites.Count
            Dim nX As Integer = ((nSprite - 1) Mod nColumns) * sz.Width
            Dim nY As Integer = ((nSprite - 1) \ nColumns) * sz.Height
            ' Each sprite is drawn inside its 3-pixel margin, on the same grid that
            ' GetSourceSpriteAt uses.
            e.Graphics.DrawImage(CType(m_oSprites.m_cSprites(nSprite), CSprite).Render(False), nX + 3, nY + 3, sz.Width - 6, sz.Height - 6)
            If nSprite = m_nSpriteID Then
                ' The picked sprite, m_nSpriteID, is outlined in the reorder colour.
                e.Graphics.DrawRectangle(New Pen(My.Settings.cfgSptReorderColour, 2), nX + 1, nY + 1, sz.Width - 2, sz.Height - 2)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Picks a sprite from the sprites pad: in reorder mode as the one to move (dropped where the
    ''' button is let go), otherwise for drawing into the pad, by click or by dragging it there.
    ''' </summary>
    Private Sub pbSpriteSource_MouseDown(sender As Object, e As MouseEventArgs) Handles pbSpriteSource.MouseDown
        Dim nSprite As Integer = GetSourceSpriteAt(e.X, e.Y)
        If nSprite = 0 Then Return
        ' The press point is kept for MouseUp in reorder mode, which finds the sprite to move from
        ' it.
        m_SpriteSourceX = e.X
        m_SpriteSourceY = e.Y
        m_nSpriteID = nSprite
        pbSpriteSource.Refresh()
        ' In reorder mode the sprite is only picked; MouseUp moves it.
        If ReorderToolStripMenuItem.Checked Then Return

        m_nDrawMode = modeDraw
        lblStatus.Text = "Mode : Draw (click in the pad to place sprite " & nSprite & ", Escape to select)"
        ' The sprite number is passed as the drag data. Draw mode is already set, so a plain click
        ' without dragging still lets the next pad click place the sprite.
        pbSpriteSource.DoDragDrop(nSprite, DragDropEffects.Copy)
    End Sub

    Private Sub pbSpriteSource_MouseUp(sender As Object, e As MouseEventArgs) Handles pbSpriteSource.MouseUp
        If Not ReorderToolStripMenuItem.Checked Then Return
        Dim nFrom As Integer = GetSourceSpriteAt(m_SpriteSourceX, m_SpriteSourceY)
        Dim nTo As Integer = GetSourceSpriteAt(e.X, e.Y)
        ' Nothing happens if either end is off a sprite or both are the same.
        If nFrom = 0 Or nTo = 0 Or nFrom = nTo Then Return

        m_oSprites.MoveSprite(nFrom, nTo)
        ' The pad refers to sprites by number, so its references follow the move.
        For Each oCell As cell In m_oCells
            ' All eight layers of each cell are checked, and the moved sprite is tested first so
            ' it is not shifted again. Moving 2 to 5 turns references to 2 into 5 and 3-5 into
            ' 2-4; moving 5 to 2 turns 5 into 2 and 2-4 into 3-5.
            For nLayer As Integer = 1 To 8
                Dim nId As Integer = oCell.GetSpriteID(nLayer)
                If nId = nFrom Then
                    oCell.SetSpriteID(nLayer, nTo)
                ElseIf nFrom < nTo And nId > nFrom And nId <= nTo Then
                    oCell.SetSpriteID(nLayer, nId - 1)
                ElseIf nFrom > nTo And nId >= nTo And nId < nFrom Then
                    oCell.SetSpriteID(nLayer, nId + 1)
                End If
            Next
        Next
        ' The moved sprite stays picked and becomes the current one.
        m_nSpriteID = nTo
        ShowSprite(nTo)
        UpdateLayerList()
        pbPad.Refresh()
    End Sub

    Private Sub ReorderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReorderToolStripMenuItem.Click
        If ReorderToolStripMenuItem.Checked Then
            ' Switching reorder on shows the scratch pad tab and leaves draw mode, so pad clicks
            ' only select cells.
            TabControl1.SelectedTab = tbScratchpad
            m_nDrawMode = modeSelect
            lblStatus.Text = "Mode : Reorder (drag a sprite in the 'Sprites' pad to its new place)"
        Else
            lblStatus.Text = SZ_MODE_SELECT
        End If
    End Sub

    Private Sub optOneX_CheckedChanged(sender As Object, e As EventArgs) Handles optOneX.CheckedChanged, optTwoX.CheckedChanged
        ' Both size options share this handler; the box is resized before it is repainted.
        UpdateSourceSize()
        pbSpriteSource.Refresh()
    End Sub

    Private Sub cboMagnification_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMagnification.SelectedIndexChanged
        m_lMagFactor = cboMagnification.SelectedIndex + 1
        ' Cells are 48 by 42 at factor 1, the size of a sprite expanded both ways (24 by 21
        ' doubled). At factor 3 each cell is 144 by 126.
        pbPad.Size = New Size(CELLS_X * 48 * m_lMagFactor, CELLS_Y * 42 * m_lMagFactor)
        pbPad.Refresh()
    End Sub

    Private Sub pbPad_MouseWheel(sender As Object, e As MouseEventArgs) Handles pbPad.MouseWheel
        ' Wheel up zooms in one step and wheel down zooms out one, stopping at the first and last
        ' entries.
        Dim nIndex As Integer = cboMagnification.SelectedIndex + If(e.Delta > 0, 1, -1)
        If nIndex >= 0 And nIndex < cboMagnification.Items.Count Then cboMagnification.SelectedIndex = nIndex
    End Sub

    ''' <summary>
    ''' Draws every cell's layers, the last layer first so that layer 1 lies on top, each with its
    ''' offset, flips, inversion, colour and expansion; then the grid and the selected cell.
    ''' </summary>
    Private Sub pbPad_Paint(sender As Object, e As PaintEventArgs) Handles pbPad.Paint
        Dim g As Graphics = e.Graphics
        Dim nCellW As Integer = 48 * m_lMagFactor
        Dim nCellH As Integer = 42 * m_lMagFactor
        g.InterpolationMode = InterpolationMode.NearestNeighbor
        g.PixelOffsetMode = PixelOffsetMode.Half

        For nX As Integer = 0 To CELLS_X - 1
            For nY As Integer = 0 To CELLS_Y - 1
                Dim oCell As cell = m_oCells(nX, nY)
                ' Layers are painted from the last to the first, so layer 1 ends on top.
                For nLayer As Integer = oCell.GetRenderSequence().Count To 1 Step -1
                    Dim nId As Integer = oCell.GetSpriteID(nLayer)
                    If nId >= 1 And nId <= m_oSprites.Count Then
                        ' Transforms are applied to a CSprite built for drawing from the set's
                        ' sprite. A layer colour of 99 keeps the sprite's own colour.
                        Dim oSprite As New CSprite(CType(m_oSprites.m_cSprites(nId), CSprite))
                        If oCell.GetSpriteInverted(nLayer) Then oSprite.Invert()
                        If oCell.GetSpriteFlippedLR(nLayer) Then oSprite.FlipLR()
                        If oCell.GetSpriteFlippedUD(nLayer) Then oSprite.FlipUD()
                        If oCell.GetSpriteColour(nLayer) <> 99 Then oSprite.Colour = oCell.GetSpriteColour(nLayer)
                        Dim bmp As Bitmap = oSprite.RenderTransparent(oCell.GetSpriteExpandedX(nLayer), oCell.GetSpriteExpandedY(nLayer))
                        ' Offsets are in sprite pixels, each two pad pixels wide before
                        ' magnification, so an X offset of 3 at factor 2 moves the layer 12 pixels
                        ' right.
                        Dim rc As New Rectangle(nX * nCellW + oCell.XOffset(nLayer) * 2 * m_lMagFactor, nY * nCellH + oCell.YOffset(nLayer) * 2 * m_lMagFactor, bmp.Width * m_lMagFactor, bmp.Height * m_lMagFactor)
                        g.DrawImage(bmp, rc)
                        ' Only the selected layer of the selected cell gets the yellow outline.
                        If nX = m_nCellXPos And nY = m_nCellYPos And nLayer = lbPriority.SelectedIndex + 1 Then g.DrawRectangle(Pens.Yellow, rc)
                    End If
                Next
            Next
        Next

        If m_bShowGrid Then
            ' Grid lines are drawn only between cells, not round the edge.
            For nX As Integer = 1 To CELLS_X - 1
                g.DrawLine(Pens.Gray, nX * nCellW, 0, nX * nCellW, CELLS_Y * nCellH)
            Next
            For nY As Integer = 1 To CELLS_Y - 1
                g.DrawLine(Pens.Gray, 0, nY * nCellH, CELLS_X * nCellW, nY * nCellH)
            Next
        End If
        ' The red box marks the selected cell and is drawn last, over everything else.
        g.DrawRectangle(Pens.Red, m_nCellXPos * nCellW, m_nCellYPos * nCellH, nCellW - 1, nCellH - 1)
    End Sub

    ''' <summary>
    ''' Selects the clicked cell. In draw mode the chosen sprite is first placed there as layer 1;
    ''' in copy mode the previously selected cell is copied there.
    ''' </summary>
    Private Sub pbPad_MouseClick(sender As Object, e As MouseEventArgs) Handles pbPad.MouseClick
        ' The cell is the point divided by the magnified cell size: at factor 2, X = 200 is column
        ' 200 \ 96 = 2.
        Dim nX As Integer = e.X \ (48 * m_lMagFactor)
        Dim nY As Integer = e.Y \ (42 * m_lMagFactor)
        If nX < 0 Or nY < 0 Or nX >= CELLS_X Or nY >= CELLS_Y Then Return

        If m_nDrawMode = modeDraw Then
            ' Only the left button places a sprite, and only when a picked sprite is in the set.
            If e.Button = MouseButtons.Left And m_nSpriteID >= 1 And m_nSpriteID <= m_oSprites.Count Then
                m_oCells(nX, nY).AddSprite(m_nSpriteID)
                m_oSprites.Edited = True
            End If
        ElseIf m_nDrawMode = modeCopy Then
            ' CurrentCell is still the previously selected cell here, because the position is
            ' updated below. Its layers are copied through ToString and SetSprites, with the
            ' target cleared first.
            Dim szSource As String = CurrentCell().ToString()
            m_oCells(nX, nY).Clear()
            m_oCells(nX, nY).SetSprites(szSource)
            m_bCopyingCell = False
            ' A copy is a single action, after which the mode returns to select.
            m_nDrawMode = modeSelect
            lblStatus.Text = SZ_MODE_SELECT
            m_oSprites.Edited = True
        End If

        m_nCellXPos = nX
        m_nCellYPos = nY
        UpdateLayerList()
        ' The top layer of the new cell is selected so the layer buttons are ready.
        If lbPriority.Items.Count > 0 Then lbPriority.SelectedIndex = 0
        pbPad.Refresh()
    End Sub

    Private Sub lbPriority_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbPriority.SelectedIndexChanged
        SetInvertButton()
    End Sub

    Private Sub lbPriority_MouseClick(sender As Object, e As MouseEventArgs) Handles lbPriority.MouseClick
        ' Outlines the clicked layer in the pad.
        pbPad.Refresh()
    End Sub

    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        Dim nIndex As Integer = lbPriority.SelectedIndex
        ' The top layer, index 0, cannot move up; the selection follows the moved layer.
        If nIndex < 1 Then Return
        CurrentCell().MoveUp(nIndex)
        UpdateLayerList()
        lbPriority.SelectedIndex = nIndex - 1
        m_oSprites.Edited = True
        pbPad.Refresh()
    End Sub

    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        Dim nIndex As Integer = lbPriority.SelectedIndex
        ' The last layer cannot move down.
        If nIndex < 0 Or nIndex >= lbPriority.Items.Count - 1 Then Return
        CurrentCell().MoveDown(nIndex)
        UpdateLayerList()
        lbPriority.SelectedIndex = nIndex + 1
        m_oSprites.Edited = True
        pbPad.Refresh()
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        RemoveSprite()
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        ChangeLayer(Sub(c, n) c.RePosUp(n))
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        ChangeLayer(Sub(c, n) c.RePosDown(n))
    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click
        ChangeLayer(Sub(c, n) c.RePosLeft(n))
    End Sub

    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click
        ChangeLayer(Sub(c, n) c.RePosRight(n))
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ChangeLayer(Sub(c, n) c.Reset(n))
    End Sub

    Private Sub btnResetAll_Click(sender As Object, e As EventArgs) Handles btnResetAll.Click
        ' Unlike ChangeLayer, this works on the whole cell and needs no selected layer.
        CurrentCell().ResetAll()
        m_oSprites.Edited = True
        SetInvertButton()
        pbPad.Refresh()
    End Sub

    Private Sub btnExpX_Click(sender As Object, e As EventArgs) Handles btnExpX.Click
        ChangeLayer(Sub(c, n) c.SetSpriteExpandedX(n, Not c.GetSpriteExpandedX(n)))
    End Sub

    Private Sub btnExpY_Click(sender As Object, e As EventArgs) Handles btnExpY.Click
        ChangeLayer(Sub(c, n) c.SetSpriteExpandedY(n, Not c.GetSpriteExpandedY(n)))
    End Sub

    Private Sub btnSPFlipLR_Click(sender As Object, e As EventArgs) Handles btnSPFlipLR.Click
        ChangeLayer(Sub(c, n) c.SetSpriteFlippedLR(n, Not c.GetSpriteFlippedLR(n)))
    End Sub

    Private Sub btnSPFlipUD_Click(sender As Object, e As EventArgs) Handles btnSPFlipUD.Click
        ChangeLayer(Sub(c, n) c.SetSpriteFlippedUD(n, Not c.GetSpriteFlippedUD(n)))
    End Sub

    Private Sub btnSPInvert_Click(sender As Object, e As EventArgs) Handles btnSPInvert.Click
        ChangeLayer(Sub(c, n) c.SetSpriteInverted(n, Not c.GetSpriteInverted(n)))
    End Sub

    ''' <summary>
    ''' Gives the selected layer its own colour; the colour 99 means the sprite's own.
    ''' </summary>
    Private Sub btnSPColour_Click(sender As Object, e As EventArgs) Handles btnSPColour.Click
        Dim nLayer As Integer = lbPriority.SelectedIndex + 1
        If nLayer < 1 Then Return
        Dim nColour As Integer = CurrentCell().GetSpriteColour(nLayer)
        Dim nId As Integer = CurrentCell().GetSpriteID(nLayer)
        ' The palette starts from the layer's own colour, or from the sprite's colour when the
        ' layer has 99.
        If nColour = 99 And nId >= 1 And nId <= m_oSprites.Count Then nColour = CType(m_oSprites.m_cSprites(nId), CSprite).Colour
        Dim dlg As New dlgPalette(nColour, True)
        If dlg.ShowDialog() = DialogResult.OK Then
            ' Cancelling leaves the layer's colour alone.
            ChangeLayer(Sub(c, n) c.SetSpriteColor(n, dlg.SpriteColour))
        End If
    End Sub

    Private Sub ItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ItemToolStripMenuItem.Click
        ' Only the selected cell is emptied.
        CurrentCell().Clear()
        m_oSprites.Edited = True
        UpdateLayerList()
        pbPad.Refresh()
    End Sub

    Private Sub CopyCellToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyCellToolStripMenuItem.Click
        TabControl1.SelectedTab = tbScratchpad
        m_bCopyingCell = True
        ' The next pad click copies the selected cell to the clicked one.
        m_nDrawMode = modeCopy
        lblStatus.Text = "Mode : Copy (click the cell to copy the selected cell to, Escape to select)"
    End Sub

    Private Sub ClearScratchPadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearScratchPadToolStripMenuItem.Click
        ' The cells are cleared only after confirmation.
        If MessageBox.Show("Clear the scratch pad?", My.Settings.cfgAppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        For Each oCell As cell In m_oCells
            oCell.Clear()
        Next
        m_oSprites.Edited = True
        UpdateLayerList()
        pbPad.Refresh()
    End Sub

    Private Sub GridToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GridToolStripMenuItem.Click
        ' The grid follows the menu item's checked state.
        m_bShowGrid = GridToolStripMenuItem.Checked
        pbPad.Refresh()
    End Sub

#End Region

End Class
