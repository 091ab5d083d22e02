Option Explicit On

Partial Public Class dlgCharEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the editor up: the target's character set and its colours, the brushes, the undo
    ''' stack, the character list (128 rows: edited image, original image, code, hex code with
    ''' " *" when modified), and the animation and scratch pad windows.
    ''' </summary>
    Private Sub dlgCharEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_oCharSet = New CCharSet
        m_oUndoStack = New UndoRedo
        m_oCharBuffer = New CCharacter
        UpdateBrushes()
        m_brshScratch = New SolidBrush(Color.Gray)
        ReDim m_imgEditChar(MAX_CHARS - 1)
        ReDim m_imgOrigChar(MAX_CHARS - 1)

        dgCharEdit.RowHeadersVisible = False
        dgCharEdit.Columns.Add(New DataGridViewImageColumn With {.HeaderText = "Char", .Width = 40})
        dgCharEdit.Columns.Add(New DataGridViewImageColumn With {.HeaderText = "Original", .Width = 55})
        dgCharEdit.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Code", .Width = 60})
        dgCharEdit.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Hex", .Width = 140})
        dgCharEdit.Rows.Add(MAX_CHARS)
        For Each oRow As DataGridViewRow In dgCharEdit.Rows
            oRow.Height = 20
        Next

        m_bUpperCase = True
        chkUpperCase.Checked = True
        m_nCurrentCharCode = 0
        UpdateCharCodeGrid()
        optBK1.Checked = True
        m_nCurrentColour = 2
        optBK2.Enabled = False
        optCL3.Enabled = False

        tkbSpeed_ValueChanged(Me, EventArgs.Empty)
        ValidStartEnd()

        ' The animation and the scratch pad are tool windows of their own.
        m_dlgAnimation = New dlgAnimation
        GroupBox5.Location = New Point(4, 4)
        m_dlgAnimation.Controls.Add(GroupBox5)
        m_dlgAnimation.ClientSize = New Size(GroupBox5.Width + 8, GroupBox5.Height + 8)
        m_dlgScratchPad = New dlgScratchPad(Me)
        ' Until a place is saved they sit beside the editor.
        m_dlgAnimation.Location = New Point(Right, Top)
        m_dlgScratchPad.Location = New Point(Right, Top + m_dlgAnimation.Height)
        ShowToolsLayout()
        m_dlgAnimation.Show(Me)
        m_dlgScratchPad.Show(Me)

        CommitChange()
        m_bDrawChar = True
    End Sub

    Private Sub dlgCharEdit_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Stop()
        If m_dlgAnimation IsNot Nothing Then
            SaveToolsLayout()
            m_dlgAnimation.Dispose()
            m_dlgScratchPad.Dispose()
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Help.ShowHelp(Me, My.Settings.cfgHelpFile, HelpNavigator.KeywordIndex, "Character Editor")
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' The code of the character in list row 0: 256 for the second (lower case) bank, plus 128
    ''' for the reversed characters.
    ''' </summary>
    Public Function CharCodeBase() As Integer
        Return If(m_bUpperCase, 0, 256) + If(m_bReverse, 128, 0)
    End Function

    Private Function GetCharCodeFromRow(ByVal nRow As Integer) As Integer
        Return nRow + CharCodeBase()
    End Function

    Private Function GetCurrentCharCode() As Integer
        Return GetCharCodeFromRow(m_nCurrentCharCode)
    End Function

    ''' <summary>
    ''' Takes the colours of the set and makes the brushes from them.
    ''' </summary>
    Private Sub UpdateBrushes()
        m_nBK1Colour = m_oCharSet.m_nBK1
        m_nBK2Colour = m_oCharSet.m_nBK2
        m_nCol3Colour = m_oCharSet.m_nMCol3
        m_nBK1Luminance = m_oCharSet.m_nBK1Luminance
        m_nBK2Luminance = m_oCharSet.m_nBK2Luminance
        m_nCol3Luminance = m_oCharSet.m_nMCol3Luminance
        m_brBK1 = frmMain.m_oColourGen.GetBrush(CByte(m_nBK1Colour), CByte(m_nBK1Luminance))
        m_brBK2 = frmMain.m_oColourGen.GetBrush(CByte(m_nBK2Colour), CByte(m_nBK2Luminance))
        m_brCol3 = frmMain.m_oColourGen.GetBrush(CByte(m_nCol3Colour), CByte(m_nCol3Luminance))
        PictureBox5.BackColor = CType(m_brBK1, SolidBrush).Color
        PictureBox3.BackColor = CType(m_brBK2, SolidBrush).Color
        PictureBox4.BackColor = CType(m_brCol3, SolidBrush).Color
    End Sub

    ''' <summary>
    ''' Draws eight rows of character data into bmp (a new 16 x 16 bitmap when Nothing), two
    ''' pixels a dot, on white: hires dots in black, multicolour pairs 01, 10, 11 in BK1, BK2 and
    ''' colour 3.
    ''' </summary>
    Private Function DrawCharImage(ByVal byData() As Byte, ByVal bmp As Bitmap) As Bitmap
        If bmp Is Nothing Then bmp = New Bitmap(16, 16)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.White)
        DrawCharDots(g, byData, 0, 0, 2, Brushes.Black)
        g.Dispose()
        Return bmp
    End Function

    ''' <summary>
    ''' Draws eight rows of character data with g from nLeft, nTop on, nDot pixels a dot: hires
    ''' dots in brHires, multicolour pairs 01, 10, 11 in BK1, BK2 and colour 3; 00 is left as it is.
    ''' </summary>
    Friend Sub DrawCharDots(ByVal g As Graphics, ByVal byData() As Byte, ByVal nLeft As Integer, ByVal nTop As Integer, ByVal nDot As Integer, ByVal brHires As Brush)
        For nRow As Integer = 0 To 7
            If m_bMulticolour Then
                For nPair As Integer = 0 To 3
                    Select Case (byData(nRow) >> (6 - nPair * 2)) And 3
                        Case 1 : g.FillRectangle(m_brBK1, nLeft + nPair * nDot * 2, nTop + nRow * nDot, nDot * 2, nDot)
                        Case 2 : g.FillRectangle(m_brBK2, nLeft + nPair * nDot * 2, nTop + nRow * nDot, nDot * 2, nDot)
                        Case 3 : g.FillRectangle(m_brCol3, nLeft + nPair * nDot * 2, nTop + nRow * nDot, nDot * 2, nDot)
                    End Select
                Next
            Else
                For nBit As Integer = 0 To 7
                    If ((byData(nRow) >> (7 - nBit)) And 1) = 1 Then g.FillRectangle(brHires, nLeft + nBit * nDot, nTop + nRow * nDot, nDot, nDot)
                Next
            End If
        Next
    End Sub

    Private Function CreateCharImageFromCharData(ByVal nCharCode As Integer, ByVal bmp As Bitmap) As Bitmap
        Return DrawCharImage(m_oCharSet.GetCharData(nCharCode), bmp)
    End Function

    ''' <summary>
    ''' Fills the list from the characters of the current bank and reverse setting.
    ''' </summary>
    Private Sub UpdateCharCodeGrid()
        For nRow As Integer = 0 To MAX_CHARS - 1
            Dim nCharCode As Integer = GetCharCodeFromRow(nRow)
            Dim byOrig(8) As Byte
            For nLine As Integer = 0 To 7
                byOrig(nLine) = m_oCharSet.GetOrigCharData(nCharCode, nLine)
            Next
            m_imgEditChar(nRow) = CreateCharImageFromCharData(nCharCode, m_imgEditChar(nRow))
            m_imgOrigChar(nRow) = DrawCharImage(byOrig, m_imgOrigChar(nRow))
            dgCharEdit.Rows(nRow).Cells(0).Value = m_imgEditChar(nRow)
            dgCharEdit.Rows(nRow).Cells(1).Value = m_imgOrigChar(nRow)
            dgCharEdit.Rows(nRow).Cells(2).Value = nCharCode.ToString
            dgCharEdit.Rows(nRow).Cells(3).Value = "$" & nCharCode.ToString("X3") & If(m_oCharSet.GetCharModded(nCharCode), " *", "")
        Next
        dgCharEdit.Refresh()
    End Sub

    ''' <summary>
    ''' Records the current character for undo.
    ''' </summary>
    Private Sub CommitChange()
        Dim oChar As New CCharacter
        oChar.CopyFrom(m_oCharSet.m_oChars(GetCurrentCharCode()))
        m_oUndoStack.Commit(oChar)
    End Sub

    ''' <summary>
    ''' After an edit of the current character: marks it modified, renews its list image, records
    ''' it for undo, tells the screen designer and redraws.
    ''' </summary>
    Private Sub CharChanged()
        Dim nCharCode As Integer = GetCurrentCharCode()
        m_oCharSet.m_oChars(nCharCode).SetModded(True)
        dgCharEdit.Rows(m_nCurrentCharCode).Cells(3).Value = "$" & nCharCode.ToString("X3") & " *"
        CommitChange()
        RedrawCurrentChar()
    End Sub

    ''' <summary>
    ''' Renews the current character's list image, tells the screen designer and redraws.
    ''' </summary>
    Private Sub RedrawCurrentChar()
        m_imgEditChar(m_nCurrentCharCode) = CreateCharImageFromCharData(GetCurrentCharCode(), m_imgEditChar(m_nCurrentCharCode))
        dgCharEdit.Rows(m_nCurrentCharCode).Cells(0).Value = m_imgEditChar(m_nCurrentCharCode)
        SendChangeToScreenDesigner()
        pbChar.Refresh()
        dgCharEdit.Refresh()
        lblPreview.Refresh()
        m_dlgScratchPad.pbScratch.Refresh()
    End Sub

    ''' <summary>
    ''' Selects list row nRow as the character being edited.
    ''' </summary>
    Private Sub SelectCharRow(ByVal nRow As Integer)
        If nRow < 0 Or nRow >= MAX_CHARS Then Return
        m_nCurrentCharCode = nRow
        m_oUndoStack.Clear()
        CommitChange()
        lblCharInfo.Text = "Character " & GetCurrentCharCode()
        pbChar.Refresh()
    End Sub

    ''' <summary>
    ''' The modified characters as listing lines, each the code then its eight bytes: numbered
    ''' DATA lines for BASIC, byte lines for assembly.
    ''' </summary>
    Private Function GetListingText() As String
        Dim oSource As frmProgram = frmMain.m_project.CurrentSource
        Dim nType As Constants.sourceFileType = If(oSource Is Nothing, Constants.sourceFileType.BASIC, CType(oSource.SourceType, Constants.sourceFileType))
        Dim nLine As Integer = My.Settings.cfgLineNumber
        Dim lLines As New List(Of String)

        For nCharCode As Integer = 0 To 511
            If m_oCharSet.GetCharModded(nCharCode) Then
                Select Case nType
                    Case Constants.sourceFileType.BASIC
                        lLines.Add(nLine & " DATA " & nCharCode & "," & m_oCharSet.GetCharDataAsString(nCharCode, False, False, nType, False))
                        nLine += My.Settings.cfgLineInc
                    Case Constants.sourceFileType.PBASIC
                        lLines.Add("DATA " & nCharCode & "," & m_oCharSet.GetCharDataAsString(nCharCode, False, False, nType, False))
                    Case Constants.sourceFileType.KickAssembler
                        lLines.Add("        .byte " & m_oCharSet.GetCharDefDataAsString(nCharCode, False, True, nType, True))
                    Case Else
                        lLines.Add("        byte " & m_oCharSet.GetCharDefDataAsString(nCharCode, False, True, nType, True))
                End Select
            End If
        Next
        Return String.Join(vbCrLf, lLines) & vbCrLf
    End Function

    ''' <summary>
    ''' The characters nFirst to nLast of a character set file as Kick Assembler .byte lines, one
    ''' a character.
    ''' </summary>
    Public Function GetIncBinData(ByVal szFilename As String, ByVal nFirst As Integer, ByVal nLast As Integer) As String
        Dim oCharSet As New CCharSet
        oCharSet.LoadXMLFile(szFilename)

        Dim lLines As New List(Of String)
        For nCharCode As Integer = nFirst To nLast
            lLines.Add(".byte " & oCharSet.GetCharDataAsString(nCharCode, False, False, Constants.sourceFileType.KickAssembler, True))
        Next
        Return String.Join(vbCrLf, lLines)
    End Function

#End Region

#Region "Drawing"

    Private Sub pbChar_Paint(sender As Object, e As PaintEventArgs) Handles pbChar.Paint
        If m_oCharSet Is Nothing Then Return
        Dim byData() As Byte = m_oCharSet.GetCharData(GetCurrentCharCode())

        For nRow As Integer = 0 To 7
            If m_bMulticolour Then
                For nPair As Integer = 0 To 3
                    Dim rc As New Rectangle(nPair * 32, nRow * 16, 32, 16)
                    Select Case (byData(nRow) >> (6 - nPair * 2)) And 3
                        Case 0 : e.Graphics.DrawRectangle(Pens.Black, rc)
                        Case 1 : e.Graphics.FillRectangle(m_brBK1, rc)
                        Case 2 : e.Graphics.FillRectangle(m_brBK2, rc)
                        Case 3 : e.Graphics.FillRectangle(m_brCol3, rc)
                    End Select
                Next
            Else
                For nBit As Integer = 0 To 7
                    If ((byData(nRow) >> (7 - nBit)) And 1) = 1 Then
                        e.Graphics.FillRectangle(m_brBK1, nBit * 16, nRow * 16, 16, 16)
                    Else
                        e.Graphics.DrawRectangle(Pens.Black, nBit * 16, nRow * 16, 16, 16)
                    End If
                Next
            End If
        Next

        ' The raw bytes follow the drawing; the change made here is not written back.
        Dim lValues As New List(Of String)
        For nRow As Integer = 0 To 7
            lValues.Add(If(chkRawAsHex.Checked, "$" & byData(nRow).ToString("X2"), byData(nRow).ToString))
        Next
        Dim szRaw As String = String.Join(",", lValues)
        If txtRaw.Text <> szRaw Then
            m_bLoading = True
            txtRaw.Text = szRaw
        End If
    End Sub

    ''' <summary>
    ''' Sets (left button) or clears (right button) the dot under the mouse; a multicolour dot is
    ''' a pair set to the chosen colour.
    ''' </summary>
    Private Sub DrawCharDot(ByVal e As MouseEventArgs)
        Dim nX As Integer = If(m_bMulticolour, e.X \ 32, e.X \ 16)
        Dim nY As Integer = e.Y \ 16
        If e.X < 0 Or e.Y < 0 Or nX > If(m_bMulticolour, 3, 7) Or nY > 7 Then Return
        MouseDownPos = New Point(nX, nY)
        UpdateCharacter(GetCurrentCharCode(), nX, nY, e.Button = MouseButtons.Left)
    End Sub

    Private Sub pbChar_MouseDown(sender As Object, e As MouseEventArgs) Handles pbChar.MouseDown
        DrawCharDot(e)
    End Sub

    Private Sub pbChar_MouseMove(sender As Object, e As MouseEventArgs) Handles pbChar.MouseMove
        LocalMousePosition = e.Location
        If e.Button = MouseButtons.Left Or e.Button = MouseButtons.Right Then
            Dim nX As Integer = If(m_bMulticolour, e.X \ 32, e.X \ 16)
            If nX <> MouseDownPos.X Or e.Y \ 16 <> MouseDownPos.Y Then DrawCharDot(e)
        End If
    End Sub

    Private Sub pbChar_MouseUp(sender As Object, e As MouseEventArgs) Handles pbChar.MouseUp
        CharChanged()
    End Sub

#End Region

#Region "List and options"

    Private Sub dgCharEdit_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgCharEdit.CellMouseDown
        If e.RowIndex < 0 Then Return
        SelectCharRow(e.RowIndex)
        ' A character can be dragged to the scratch pad or the animation range.
        If e.Button = MouseButtons.Left Then dgCharEdit.DoDragDrop(e.RowIndex, DragDropEffects.Copy)
    End Sub

    Private Sub dgCharEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles dgCharEdit.KeyDown
        m_bCTRLKeyPressed = e.Control
        Select Case e.KeyCode
            Case Keys.Up
                SelectCharRow(m_nCurrentCharCode - 1)
            Case Keys.Down
                SelectCharRow(m_nCurrentCharCode + 1)
            Case Keys.Delete
                btnClear_Click(sender, e)
            Case Keys.C
                If m_bCTRLKeyPressed Then btnCopy_Click(sender, e)
            Case Keys.V
                If m_bCTRLKeyPressed Then PasteToolStripMenuItem_Click(sender, e)
        End Select
    End Sub

    Private Sub chkMulticolour_CheckedChanged(sender As Object, e As EventArgs) Handles chkMulticolour.CheckedChanged
        m_bMulticolour = chkMulticolour.Checked
        m_oCharSet.m_bMulticolour = m_bMulticolour
        optBK2.Enabled = m_bMulticolour
        optCL3.Enabled = m_bMulticolour
        PictureBox3.Enabled = m_bMulticolour
        PictureBox4.Enabled = m_bMulticolour
        If Not m_bMulticolour And (optBK2.Checked Or optCL3.Checked) Then optBK1.Checked = True
        UpdateCharCodeGrid()
        pbChar.Refresh()
        lblPreview.Refresh()
        m_dlgScratchPad.pbScratch.Refresh()
    End Sub

    Private Sub chkReverse_CheckedChanged(sender As Object, e As EventArgs) Handles chkReverse.CheckedChanged
        m_bReverse = chkReverse.Checked
        m_oCharSet.m_bReversed = m_bReverse
        UpdateCharCodeGrid()
        SelectCharRow(m_nCurrentCharCode)
    End Sub

    Private Sub chkUpperCase_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpperCase.CheckedChanged
        If m_oCharSet Is Nothing Then Return
        m_bUpperCase = chkUpperCase.Checked
        m_oCharSet.m_bUppercase = m_bUpperCase
        UpdateCharCodeGrid()
        SelectCharRow(m_nCurrentCharCode)
    End Sub

    ' The drawing colour: 1 background (00), 2 BK1 (01), 3 BK2 (10), 4 colour 3 (11).
    Private Sub optColour_CheckedChanged(sender As Object, e As EventArgs) Handles optBackgrnd.CheckedChanged, optBK1.CheckedChanged, optBK2.CheckedChanged, optCL3.CheckedChanged
        If optBackgrnd.Checked Then m_nCurrentColour = 1
        If optBK1.Checked Then m_nCurrentColour = 2
        If optBK2.Checked Then m_nCurrentColour = 3
        If optCL3.Checked Then m_nCurrentColour = 4
    End Sub

    ' PictureBox5 shows BK1, PictureBox3 BK2 and PictureBox4 colour 3; a click chooses it.
    Private Sub PictureBoxColour_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click, PictureBox4.Click, PictureBox5.Click
        Dim nColour As Integer = If(sender Is PictureBox5, m_nBK1Colour, If(sender Is PictureBox3, m_nBK2Colour, m_nCol3Colour))
        Dim dlg As New dlgPalette(nColour, True)
        If dlg.ShowDialog() <> DialogResult.OK Then Return

        If sender Is PictureBox5 Then
            m_nBK1Colour = dlg.SpriteColour
            m_oCharSet.m_nBK1 = dlg.SpriteColour
        ElseIf sender Is PictureBox3 Then
            m_nBK2Colour = dlg.SpriteColour
            m_oCharSet.m_nBK2 = dlg.SpriteColour
        Else
            m_nCol3Colour = dlg.SpriteColour
            m_oCharSet.m_nMCol3 = dlg.SpriteColour
        End If
        m_oCharSet.Edited = True
        UpdateBrushes()
        UpdateCharCodeGrid()
        pbChar.Refresh()
        lblPreview.Refresh()
        m_dlgScratchPad.pbScratch.Refresh()
    End Sub

#End Region

#Region "Character operations"

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click, ClearToolStripMenuItem.Click, ClearCharacterToolStripMenuItem.Click
        m_oCharSet.ClearCharData(GetCurrentCharCode())
        CharChanged()
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click, CopyCharMenuItem.Click
        m_oCharSet.Copy(GetCurrentCharCode())
        btnPaste.Enabled = True
        PasteCharMenuItem.Enabled = True
    End Sub

    Private Sub btnFlipLR_Click(sender As Object, e As EventArgs) Handles btnFlipLR.Click
        m_oCharSet.FlipLR(GetCurrentCharCode())
        CharChanged()
    End Sub

    Private Sub btnFlipUD_Click(sender As Object, e As EventArgs) Handles btnFlipUD.Click
        m_oCharSet.FlipUD(GetCurrentCharCode())
        CharChanged()
    End Sub

    Private Sub btnShftUp_Click(sender As Object, e As EventArgs) Handles btnShftUp.Click
        m_oCharSet.ShiftUp(GetCurrentCharCode())
        CharChanged()
    End Sub

    Private Sub btnShftDown_Click(sender As Object, e As EventArgs) Handles btnShftDown.Click
        m_oCharSet.ShiftDown(GetCurrentCharCode())
        CharChanged()
    End Sub

    Private Sub btnShftLeft_Click(sender As Object, e As EventArgs) Handles btnShftLeft.Click
        m_oCharSet.ShiftLeft(GetCurrentCharCode())
        CharChanged()
    End Sub

    Private Sub btnShftRight_Click(sender As Object, e As EventArgs) Handles btnShftRight.Click
        m_oCharSet.ShiftRight(GetCurrentCharCode())
        CharChanged()
    End Sub

    Private Sub btnInvert_Click(sender As Object, e As EventArgs) Handles btnInvert.Click, InvertToolStripMenuItem.Click
        m_oCharSet.InvertChar(GetCurrentCharCode())
        CharChanged()
    End Sub

    Private Sub btnRotate_Click(sender As Object, e As EventArgs) Handles btnRotate.Click
        m_oCharSet.RotateChar(GetCurrentCharCode(), 90)
        CharChanged()
    End Sub

    ' A reverted character counts as unmodified again, so the list is filled afresh.
    Private Sub btnRevert_Click(sender As Object, e As EventArgs) Handles btnRevert.Click, RevertToolStripMenuItem.Click
        m_oCharSet.RevertChar(GetCurrentCharCode())
        UpdateCharCodeGrid()
        CommitChange()
        SendChangeToScreenDesigner()
        pbChar.Refresh()
        lblPreview.Refresh()
        m_dlgScratchPad.pbScratch.Refresh()
    End Sub

    ''' <summary>
    ''' Puts back the recorded state of the current character before (Undo) or after (Redo) the
    ''' last change.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem.Click, RedoToolStripMenuItem.Click
        Dim nCharCode As Integer = GetCurrentCharCode()
        m_oCharSet.m_oChars(nCharCode).CopyFrom(If(sender Is UndoToolStripMenuItem, m_oUndoStack.Undo(), m_oUndoStack.Redo()))
        m_oCharSet.Edited = True
        RedrawCurrentChar()
    End Sub

    ''' <summary>
    ''' Copies characters first to last (codes as in the list) to the codes from a destination on.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click, CopyToolStripMenuItem1.Click
        Dim nCharCode As Integer = GetCurrentCharCode()
        Dim szValues() As String = InputBox("First, last and target character:", My.Settings.cfgAppName, nCharCode & "," & nCharCode & ",").Split(","c)
        If szValues.Length <> 3 Then Return
        Dim nValues() As Integer = Array.ConvertAll(szValues, AddressOf dlgExportToMemory.ParseAddress)
        If nValues(0) < 0 Or nValues(1) < nValues(0) Or nValues(2) < 0 Or nValues(2) + nValues(1) - nValues(0) > 511 Then Return
        m_oCharSet.CopyRangeTo(nValues(0), nValues(1), nValues(2))
        UpdateCharCodeGrid()
        SelectCharRow(m_nCurrentCharCode)
    End Sub

