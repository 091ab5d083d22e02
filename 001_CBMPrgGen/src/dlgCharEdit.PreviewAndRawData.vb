' Handles the character editor's preview, animation, raw-data entry, paste and revert, and the
' colour tooltips. Every edit goes through m_oCharSet: paste, revert, UpdateCharacter and the raw
' text box write bytes into it, and the picture boxes and grid are then repainted from it. The
' start and end text boxes set the animation range, and ValidStartEnd enables btnAnimate only for
' a valid range. btnAnimate toggles Timer1, each tick moves m_nCurrentAnimChar, and
' lblPreview_Paint draws that character at a scale set by TrackBar1, using m_bMulticolour and the
' m_brBK1, m_brBK2 and m_brCol3 brushes.
Partial Public Class dlgCharEdit
    Inherits System.Windows.Forms.Form

    ' default colours

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteCharMenuItem.Click, btnPaste.Click

        ' The pasted bytes are written into the character set first, so the edit image rebuilt
        ' next shows them. CommitChange then runs before the three views repaint.
        m_oCharSet.Paste(GetCurrentCharCode())

        m_imgEditChar(m_nCurrentCharCode) = CreateCharImageFromCharData(GetCharCodeFromRow(m_nCurrentCharCode), m_imgEditChar(m_nCurrentCharCode))

        CommitChange()

        pbChar.Refresh()
        pbScratch.Refresh()
        dgCharEdit.Refresh()
    End Sub


    Private Sub GroupBoxColour_Enter(sender As Object, e As EventArgs) Handles GroupBoxColour.Enter

    End Sub

    ''' <summary>
    ''' Each colour swatch shows, on hover, the palette description of the colour it stands for.
    ''' PictureBox3 and PictureBox4 do the same for BK2 and colour 3.
    ''' </summary>
    Private Sub PictureBox5_MouseHover(sender As Object, e As EventArgs) Handles PictureBox5.MouseHover
        ToolTip1.SetToolTip(PictureBox5, GetColourInfo(m_nBK1Colour))
    End Sub

    Private Function GetColourString(nColour As Integer) As String

        Dim str As String

        ' The colour is formatted as eight hex digits in ARGB order and then split into two-digit
        ' fields. For example, opaque red is FFFF0000, which gives "R:FF, G:00, B:00".
        str = frmMain.m_oColourGen.GetBrush(CByte(nColour), Constants.COL_RESOLUTION.RES_1X8).Color.ToArgb().ToString("X8")
        Dim a As String = Strings.Left(str, 2)
        Dim r As String = Mid(str, 3, 2)
        Dim g As String = Mid(str, 5, 2)
        Dim b As String = Mid(str, 7, 2)

        Return String.Format("R:{0}, G:{1}, B:{2}", r, g, b)

    End Function

    Private Sub RevertAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RevertAllToolStripMenuItem.Click

        If (MessageBox.Show("Revert all characters?", My.Settings.cfgAppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
            ' Covers character codes 0 to 127. Each code is reverted, its edit image is rebuilt,
            ' and its modified marker is stripped.
            For i As Integer = 0 To 127 Step 1
                m_oCharSet.RevertChar(i)

                m_imgEditChar(i) = CreateCharImageFromCharData(GetCharCodeFromRow(i), m_imgEditChar(i))

                Dim bc As String = CStr(dgCharEdit.Rows(i).Cells(3).Value)

                ' Grid column 3 carries a trailing " *" on changed characters. For example, "41 *"
                ' becomes "41".
                If (bc.EndsWith("*")) Then
                    bc = bc.Replace(" *", "")
                    dgCharEdit.Rows(i).Cells(3).Value = bc
                End If

                CommitChange()

            Next

            UpdateCharCodeGrid()

            m_bDrawChar = True
            pbChar.Refresh()
            pbScratch.Refresh()
            dgCharEdit.Refresh()
        End If

    End Sub

    Private Sub SendChangeToScreenDesigner()

        If (frmMain.m_bDisplayingScreenDesigner) Then
            If (frmMain.m_frmScreenDesigner IsNot Nothing) Then
                ' The designer is sent a new CCharacter holding the eight row bytes of the current
                ' character, and only while it is being displayed.
                Dim o As New CCharacter
                For i As Integer = 0 To 7 Step 1
                    o.SetCharData(i, m_oCharSet.GetCharData(GetCurrentCharCode(), i))
                Next

                frmMain.m_frmScreenDesigner.UpdateCharFromCharEditor(GetCurrentCharCode(), o)

            End If
        End If

    End Sub

    Public Function GetCurrentCharacterData() As Byte()
        Return m_oCharSet.GetCharData(m_nCurrentCharCode)
    End Function

    Private Sub Label4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs)
    End Sub

    Private Sub TrackBar1_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar1.ValueChanged

        ' The preview label is kept square. lblPreview_Paint divides this same value by 8 to get
        ' the size of one pixel cell.
        lblPreview.Width = TrackBar1.Value
        lblPreview.Height = TrackBar1.Value

    End Sub

    Private Sub ValidStartEnd()

        ' Val reads only the leading digits, so "12abc" gives 12 and an empty box gives 0. The
        ' start must be strictly below the end, so equal values disable the button. A valid range
        ' also resets the animation to its start.
        If (Val(txtStartChar.Text) >= Val(txtEndChar.Text)) Then
            btnAnimate.Enabled = False
        Else
            btnAnimate.Enabled = True
            m_nCurrentAnimChar = Val(txtStartChar.Text)
        End If

    End Sub
    Private Sub lblPreview_Paint(sender As Object, e As PaintEventArgs) Handles lblPreview.Paint

        Dim gDraw As Graphics = e.Graphics

        ' draw as low res
        Dim nPixSize As Integer
        Dim nX As Integer
        Dim nY As Integer

        ' draw this character
        Dim nCharToDraw As Integer
        nCharToDraw = m_nCurrentAnimChar

        ' Integer assignment rounds the quotient, so a track bar value of 64 gives 8-pixel cells.
        nPixSize = TrackBar1.Value / 8

        Dim yaTmpChar() As Byte = New Byte(8) {}

        yaTmpChar = m_oCharSet.GetCharData(nCharToDraw)

        If (m_bMulticolour) Then
            ' Each byte holds four two-bit pairs, taken from bits 7/6 down to 1/0, and each pair
            ' is drawn two cells wide. For byte 228 (%11100100) the pairs are 11 (colour 3), 10
            ' (BK2), 01 (BK1) and 00 (outline only).
            For nY = 0 To 8 Step 1
                Dim y As Integer = yaTmpChar(nY)
                For nX = 7 To 0 Step -2

                    If ((y And CLng(Math.Pow(2, nX))) <> Math.Pow(2, nX) And (y And CLng(Math.Pow(2, nX - 1))) <> Math.Pow(2, nX - 1)) Then
                        ' Columns are measured from the right edge, so bit nX lands at Width - (nX
                        ' + 1) * nPixSize. With a width of 64 and 8-pixel cells, the pair at nX =
                        ' 7 starts at x = 0.
                        gDraw.DrawRectangle(Pens.Black, lblPreview.Width - (nPixSize + (nX * nPixSize)), nY * nPixSize, nPixSize * 2, nPixSize) ' colour 0 (transparent)
                    End If

                    If ((y And CLng(Math.Pow(2, nX))) <> Math.Pow(2, nX) And (y And CLng(Math.Pow(2, nX - 1))) = Math.Pow(2, nX - 1)) Then
                        gDraw.FillRectangle(m_brBK1, lblPreview.Width - (nPixSize + (nX * nPixSize)), nY * nPixSize, nPixSize * 2, nPixSize) ' colour 1 (BK1)
                    End If

                    If ((y And CLng(Math.Pow(2, nX))) = Math.Pow(2, nX) And (y And CLng(Math.Pow(2, nX - 1))) <> Math.Pow(2, nX - 1)) Then
                        gDraw.FillRectangle(m_brBK2, lblPreview.Width - (nPixSize + (nX * nPixSize)), nY * nPixSize, nPixSize * 2, nPixSize) ' colour 2 (BK2)
                    End If

                    If ((y And CLng(Math.Pow(2, nX))) = Math.Pow(2, nX) And (y And CLng(Math.Pow(2, nX - 1))) = Math.Pow(2, nX - 1)) Then
                        gDraw.FillRectangle(m_brCol3, lblPreview.Width - (nPixSize + (nX * nPixSize)), nY * nPixSize, nPixSize * 2, nPixSize) ' colour 3 (col3) 
                    End If

                Next
            Next
        Else
            ' standard hires

            yaTmpChar = m_oCharSet.GetCharData(nCharToDraw)

            ' In hires mode a set bit fills one cell with the BK1 brush and a clear bit is drawn
            ' as an outline.
            For nY = 0 To 7 Step 1
                Dim y As Integer = yaTmpChar(nY)
                For nX = 0 To 8 Step 1
                    If (y And Math.Pow(2, nX)) <> 0 Then
                        gDraw.FillRectangle(m_brBK1, lblPreview.Width - (nPixSize + (nX * nPixSize)), nY * nPixSize, nPixSize, nPixSize)
                    Else
                        gDraw.DrawRectangle(Pens.Black, lblPreview.Width - (nPixSize + (nX * nPixSize)), nY * nPixSize, nPixSize, nPixSize)
                    End If

                Next
            Next

        End If

        m_bDrawChar = True

    End Sub

    Private Sub btnAnimate_Click(sender As Object, e As EventArgs) Handles btnAnimate.Click

        ' The text boxes are disabled while running, so the range cannot change mid-run. Timer1 is
        ' flipped from its own Enabled state rather than from m_bAnimating, so the two agree only
        ' while this handler is what starts and stops it.
        m_bAnimating = Not m_bAnimating

        If (m_bAnimating) Then
            ' Val reads the leading digits, as the validation that enabled the button does.
            m_nStartChar = Val(txtStartChar.Text)
            m_nEndChar = Val(txtEndChar.Text)

            m_nAnimInc = 1
            btnAnimate.Text = "Stop"
        Else
            btnAnimate.Text = "Start"
        End If
        txtStartChar.Enabled = Not m_bAnimating
        txtEndChar.Enabled = Not m_bAnimating

        If (Timer1.Enabled) Then
            Timer1.Stop()
        Else
            Timer1.Start()
        End If

        lblPreview.Refresh()

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        If (optLoop.Checked) Then
            ' Loop mode wraps past the end back to the start, so start 1 and end 3 run 1, 2, 3, 1,
            ' 2.
            m_nCurrentAnimChar += 1
            If (m_nCurrentAnimChar > m_nEndChar) Then
                m_nCurrentAnimChar = m_nStartChar
            End If
        Else
            ' The direction turns at either end of the range, so start 1 and end 3 run 1, 2, 3, 2,
            ' 1, 2, 3.
            If (m_nCurrentAnimChar >= m_nEndChar) Then m_nAnimInc = -1
            If (m_nCurrentAnimChar <= m_nStartChar) Then m_nAnimInc = +1

            m_nCurrentAnimChar += m_nAnimInc
        End If

        lblPreview.Refresh()

    End Sub

    Private Sub tkbSpeed_ValueChanged(sender As Object, e As EventArgs) Handles tkbSpeed.ValueChanged

        ' The division is floating point, so value 0 gives 100 ms and value 9 gives 1000 ms.
        Timer1.Interval = ((tkbSpeed.Value + 1) / 10) * 1000

    End Sub

    Private Sub txtStartChar_DragDrop(sender As Object, e As DragEventArgs) Handles txtStartChar.DragDrop

        Dim nData As Integer
        ' GetData returns Nothing when the drag carries no Int32, and Convert.ToInt32 turns that
        ' into 0. The value is then shifted by CharCodeBase() before it is shown.
        nData = Convert.ToInt32(e.Data.GetData(GetType(System.Int32)))

        nData += CharCodeBase()
        txtStartChar.Text = nData.ToString

    End Sub


    Private Sub txtStartChar_DragEnter(sender As Object, e As DragEventArgs) Handles txtStartChar.DragEnter
        ' Copy is accepted for any drag, whatever data it carries.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub txtStartChar_DragOver(sender As Object, e As DragEventArgs) Handles txtStartChar.DragOver
        e.Effect = DragDropEffects.Copy
    End Sub


    Private Sub txtEndChar_DragDrop(sender As Object, e As DragEventArgs) Handles txtEndChar.DragDrop
        Dim nData As Integer
        nData = Convert.ToInt32(e.Data.GetData(GetType(System.Int32)))

        nData += CharCodeBase()
        txtEndChar.Text = nData.ToString
    End Sub

    Private Sub txtEndChar_DragEnter(sender As Object, e As DragEventArgs) Handles txtEndChar.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub txtEndChar_DragOver(sender As Object, e As DragEventArgs) Handles txtEndChar.DragOver
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub txtStartChar_TextChanged(sender As Object, e As EventArgs) Handles txtStartChar.TextChanged

        ' Changing the start shows that character in the preview at once, even when no animation
        ' is running.
        m_nCurrentAnimChar = Val(txtStartChar.Text)
        lblPreview.Refresh()
        ValidStartEnd()
    End Sub

    Private Sub txtEndChar_TextChanged(sender As Object, e As EventArgs) Handles txtEndChar.TextChanged
        ValidStartEnd()
    End Sub

    Private Sub chkRawAsHex_CheckedChanged(sender As Object, e As EventArgs) Handles chkRawAsHex.CheckedChanged
        pbChar.Refresh()
    End Sub

    Private Sub btnCopyRaw_Click(sender As Object, e As EventArgs) Handles btnCopyRaw.Click
        ' The whole raw text is copied, then the selection is collapsed so nothing stays
        ' highlighted.
        txtRaw.SelectAll()
        txtRaw.Copy()
        txtRaw.SelectionLength = 0
    End Sub


    Private Sub PictureBox3_MouseHover(sender As Object, e As EventArgs) Handles PictureBox3.MouseHover
        ToolTip1.SetToolTip(PictureBox3, GetColourInfo(m_nBK2Colour))
    End Sub

    Private Sub PictureBox4_MouseHover(sender As Object, e As EventArgs) Handles PictureBox4.MouseHover
        ToolTip1.SetToolTip(PictureBox4, GetColourInfo(m_nCol3Colour))
    End Sub

    Private Function GetColourInfo(nColour As Integer) As String
        Dim sCommon As String = ""
        Dim sSpecific As String = ""

        ' VICE and Pepto add the colour's name, while User gives only the index. Any other palette
        ' setting returns an empty string. For example, index 2 under VICE gives "VICE palette,
        ' Index: 2 (name)".
        Select Case My.Settings.cfgPalette
            Case Constants.ColourPalette.VICE
                sCommon = "VICE palette, "
                sSpecific = "Index: " & nColour.ToString & " (" & frmMain.m_oColourGen.GetColourNameFromIndex(nColour) & ")"
            Case Constants.ColourPalette.Pepto
                sCommon = "Pepto palette, "
                sSpecific = "Index: " & nColour.ToString & " (" & frmMain.m_oColourGen.GetColourNameFromIndex(nColour) & ")"
            Case Constants.ColourPalette.User
                sCommon = "User palette, "
                sSpecific = "Index: " & nColour.ToString
        End Select

        Return sCommon & sSpecific
    End Function

    Private Sub txtRaw_TextChanged(sender As Object, e As EventArgs) Handles txtRaw.TextChanged
        Dim nCharcode As Integer = GetCurrentCharCode()

        Dim raw(8) As Integer
        Try
            ' While the flag is set, one text change is skipped and the flag is cleared, so text
            ' placed in the box at that point is not parsed back into the character.
            If (m_bLoading) Then
                m_bLoading = False
                Return
            End If
            ' convert to an integer array
            Dim str As String() = txtRaw.Text.Split(",")
            Dim nLen As Integer = 8

            ' At most eight comma-separated entries are read. Missing rows stay 0, so "$FF,24"
            ' gives 255, 24 and then six zeros.
            If (str.Count < 8) Then nLen = str.Count

            For c As Integer = 0 To 7 Step 1
                raw(c) = 0
            Next

            For nX As Integer = 0 To nLen - 1 Step 1
                ' Only a "$" at the very start of an entry marks hex. Any other entry, including "
                ' $FF" with a leading space, goes through the implicit decimal conversion.
                If (str(nX).StartsWith("$")) Then
                    str(nX) = str(nX).Remove(0, 1)
                    raw(nX) = Convert.ToInt32(str(nX), 16)
                Else
                    raw(nX) = str(nX)
                End If
            Next

            ' The bytes are written only after every entry has parsed, so an unparseable entry
            ' jumps to the empty Catch before this loop runs and the character is left as it was.
            For c As Integer = 0 To 7 Step 1
                m_oCharSet.SetCharData(nCharcode, c, raw(c))
            Next

            pbChar.Refresh()
        Catch ex As Exception

        End Try


    End Sub

    Private Sub SaveToolsLayout()
        ' save layout
        My.Settings.cfgDlgAnimationLocation = m_dlgAnimation.Location
        ' Both tool windows' positions are stored and saved together.
        My.Settings.cfgDlgScratchPadLocation = m_dlgScratchPad.Location
        My.Settings.Save()

    End Sub

    Private Sub ShowToolsLayout()
        ' Manual start position makes Windows use the assigned Location. A stored X of -1 leaves
        ' that window's current Location unchanged.
        m_dlgAnimation.StartPosition = FormStartPosition.Manual
        m_dlgScratchPad.StartPosition = FormStartPosition.Manual

        If My.Settings.cfgDlgAnimationLocation.X <> -1 Then
            m_dlgAnimation.Location = My.Settings.cfgDlgAnimationLocation
        End If

        If My.Settings.cfgDlgScratchPadLocation.X <> -1 Then
            m_dlgScratchPad.Location = My.Settings.cfgDlgScratchPadLocation
        End If


    End Sub

    Private Sub dlgCharEdit_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Once the editor is shown, both tool windows are raised above it.
        m_dlgAnimation.BringToFront()
        m_dlgScratchPad.BringToFront()
    End Sub

    Public Sub UpdateCharacter(nCharcode As Integer, nXCoord As Integer, nYCoord As Integer, bBitSet As Boolean)

        If (chkMulticolour.Checked = False) Then
            Dim nData As Byte = m_oCharSet.GetCharData(nCharcode, nYCoord)
            If (bBitSet) Then
                ' In hires mode, column 0 is bit 7. For example, x = 2 uses mask 32: setting ORs
                ' in 32, and clearing ANDs with 223.
                nData = nData Or Math.Pow(2, (7 - nXCoord))
            Else
                nData = nData And (255 - Math.Pow(2, (7 - nXCoord)))
            End If

            m_oCharSet.SetCharData(nCharcode, nYCoord, nData)
        Else
            Dim nData As Byte = m_oCharSet.GetCharData(nCharcode, nYCoord)
            Dim nBit As Integer = 0

            ' In multicolour mode, columns 0 to 3 select a pair whose low bit is 6, 4, 2 or 0. Any
            ' other coordinate leaves nBit at 0, so it acts on the rightmost pair.
            Select Case nXCoord
                Case 3
                    nBit = 0
                Case 2
                    nBit = 2
                Case 1
                    nBit = 4
                Case 0
                    nBit = 6
            End Select

            If (Not bBitSet) Then

                ' Clearing writes 00 into the pair, which the preview draws as an outline only.
                nData = nData And (255 - Math.Pow(2, nBit))
                nData = nData And (255 - Math.Pow(2, nBit + 1))

            Else
                ' Colour 1 writes 00, colour 2 writes 01, colour 3 writes 10 and colour 4 writes
                ' 11. In the preview these draw as outline, BK1, BK2 and colour 3. For example, x
                ' = 1 with colour 3 clears bit 4 and sets bit 5.
                Select Case m_nCurrentColour
                    Case 1
                        nData = nData And (255 - Math.Pow(2, nBit))
                        nData = nData And (255 - Math.Pow(2, nBit + 1))
                    Case 2
                        nData = nData Or Math.Pow(2, nBit)
                        nData = nData And (255 - Math.Pow(2, nBit + 1))
                    Case 3
                        nData = nData And (255 - Math.Pow(2, nBit))
                        nData = nData Or Math.Pow(2, nBit + 1)
                    Case 4
                        nData = nData Or Math.Pow(2, nBit)
                        nData = nData Or Math.Pow(2, nBit + 1)
                End Select

            End If

            m_oCharSet.SetCharData(nCharcode, nYCoord, nData)

        End If

        pbChar.Refresh()
        dgCharEdit.Refresh()
        ' The scratch pad is repainted along with the editor, so it follows the change.
        m_dlgScratchPad.pbScratch.Refresh()

    End Sub

    Private Sub RestoreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestoreToolStripMenuItem.Click
        m_dlgAnimation.BringToFront()
        m_dlgScratchPad.BringToFront()
    End Sub
End Class




''' <summary>
''' nCount is a Byte, so it ranges from 0 to 255. The VB bound on byData gives 257 bytes, with
''' indices 0 through 256.
''' </summary>
Public Class chardata
    Public bValid As Boolean

    Public nCount As Byte

    Public byData(256) As Byte


End Class
