' Handles the screen designer's interaction events. These cover picking a character code by
' dragging from the key map or the character grid, and switching between single, multi and
' extended colour modes. They also cover border display and colour, the colour dialogs, CharPad
' import and moving between screens. The handlers share form state, chiefly m_nCurrentCharCode,
' m_nScreenMode (mirrored into SDscreens.ScreenMode), m_nCurrentScreen and the floating palette
' references. Most handlers follow the same order: update that state, set SDscreens.Edited when
' screen data changed, then Refresh lblScreen or pbKeyMap so the new state is painted. Each mode
' switch closes every open floating palette and opens the one for the new mode, so only one
' palette field is set afterwards.
Partial Public Class frmScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting the Copy effect lets drops from the key map and grid land here, since both start
    ''' their drags with DragDropEffects.Copy; a drag that is never given an effect is refused.
    ''' </summary>
    Private Sub lblScreen_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblScreen.DragOver
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub pbKeyMap_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbKeyMap.MouseDown
        Dim nX As Integer
        Dim nY As Integer

        ' The key map is a grid of 20-pixel cells, so integer division of the click position gives
        ' the cell: a click at (45, 63) gives column 2, row 3.
        nX = Int(e.X / 20)
        nY = Int(e.Y / 20)

        ' Any exception, for example a cell outside the lookup table's bounds, is swallowed, so
        ' such a click selects and drags nothing.
        Try
            ' The boundary is placed at the cell's origin and sized 18 pixels square, so it fits
            ' inside the 20-pixel cell pitch.
            m_mapKeyBoundary.X = nX * 20
            m_mapKeyBoundary.Y = nY * 20
            m_mapKeyBoundary.Width = 18
            m_mapKeyBoundary.Height = 18
            ' m_nLayout picks which of the two lookup tables, both indexed row then column, maps
            ' the cell to a character code.
            If m_nLayout = 1 Then
                m_nCurrentCharCode = charCodes(nY, nX)
            Else
                m_nCurrentCharCode = charCodesLayout2(nY, nX)
            End If

            ' The reverse option adds 128 to the code, so code 1 becomes 129; without it, any
            ' table value of 128 or more is brought back below 128.
            If chkReverse.Checked = True Then
                m_nCurrentCharCode += 128
            Else
                If m_nCurrentCharCode >= 128 Then m_nCurrentCharCode -= 128
            End If
            m_mapKeyBoundary.X = 20 * nX
            m_mapKeyBoundary.Y = 20 * nY
            pbKeyMap.Refresh()
            ' The character code itself is the drag payload. DoDragDrop does not return until the
            ' drop finishes or is cancelled.
            pbKeyMap.DoDragDrop(m_nCurrentCharCode, DragDropEffects.Copy)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selects the clicked row, then either opens the tools menu (right button) or takes the row's
    ''' code and starts a drag.
    ''' </summary>
    Private Sub dgChars_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgChars.CellMouseDown
        Dim nX As Integer
        Dim szChar As String
        Dim tok() As String

        nX = e.RowIndex
        ' RowIndex is -1 for header clicks, so the selection and code lookup are done only for
        ' real rows.
        If nX >= 0 Then
            dgChars.ClearSelection()
            dgChars.Rows(nX).Selected = True
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStripTools.Show()
        Else
            If nX >= 0 Then
                ' The first space-separated token of the selected cell's text is parsed as the
                ' code, so a cell reading "65 ..." yields 65.
                tok = dgChars.SelectedCells(0).Value.split(" ")
                m_nCurrentCharCode = Convert.ToUInt32(tok(0))
            End If
            ' The drag payload here is the row index, not the code; the code is kept in
            ' m_nCurrentCharCode for whoever handles the drop.
            dgChars.DoDragDrop(nX, DragDropEffects.Copy)
        End If
    End Sub

    ''' <summary>
    ''' Shifts the current code by 128 in place, so 5 becomes 133 when checked and 133 goes back to
    ''' 5 when unchecked, then redraws the grid and key map in the new set.
    ''' </summary>
    Private Sub chkReverse_CheckedChanged(sender As Object, e As EventArgs) Handles chkReverse.CheckedChanged
        Dim nCurrCode As Integer

        nCurrCode = m_nCurrentCharCode
        If chkReverse.Checked = True Then
            m_nCurrentCharCode = 128 + nCurrCode
        Else
            m_nCurrentCharCode = nCurrCode - 128

        End If
        Call RefreshDGChars(False)
        pbKeyMap.Refresh()
    End Sub

    ''' <summary>
    ''' Both import menu items run the same scratchpad import.
    ''' </summary>
    Private Sub ImportScratchpadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportScratchpadToolStripMenuItem.Click
        ImportFromScratchpad()
    End Sub

    Private Sub ImportScrachPadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportScrachPadToolStripMenuItem.Click
        ImportFromScratchpad()
    End Sub

    ''' <summary>
    ''' Single colour mode: updates both mode copies, menu checks and the label, redraws, then swaps
    ''' in the standard floating palette.
    ''' </summary>
    Private Sub SingleColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SingleColourToolStripMenuItem.Click
        m_nScreenMode = Constants.ScreenMode.SingleColour
        SDscreens.ScreenMode = Constants.ScreenMode.SingleColour

        MulticolourToolStripMenuItem1.Checked = False
        SingleColourToolStripMenuItem.Checked = True
        ExtendedColourToolStripMenuItem.Checked = False
        ECMColoursToolStripMenuItem.Visible = False
        ColoursToolStripMenuItem.Visible = True


        lblScreenMode.Text = "Mode : Normal"
        ShowModeColours()
        RefreshDGChars(False)
        lblScreen.Refresh()
        ' The multicolour checkbox is hidden unless the target is one of the three VIC-20 types,
        ' where it stays available in this mode.
        If Not (frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20 Or frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20_3K Or frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20_8K) Then
            chkMulticolour.Visible = False
        End If
        If SingleColourToolStripMenuItem.Checked = True Then
            ' All three palette windows are closed and released first, so the standard palette
            ' below is always a fresh instance.
            If m_oFltECMPalette IsNot Nothing Then
                m_oFltECMPalette.Close()
                m_oFltECMPalette = Nothing
            End If
            If m_oFltExtPalette IsNot Nothing Then
                m_oFltExtPalette.Close()
                m_oFltExtPalette = Nothing
            End If
            If m_oFltPalette IsNot Nothing Then
                m_oFltPalette.Close()
                m_oFltPalette = Nothing
            End If
            If m_oFltPalette Is Nothing Then
                m_oFltPalette = New frmFltPalette
                ' The palette keeps a reference to this form in m_oSD so it can reach the
                ' designer.
                m_oFltPalette.m_oSD = Me
                m_oFltPalette.Show()
                m_oFltPalette.BringToFront()
            Else
                m_oFltPalette.BringToFront()
            End If

        End If
    End Sub

    Private Sub MulticolourToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MulticolourToolStripMenuItem1.Click

        ' nMultiPixelWidth is set only on this path; the single and extended handlers leave it
        ' unchanged.
        m_nScreenMode = Constants.ScreenMode.Multicolour
        nMultiPixelWidth = 4
        SDscreens.ScreenMode = Constants.ScreenMode.Multicolour

        MulticolourToolStripMenuItem1.Checked = True
        SingleColourToolStripMenuItem.Checked = False
        ExtendedColourToolStripMenuItem.Checked = False
        ECMColoursToolStripMenuItem.Visible = False
        ColoursToolStripMenuItem.Visible = True


        lblScreenMode.Text = "Mode : Multi-colour"
        ShowModeColours()
        RefreshDGChars(False)
        lblScreen.Refresh()
        ' In multicolour mode the checkbox is shown for every target, unlike single colour mode.
        chkMulticolour.Visible = True

        If m_oFltECMPalette IsNot Nothing Then
            m_oFltECMPalette.Close()
            m_oFltECMPalette = Nothing
        End If
        If m_oFltExtPalette IsNot Nothing Then
            m_oFltExtPalette.Close()
            m_oFltExtPalette = Nothing
        End If
        If m_oFltPalette IsNot Nothing Then
            m_oFltPalette.Close()
            m_oFltPalette = Nothing
        End If

        m_oFltPalette = New frmFltPalette
        m_oFltPalette.m_oSD = Me
        m_oFltPalette.Show()
        m_oFltPalette.BringToFront()
    End Sub

    Private Sub ExtendedColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtendedColourToolStripMenuItem.Click
        ' A real menu click passes EventArgs; a direct call passing Nothing skips the warning, the
        ' colour reset and the grid rebuild, so the current ECM colours are kept.
        If e IsNot Nothing Then
            ' Screens using codes of 64 or more only get a warning; nothing is replaced here.
            If SDscreens.HasInvalidCharacters(m_nCurrentScreen) = True Then
                MessageBox.Show("Only the first 64 characters are available in Extended Colour Mode. This screen has characters codes > than 64 and will need to be replaced.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' A menu click resets all four background colours and the character colour to fixed
            ' defaults.
            m_nD021Colour = Constants.SPColours.SPColourBlue
            m_nD022Colour = Constants.SPColours.SPColourBlack
            m_nD023Colour = Constants.SPColours.SPColourYellow
            m_nD024Colour = Constants.SPColours.SPColourGreen
            m_nECMCharColour = Constants.SPColours.SPColourCyan
        End If
        ' Extended colour mode has no multicolour option, so the checkbox is hidden.
        chkMulticolour.Visible = False
        m_nScreenMode = Constants.ScreenMode.ExtendedColour
        SDscreens.ScreenMode = Constants.ScreenMode.ExtendedColour

        MulticolourToolStripMenuItem1.Checked = False
        SingleColourToolStripMenuItem.Checked = False
        ExtendedColourToolStripMenuItem.Checked = True
        ' In this mode the ECM colours menu replaces the normal colours menu.
        ECMColoursToolStripMenuItem.Visible = True
        ColoursToolStripMenuItem.Visible = False

        lblScreenMode.Text = "Mode : Extended Colour"
        ShowModeColours()
        If e IsNot Nothing Then
            RefreshDGChars(False)
        End If
        lblScreen.Refresh()
        If ExtendedColourToolStripMenuItem.Checked = True Then
            If m_oFltECMPalette IsNot Nothing Then
                m_oFltECMPalette.Close()
                m_oFltECMPalette = Nothing
            End If
            If m_oFltExtPalette IsNot Nothing Then
                m_oFltExtPalette.Close()
                m_oFltExtPalette = Nothing
            End If
            If m_oFltPalette IsNot Nothing Then
                m_oFltPalette.Close()
                m_oFltPalette = Nothing
            End If
            ' The extended colour palette is opened in place of whichever palette was open before.
            m_oFltECMPalette = New frmFltECMPalette
            m_oFltECMPalette.m_oSD = Me
            m_oFltECMPalette.Show()
            m_oFltECMPalette.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Imports a CharPad file into the current screen, sizing the import to the target machine's
    ''' column count.
    ''' </summary>
    Private Sub ImportCharpadFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportCharpadFileToolStripMenuItem.Click
        Dim nChr As Integer
        Dim nLine As Integer
        Dim dlg As New dlgImportCharPad
        Dim nCols As Integer

        ' Targets not listed below keep 40 columns. VIC-20 types use 22, C128 and PETBV4 use 80,
        ' and the rest use 40.
        nCols = 40
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C64
                nCols = 40
            Case Constants.targetMachine.VIC20
                nCols = 22
            Case Constants.targetMachine.VIC20_3K
                nCols = 22
            Case Constants.targetMachine.VIC20_8K
                nCols = 22
            Case Constants.targetMachine.C128
                nCols = 80
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                nCols = 40
            Case Constants.targetMachine.PETBV2
                nCols = 40
            Case Constants.targetMachine.PETBV4
                nCols = 80
        End Select

        dlg.m_nScreenDesignerWidth = nCols
        ' The dialog is told whether the ToolStripMenuItem3 option is checked, and given
        ' m_n11MCol3 as the colour for imported cells.
        dlg.m_b80ColumnMode = ToolStripMenuItem3.Checked
        dlg.m_nDefaultImportColour = m_n11MCol3

        ' The overwrite warning comes first; cancelling either it or the dialog leaves the screen
        ' and its Edited flag untouched.
        If MessageBox.Show("Importing the file will overwrite the current screen.", My.Settings.cfgAppName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Every layout setting read by the dialog is passed through, so the file is parsed
                ' exactly as the dialog described it.
                SDscreens.ImportCharPad(nCols, m_nCurrentScreen, dlg.m_szImportFileName, dlg.m_nSkipBytes, dlg.m_nCharDataLength, dlg.m_nSkipBytesBetween, dlg.m_nColourDataLength, dlg.m_nEmptyCharVal, dlg.m_nEmptyColourVal, dlg.m_nScreenWidth, dlg.m_nScreenHeight, dlg.m_bCompressed, dlg.bFileHasColourData)
                lblScreen.Refresh()
                SDscreens.Edited = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Each ECM swatch calls GetNewECMColour with a key naming its colour; these strings must match
    ''' the keys that method checks for.
    ''' </summary>
    Private Sub pbECMD021_Click(sender As Object, e As EventArgs) Handles pbECMD021.Click
        GetNewECMColour("D021")
    End Sub

    Private Sub pbECMD022_Click(sender As Object, e As EventArgs) Handles pbECMD022.Click
        GetNewECMColour("D022")
    End Sub

    Private Sub pbECMD023_Click(sender As Object, e As EventArgs) Handles pbECMD023.Click
        GetNewECMColour("D023")
    End Sub

    Private Sub pbECMD024_Click(sender As Object, e As EventArgs) Handles pbECMD024.Click
        GetNewECMColour("D024")
    End Sub

    Private Sub pbECMCharColour_Click(sender As Object, e As EventArgs) Handles pbECMCharColour.Click
        GetNewECMColour("CharColour")
    End Sub

    ''' <summary>
    ''' Handles two menu items. Both brushes are copied into the dialog and copied back only when it
    ''' returns OK.
    ''' </summary>
    Private Sub PathNodeColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PathNodeColourToolStripMenuItem.Click, ColourToolStripMenuItem.Click
        Dim dlg As New dlgColour
        dlg.m_brNodeBrush = m_brNodeBrush
        dlg.m_brPathBrush = m_brPathBrush

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_brNodeBrush = dlg.m_brNodeBrush
            m_brPathBrush = dlg.m_brPathBrush
            SDscreens.Edited = True
            lblScreen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Colour dialogs here follow one pattern: open the palette on the current value, and on OK
    ''' store the choice, repaint its swatch and mark the screen edited.
    ''' </summary>
    Private Sub SetCharacterColourToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SetCharacterColourToolStripMenuItem1.Click
        Dim dlg As New dlgPalette(m_nECMCharColour, True)

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_nECMCharColour = dlg.SpriteColour
            ' Swatches are painted with a fixed second argument of 7; the C16/Plus4 border path
            ' passes the chosen luminance there instead.
            pbECMCharColour.BackColor = MiscFunctions.GetColour(m_nECMCharColour, 7)
            SDscreens.Edited = True
        End If
    End Sub

    Private Sub SetD021ColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetD021ColourToolStripMenuItem.Click
        Dim dlg As New dlgPalette(m_nD021Colour, True)

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_nD021Colour = dlg.SpriteColour
            pbECMD021.BackColor = MiscFunctions.GetColour(m_nD021Colour, 7)
            ' Only the D021 colour is also copied to the screen label's background; the D022 to
            ' D024 handlers change just their swatch.
            lblScreen.BackColor = pbECMD021.BackColor
            SDscreens.Edited = True
        End If
    End Sub

    Private Sub SetD022ColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetD022ColourToolStripMenuItem.Click
        Dim dlg As New dlgPalette(m_nD022Colour, True)

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_nD022Colour = dlg.SpriteColour
            pbECMD022.BackColor = MiscFunctions.GetColour(m_nD022Colour, 7)
            SDscreens.Edited = True
        End If
    End Sub

    Private Sub SetD023ColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetD023ColourToolStripMenuItem.Click
        Dim dlg As New dlgPalette(m_nD023Colour, True)

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_nD023Colour = dlg.SpriteColour
            pbECMD023.BackColor = MiscFunctions.GetColour(m_nD023Colour, 7)
            SDscreens.Edited = True
        End If
    End Sub

    Private Sub SetD024ColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetD024ColourToolStripMenuItem.Click
        Dim dlg As New dlgPalette(m_nD024Colour, True)

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_nD024Colour = dlg.SpriteColour
            pbECMD024.BackColor = MiscFunctions.GetColour(m_nD024Colour, 7)
            SDscreens.Edited = True
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler.
    ''' </summary>
    Private Sub chkLowercase_CheckedChanged(sender As Object, e As EventArgs)
        RefreshDGChars(False)
        pbKeyMap.Refresh()

    End Sub

    ''' <summary>
    ''' Character set 1 uses base 0. While bLoading is true the base is set but nothing is redrawn.
    ''' </summary>
    Private Sub optSet1_CheckedChanged(sender As Object, e As EventArgs) Handles optSet1.CheckedChanged
        nCharBase = 0
        If optSet1.Checked = True Then
            If bLoading = False Then
                nCharBase = 0
                RefreshDGChars(False)
                pbKeyMap.Refresh()
                lblScreen.Refresh()
            End If
        End If
    End Sub

    Private Sub optSet2_CheckedChanged(sender As Object, e As EventArgs) Handles optSet2.CheckedChanged
        ' The base is reset to 0 on every change, including when this option is unchecked.
        nCharBase = 0
        If optSet2.Checked = True Then
            If bLoading = False Then
                ' Set 2 starts at 256, or at 384 (256 + 128) when reverse is on, matching the 128
                ' offset used for reversed codes.
                If chkReverse.Checked = True Then
                    nCharBase = 384
                Else
                    nCharBase = 256
                End If
                RefreshDGChars(False)

                pbKeyMap.Refresh()
                lblScreen.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause; it clears any pending line start and end points.
    ''' </summary>
    Private Sub chkLine_CheckedChanged(sender As Object, e As EventArgs)
        m_bEndPoint = False
        m_nStartX = 0
        m_nStartY = 0
        m_nEndX = 0
        m_nEndY = 0
    End Sub

    Private Sub optChars_CheckedChanged(sender As Object, e As EventArgs) Handles optChars.CheckedChanged
        If optChars.Checked = True Then
            bMode = Constants.DesignerMode.DrawModeChars
        End If
        lblScreen.Refresh()
    End Sub

    Private Sub optLines_CheckedChanged(sender As Object, e As EventArgs) Handles optLines.CheckedChanged
        If optLines.Checked = True Then
            bMode = Constants.DesignerMode.DrawModeLines
        Else
            ' Leaving line mode clears the pending end points, so the next line starts fresh.
            m_bEndPoint = False
            m_nStartX = 0
            m_nStartY = 0
            m_nEndX = 0
            m_nEndY = 0
        End If
        lblScreen.Refresh()
    End Sub


    Private Sub optBoxes_CheckedChanged(sender As Object, e As EventArgs) Handles optBoxes.CheckedChanged
        If optBoxes.Checked = True Then
            bMode = Constants.DesignerMode.DrawModeBoxes
            ' The box configuration button is enabled only while box mode is selected.
            btnConfigureBoxes.Enabled = True
            If SDscreens.ScreenMode = Constants.ScreenMode.ExtendedColour Then
                ' In extended colour mode, if any of the nine configured box characters is above
                ' 63, a warning is shown. It is skipped when boxes use the current character
                ' instead.
                If My.Settings.cfgBoxTLChar > 63 Or My.Settings.cfgBoxTRChar > 63 Or My.Settings.cfgBoxBLChar > 63 Or My.Settings.cfgBoxBRChar > 63 Or My.Settings.cfgBoxFillChar > 63 Or My.Settings.cfgBoxTopChar > 63 Or My.Settings.cfgBoxBottomChar > 63 Or My.Settings.cfgBoxLeftChar > 63 Or My.Settings.cfgBoxRightChar > 63 Then
                    If My.Settings.cfgBoxUseCurrentChar = False Then
                        MessageBox.Show("Only the first 64 characters are available in Extended Colour Mode. The box characters codes are > 63 and need to be replaced.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Else
            btnConfigureBoxes.Enabled = False
        End If
        lblScreen.Refresh()

    End Sub

    ''' <summary>
    ''' Empty handler; wheel events over the screen do nothing.
    ''' </summary>
    Private Sub lblScreen_MouseWheel(sender As Object, e As MouseEventArgs) Handles lblScreen.MouseWheel
    End Sub

    Private Sub btnConfigureBoxes_Click(sender As Object, e As EventArgs) Handles btnConfigureBoxes.Click
        Dim dlg As New dlgConfigureBoxes
        dlg.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The labels name the four two-bit colour selections [00] to [11], and the quick-change menu
    ''' items copy that text so both show the same names.
    ''' </summary>
    Private Sub SetColourLabels()
        Label4.Text = "[00] Screen Colour"
        Label2.Text = "[01] Border Colour"
        Label3.Text = "[10] Char Colour"
        Label1.Text = "[11] Aux Colour"

        BackgroundToolStripMenuItem.Text = Label4.Text
        Background1ToolStripMenuItem.Text = Label2.Text
        Background2ToolStripMenuItem.Text = Label3.Text
        CharacterColourToolStripMenuItem.Text = Label1.Text
    End Sub

    Private Sub CopyToolStripMenuItem2_Click_1(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem2.Click
        ' Copy only reads the current screen. Paste changes it, so it also calls CommitChange and
        ' marks the screen edited.
        SDscreens.CopyScreen(m_nCurrentScreen)
        lblScreen.Refresh()
    End Sub

    Private Sub PasteToolStripMenuItem2_Click_1(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem2.Click
        SDscreens.PasteScreen(m_nCurrentScreen)
        CommitChange()
        lblScreen.Refresh()
        SDscreens.Edited = True

    End Sub

    ''' <summary>
    ''' The screen label sits 40 pixels inside the border label on each side. Hiding the border
    ''' moves it to the border's origin and shrinks the form by 80 (2 × 40) each way; showing it
    ''' reverses both, so two toggles restore the layout.
    ''' </summary>
    Private Sub BorderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BorderToolStripMenuItem.Click
        m_bShowBorder = Not m_bShowBorder
        BorderToolStripMenuItem.Checked = m_bShowBorder
        If m_bShowBorder = False Then
            lblScreen.Top = lblBorder.Top
            lblScreen.Left = lblBorder.Left
            Me.Width = Me.Width - 80
            Me.Height = Me.Height - 80
            lblBorder.Visible = False
        Else
            lblScreen.Top = lblBorder.Top + 40
            lblScreen.Left = lblBorder.Left + 40
            Me.Width = Me.Width + 80
            Me.Height = Me.Height + 80

            lblBorder.Visible = True
        End If
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' The colour dialog depends on the target. VIC-20 types get their own palette with
    ''' LimitPalette set, C16 and Plus4 pick colour plus luminance, and all others use the standard
    ''' palette.
    ''' </summary>
    Private Sub SetBorderColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetBorderColourToolStripMenuItem.Click
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                Dim dlg2 As dlgVIC20Palette
                dlg2 = New dlgVIC20Palette(m_nBorderColour)
                dlg2.LimitPalette = True
                If dlg2.ShowDialog() = DialogResult.OK Then
                    m_nBorderColour = dlg2.Colour
                    lblBorder.BackColor = MiscFunctions.GetColour(m_nBorderColour, 7)
                    SDscreens.Edited = True
                End If
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                Dim dlg As New dlgExtPalette(m_nBorderColour, m_nBorderLuminance)
                If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_nBorderColour = dlg.Colour
                    m_nBorderLuminance = dlg.Luminance
                    lblBorder.BackColor = MiscFunctions.GetColour(dlg.Colour, dlg.Luminance)
                    SDscreens.Edited = True
                End If
            Case Else
                Dim dlg As New dlgPalette(m_nBorderColour, True)
                If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_nBorderColour = dlg.SpriteColour
                    lblBorder.BackColor = MiscFunctions.GetColour(m_nBorderColour, 7)
                    SDscreens.Edited = True
                End If
        End Select
        ' The current values are written to the screen record whether or not the dialog returned
        ' OK; after a cancel they are simply unchanged.
        SDscreens.screens(m_nCurrentScreen).BorderColour = m_nBorderColour
        SDscreens.screens(m_nCurrentScreen).BorderLuminance = m_nBorderLuminance

    End Sub

    ''' <summary>
    ''' Same as the other border colour handler, except the VIC-20 palette is opened without
    ''' LimitPalette.
    ''' </summary>
    Private Sub SetBorderColourToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SetBorderColourToolStripMenuItem1.Click
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                Dim dlg2 As dlgVIC20Palette
                dlg2 = New dlgVIC20Palette(m_nBorderColour)
                If dlg2.ShowDialog() = DialogResult.OK Then
                    m_nBorderColour = dlg2.Colour
                    lblBorder.BackColor = MiscFunctions.GetColour(m_nBorderColour, 7)
                    SDscreens.Edited = True
                End If
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                Dim dlg As New dlgExtPalette(m_nBorderColour, m_nBorderLuminance)
                If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_nBorderColour = dlg.Colour
                    m_nBorderLuminance = dlg.Luminance
                    lblBorder.BackColor = MiscFunctions.GetColour(dlg.Colour, dlg.Luminance)
                    SDscreens.Edited = True
                End If
            Case Else
                Dim dlg As New dlgPalette(m_nBorderColour, True)
                If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_nBorderColour = dlg.SpriteColour
                    lblBorder.BackColor = MiscFunctions.GetColour(m_nBorderColour, 7)
                    SDscreens.Edited = True
                End If
        End Select

        SDscreens.screens(m_nCurrentScreen).BorderColour = m_nBorderColour
        SDscreens.screens(m_nCurrentScreen).BorderLuminance = m_nBorderLuminance

    End Sub

    ''' <summary>
    ''' Switching screens saves the name and colours under the old index before m_nCurrentScreen
    ''' changes; doing it after would write them into the new screen.
    ''' </summary>
    Private Sub tbScreen_ValueChanged(sender As Object, e As EventArgs) Handles tbScreen.ValueChanged
        ' The designer sets the value before Load has made the screens.
        If SDscreens Is Nothing Then Exit Sub
        SDscreens.screens(m_nCurrentScreen).Name = txtName.Text
        SaveScreenColoursForCurrentScreen()
        Call SaveECMScreenColoursForCurrentScreen()
        m_nCurrentScreen = tbScreen.Value
        Call UpdateScreenInfo()
        UpdateScreenSize()
        btnNext.Enabled = True
        btnPrev.Enabled = True
        ' The undo stack is cleared on each switch, so undo never crosses into a different screen;
        ' CommitChange then runs for the newly shown screen.
        m_oUndoStack.Clear()
        Call CommitChange()
        lblScreen.Refresh()
    End Sub

    Private Sub tbScreen_Scroll(sender As Object, e As EventArgs) Handles tbScreen.Scroll
    End Sub

    ''' <summary>
    ''' Thin wrapper that forwards to GetNewQuickColour.
    ''' </summary>
    Private Sub QuickChangeColour(ByVal nColour As Integer)
        Call GetNewQuickColour(nColour)

    End Sub

    ''' <summary>
    ''' The four quick-change items act as one radio group: each clicked item checks itself,
    ''' unchecks the other three and sets the source key.
    ''' </summary>
    Private Sub BackgroundToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackgroundToolStripMenuItem.Click
        BackgroundToolStripMenuItem.CheckState = CheckState.Checked
        Background1ToolStripMenuItem.CheckState = CheckState.Unchecked
        Background2ToolStripMenuItem.CheckState = CheckState.Unchecked
        CharacterColourToolStripMenuItem.CheckState = CheckState.Unchecked
        m_szQuickChangeSource = "Background"
    End Sub

    Private Sub Background1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Background1ToolStripMenuItem.Click
        BackgroundToolStripMenuItem.CheckState = CheckState.Unchecked
        Background1ToolStripMenuItem.CheckState = CheckState.Checked
        Background2ToolStripMenuItem.CheckState = CheckState.Unchecked
        CharacterColourToolStripMenuItem.CheckState = CheckState.Unchecked
        ' The item labelled [01] uses the key "Colour2", and the [10] item below uses "Colour3".
        m_szQuickChangeSource = "Colour2"

    End Sub

    Private Sub Background2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Background2ToolStripMenuItem.Click
        BackgroundToolStripMenuItem.CheckState = CheckState.Unchecked
        Background1ToolStripMenuItem.CheckState = CheckState.Unchecked
        Background2ToolStripMenuItem.CheckState = CheckState.Checked
        CharacterColourToolStripMenuItem.CheckState = CheckState.Unchecked
        m_szQuickChangeSource = "Colour3"
    End Sub

    Private Sub CharacterColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CharacterColourToolStripMenuItem.Click
        BackgroundToolStripMenuItem.CheckState = CheckState.Unchecked
        Background1ToolStripMenuItem.CheckState = CheckState.Unchecked
        Background2ToolStripMenuItem.CheckState = CheckState.Unchecked
        CharacterColourToolStripMenuItem.CheckState = CheckState.Checked
        m_szQuickChangeSource = "CharColour"
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim dlg As New dlgScreenAdjust
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The adjustments come from settings that the dialog has just saved. The label is
            ' resized as rows times character height plus 1 plus the Y adjustment: 25 rows of 16
            ' pixels with no adjustment gives 401.
            m_nScreenXAdjust = My.Settings.cfgScreenEdWidthAdjust
            m_nScreenYAdjust = My.Settings.cfgScreenEdHeightAdjust
            lblScreen.Height = (nRows * dCharSizeY) + 1 + m_nScreenYAdjust
            lblScreen.Width = (nDrawColumns * dCharSizeX) + m_nScreenXAdjust
            SDscreens.Edited = True
            lblScreen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Sets m_nScreenMode from the checkbox so RefreshDGChars draws the grid in that mode. The grid
    ''' is not rebuilt while m_bInitialising is true.
    ''' </summary>
    Private Sub chkMulticolour_CheckedChanged_1(sender As Object, e As EventArgs) Handles chkMulticolour.CheckedChanged
        Dim nTemp As Integer
        nTemp = m_nScreenMode
        m_nScreenMode = Constants.ScreenMode.SingleColour
        ' On VIC-20 types all four swatches stay enabled and the new mode is kept.
        If frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20 Or frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20_3K Or frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20_8K Then
            pbColour00.Enabled = True
            pbColour01.Enabled = True
            pbColour10.Enabled = True
            pbColour11.Enabled = True
            Label4.Enabled = True
            Label3.Enabled = True
            Label2.Enabled = True
            Label1.Enabled = True
            If chkMulticolour.Checked = True Then
                m_nScreenMode = Constants.ScreenMode.Multicolour
            Else
                m_nScreenMode = Constants.ScreenMode.SingleColour

            End If

            If m_bInitialising = False Then
                Call RefreshDGChars(False)
            End If
        Else
            If chkMulticolour.Checked = True Then
                pbColour00.Enabled = True
                pbColour01.Enabled = True
                pbColour10.Enabled = True
                pbColour11.Enabled = True
                Label4.Enabled = True
                Label3.Enabled = True
                Label2.Enabled = True
                Label1.Enabled = True
                m_nScreenMode = Constants.ScreenMode.Multicolour
            Else
                ' On other targets, unchecking disables the 01 and 10 swatches and labels.
                pbColour01.Enabled = False
                pbColour10.Enabled = False
                Label3.Enabled = False
                Label2.Enabled = False
                m_nScreenMode = Constants.ScreenMode.SingleColour
            End If

            If m_bInitialising = False Then
                Call RefreshDGChars(False)
            End If
            ' On non-VIC-20 targets the previous mode is restored after the refresh, so only the
            ' grid preview changes.
            m_nScreenMode = nTemp

        End If
    End Sub

    Private Sub CharacterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MapCharacterToolStripMenuItem.Click
        Dim dlg As New dlgExtPalette(m_n11MCol3, m_n11MCol3Luminance)
        dlg.ShowDialog()
    End Sub

    Private Sub MapBackgroundToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MapBackgroundToolStripMenuItem1.Click
        ' Sets the key map background. On OK, pbKeyMap is recoloured through the parameterless
        ' GetColour overload.
        Dim dlg As New dlgPalette(m_n00BackgroundColour, True)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_n00BackgroundColour = dlg.SpriteColour
            pbKeyMap.BackColor = GetColour()
            SDscreens.Edited = True
        End If
    End Sub
    Private Sub ToolStripMenuItemDigitiser_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemDigitiser.Click
        ' Only one digitiser window is kept in frmDigit. It is created on first use with this form
        ' as its owner, and DigitiserClosed clears it so the next use creates a new one.
        If frmDigit Is Nothing Then
            frmDigit = New frmDigitiser(Me)
        End If
        frmDigit.Show()
        bMode = Constants.DesignerMode.Digitiser
    End Sub
    Public Sub DigitiserClosed()
        frmDigit = Nothing
        ' Closing the digitiser returns the designer to character drawing and restores the arrow
        ' cursor.
        bMode = Constants.DesignerMode.DrawModeChars
        lblScreen.Cursor = Cursors.Arrow
    End Sub
    Public Sub DigitCallback()
        MessageBox.Show("Callback test")
    End Sub

    ''' <summary>
    ''' Replaces m_oSprites on every call, then loads the file into a grid of new cell objects.
    ''' </summary>
    Public Sub LoadSpriteSet(ByVal szSpriteFile As String)
        ' Dim (12, 12) gives indices 0 to 12, while the loops fill only 0 to 11, so row and column
        ' 12 stay Nothing.
        Dim lSprite(12, 12) As cell
        Dim nX As Integer
        Dim nY As Integer

        m_oSprites = New CSprites
        For nY = 0 To 11
            For nX = 0 To 11
                lSprite(nX, nY) = New cell
            Next
        Next
        m_oSprites.LoadSprites(szSpriteFile, lSprite)
    End Sub


End Class