#End Region

#Region "Scratch pad"

    ' The Shift buttons under the scratch pad move its characters one place, wrapping round.
    Private Sub btnScratchShift_Click(sender As Object, e As EventArgs) Handles btnUp.Click, btnDown.Click, btnLeft.Click, btnRight.Click
        m_dlgScratchPad.ShiftChars(If(sender Is btnLeft, -1, If(sender Is btnRight, 1, 0)), If(sender Is btnUp, -1, If(sender Is btnDown, 1, 0)))
    End Sub

    ' The scratch pad's background takes a palette colour.
    Private Sub btnBkgColour_Click(sender As Object, e As EventArgs) Handles btnBkgColour.Click
        Dim dlg As New dlgPalette(0, True)
        If dlg.ShowDialog() <> DialogResult.OK Then Return
        m_brshScratch = frmMain.m_oColourGen.GetBrush(CByte(dlg.SpriteColour))
        pbScratch.Refresh()
    End Sub

#End Region

#Region "Import and export"

    Private Sub ToListingToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToListingToolStripMenuItem1.Click, ToListingToolStripMenuItem.Click
        Dim oSource As frmProgram = frmMain.m_project.CurrentSource
        If oSource Is Nothing Then
            MessageBox.Show("Open the listing to export the characters to first.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        txtBuffer.Text = GetListingText()
        oSource.FastColoredTextBox1.InsertText(txtBuffer.Text)
        oSource.PrgNeedsRebuild = True
    End Sub

    Private Sub ToPreviewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToPreviewToolStripMenuItem.Click
        txtBuffer.Text = GetListingText()
        Dim oPreview As New frmPreview
        oPreview.txtPreview.Text = txtBuffer.Text
        oPreview.Show()
    End Sub

    ' The 256 characters of the shown bank (normal and reversed) make one 2K set in memory.
    Private Sub ToMemoryToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToMemoryToolStripMenuItem1.Click, ToMemoryToolStripMenuItem.Click
        Dim nAddress As Integer = dlgExportToMemory.ParseAddress(InputBox("Address of the character set ($hex or decimal):", My.Settings.cfgAppName, "$3000"))
        If nAddress = -1 Or nAddress + 256 * 8 > 65536 Then Return
        m_oCharSet.SaveCharSetToMemory(nAddress, If(m_bUpperCase, 0, 256), 256)
    End Sub

    Private Sub FromMemoryToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FromMemoryToolStripMenuItem1.Click, FromMemoryToolStripMenuItem.Click
        Dim nAddress As Integer = dlgExportToMemory.ParseAddress(InputBox("Address of the character set ($hex or decimal):", My.Settings.cfgAppName, "$3000"))
        If nAddress = -1 Or nAddress + 256 * 8 > 65536 Then Return
        m_oCharSet.LoadCharSetFromMemory(nAddress, 256, If(m_bUpperCase, 0, 256))
        m_oCharSet.Edited = True
        UpdateCharCodeGrid()
        SelectCharRow(m_nCurrentCharCode)
    End Sub

    ''' <summary>
    ''' Reads characters from the DATA or byte lines of the open listing: a line of nine values is
    ''' a code and its eight bytes (as exported); a line of eight values fills the next character
    ''' from the current one on.
    ''' </summary>
    Private Sub FromListingToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FromListingToolStripMenuItem1.Click, FromListingToolStripMenuItem.Click
        Dim oSource As frmProgram = frmMain.m_project.CurrentSource
        If oSource Is Nothing Then
            MessageBox.Show("Open the listing that holds the character data first.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim nNextChar As Integer = GetCurrentCharCode()
        For Each szLine As String In oSource.FastColoredTextBox1.Text.Split(CChar(vbLf))
            Dim nPos As Integer = szLine.IndexOf("data", StringComparison.OrdinalIgnoreCase)
            If nPos < 0 Then nPos = szLine.IndexOf("byte", StringComparison.OrdinalIgnoreCase)
            If nPos >= 0 Then
                Dim lValues As New List(Of Integer)
                For Each szValue As String In szLine.Substring(nPos + 4).Split(New Char() {":"c, ";"c, "/"c})(0).Split(","c)
                    lValues.Add(dlgExportToMemory.ParseAddress(szValue))
                Next
                Dim nCharCode As Integer = nNextChar
                If lValues.Count = 9 Then
                    nCharCode = lValues(0)
                    lValues.RemoveAt(0)
                End If
                If lValues.Count = 8 And nCharCode >= 0 And nCharCode <= 511 And Not lValues.Exists(Function(n) n < 0 Or n > 255) Then
                    For nRow As Integer = 0 To 7
                        m_oCharSet.SetCharData(nCharCode, nRow, lValues(nRow))
                    Next
                    m_oCharSet.m_oChars(nCharCode).SetModded(True)
                    nNextChar = nCharCode + 1
                End If
            End If
        Next
        UpdateCharCodeGrid()
        SelectCharRow(m_nCurrentCharCode)
    End Sub

    ' Raw character data: the skip-bytes dialog, then the file.
    Private Sub FromFileToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FromFileToolStripMenuItem1.Click, FromFileToolStripMenuItem.Click
        If Not m_oCharSet.LoadCharSet() Then Return
        UpdateCharCodeGrid()
        SelectCharRow(m_nCurrentCharCode)
    End Sub

    ' The shown bank's 256 characters as raw data, after a load address unless it is left blank.
    Private Sub ToFileToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToFileToolStripMenuItem1.Click, ToFileToolStripMenuItem.Click
        Dim dlg As New SaveFileDialog
        dlg.InitialDirectory = frmMain.m_project.Location
        dlg.Filter = "Raw Character Data Files (*.*)|*.*"
        If dlg.ShowDialog() <> DialogResult.OK Then Return
        Dim szAddress As String = InputBox("Load address (blank for none):", My.Settings.cfgAppName, "$3000")
        m_oCharSet.SaveCharSetAsBinary(dlg.FileName, If(m_bUpperCase, 0, 256), 256, If(szAddress = "", -1, dlgExportToMemory.ParseAddress(szAddress)))
    End Sub

    ' The shown bank's 256 characters as an image, 16 characters a row.
    Private Sub ToBitmapToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToBitmapToolStripMenuItem.Click
        Dim dlg As New SaveFileDialog
        dlg.InitialDirectory = frmMain.m_project.Location
        dlg.Filter = "Images (*.png;*.bmp;*.gif)|*.png;*.bmp;*.gif"
        If dlg.ShowDialog() <> DialogResult.OK Then Return
        Dim nFirst As Integer = If(m_bUpperCase, 0, 256)
        If Not New CharBmpExporter(m_oCharSet, dlg.FileName, m_bMulticolour, False, 16, nFirst, nFirst + 255).Export() Then
            MessageBox.Show("The image cannot be written.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Reads the shown bank from an image laid out as To Bitmap writes it, 8 x 8 cells row by row:
    ''' a dark dot is set; in multicolour a pair in BK1, BK2 or colour 3 is 01, 10 or 11.
    ''' </summary>
    Private Sub FromBitmapToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FromBitmapToolStripMenuItem.Click
        Dim dlg As New OpenFileDialog
        dlg.InitialDirectory = frmMain.m_project.Location
        dlg.Filter = "Images (*.png;*.bmp;*.gif;*.jpg)|*.png;*.bmp;*.gif;*.jpg"
        If dlg.ShowDialog() <> DialogResult.OK Then Return
        Dim bmp As New Bitmap(dlg.FileName)
        Dim nColumns As Integer = bmp.Width \ 8
        Dim nFirst As Integer = If(m_bUpperCase, 0, 256)
        Dim nColours() As Integer = {CType(m_brBK1, SolidBrush).Color.ToArgb(), CType(m_brBK2, SolidBrush).Color.ToArgb(), CType(m_brCol3, SolidBrush).Color.ToArgb()}
        For nChar As Integer = 0 To Math.Min(255, nColumns * (bmp.Height \ 8) - 1)
            For nRow As Integer = 0 To 7
                Dim nData As Integer = 0
                For nX As Integer = 0 To 7 Step If(m_bMulticolour, 2, 1)
                    Dim col As Color = bmp.GetPixel((nChar Mod nColumns) * 8 + nX, (nChar \ nColumns) * 8 + nRow)
                    If m_bMulticolour Then
                        nData = nData Or ((Array.IndexOf(nColours, col.ToArgb()) + 1) << (6 - nX))
                    ElseIf col.GetBrightness() < 0.5 Then
                        nData = nData Or (128 >> nX)
                    End If
                Next
                m_oCharSet.SetCharData(nFirst + nChar, nRow, nData)
            Next
        Next
        bmp.Dispose()
        UpdateCharCodeGrid()
        SelectCharRow(m_nCurrentCharCode)
    End Sub

#End Region

#Region "File"

    ''' <summary>
    ''' Opens a character set file: its characters, colours and options.
    ''' </summary>
    Public Sub LoadCharSetFile(ByVal szFileName As String)
        If Not m_oCharSet.LoadCharSetFromXML(szFileName) Then Return
        m_szFileName = szFileName
        m_oCharSet.Edited = False
        Text = "Character Editor [" & IO.Path.GetFileName(szFileName) & "]"
        UpdateBrushes()
        chkMulticolour.Checked = m_oCharSet.m_bMulticolour
        chkReverse.Checked = m_oCharSet.m_bReversed
        chkUpperCase.Checked = m_oCharSet.m_bUppercase
        UpdateCharCodeGrid()
        SelectCharRow(m_nCurrentCharCode)
    End Sub

    ''' <summary>
    ''' Saves the set to the editor's file; Save As, or the first save, asks for the name. A new
    ''' file joins the project, where opening it brings it back into this editor.
    ''' </summary>
    Private Sub SaveToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem2.Click, SaveAsToolStripMenuItem.Click
        If m_szFileName = "" Or sender Is SaveAsToolStripMenuItem Then
            Dim dlg As New SaveFileDialog
            dlg.InitialDirectory = frmMain.m_project.Location
            dlg.Filter = "Character Data Files (*.cst)|*.cst"
            If dlg.ShowDialog() <> DialogResult.OK Then Return
            m_szFileName = dlg.FileName
        End If
        m_oCharSet.SaveCharSetAsXML(m_szFileName)
        Text = "Character Editor [" & IO.Path.GetFileName(m_szFileName) & "]"
        If frmMain.m_project.ProjectLoaded Then
            frmMain.m_project.AddFile(m_szFileName, frmMain.m_project.Location, Constants.sourceFileType.CharData)
            frmMain.m_project.ShowInProjectTree()
        End If
    End Sub

#End Region

End Class
