''' <summary>
''' The character editor's scratch pad: a 32 x 32 grid of character places. Drag a character from
''' the editor's list onto a place to put it there, right-click a place to empty it. Each character
''' is drawn from the editor's current set and colours, so edits show at once. The window holds
''' the editor's Scratch Pad group (the pad, Clear, Colour and Shift). Closing the window only hides
''' it; the editor owns it.
''' </summary>
Public Class dlgScratchPad
    Inherits System.Windows.Forms.Form

    Public WithEvents pbScratch As PictureBox
    Private WithEvents btnClear As Button
    Private m_oEditor As dlgCharEdit
    Private m_nChars(31, 31) As Integer

    Public Sub New(ByVal oEditor As dlgCharEdit)
        m_oEditor = oEditor
        Text = "Scratch Pad"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False

        pbScratch = oEditor.pbScratch
        btnClear = oEditor.btnClearScratchpad
        pbScratch.AllowDrop = True
        oEditor.GroupBox3.Location = New Point(4, 4)
        Controls.Add(oEditor.GroupBox3)
        ClientSize = New Size(oEditor.GroupBox3.Width + 8, oEditor.GroupBox3.Height + 8)

        btnClear_Click(Me, EventArgs.Empty)
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        For nX As Integer = 0 To 31
            For nY As Integer = 0 To 31
                m_nChars(nX, nY) = -1
            Next
        Next
        pbScratch.Refresh()
    End Sub

    ''' <summary>
    ''' Moves every place of the pad nDX across and nDY down, wrapping round at the edges.
    ''' </summary>
    Public Sub ShiftChars(ByVal nDX As Integer, ByVal nDY As Integer)
        Dim nChars(31, 31) As Integer
        For nX As Integer = 0 To 31
            For nY As Integer = 0 To 31
                nChars((nX + nDX + 32) Mod 32, (nY + nDY + 32) Mod 32) = m_nChars(nX, nY)
            Next
        Next
        m_nChars = nChars
        pbScratch.Refresh()
    End Sub

    Private Sub pbScratch_DragEnter(sender As Object, e As DragEventArgs) Handles pbScratch.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    ' The list drags its row number; the character code adds the editor's current base.
    Private Sub pbScratch_DragDrop(sender As Object, e As DragEventArgs) Handles pbScratch.DragDrop
        Dim pt As Point = pbScratch.PointToClient(New Point(e.X, e.Y))
        Dim nX As Integer = pt.X \ 8
        Dim nY As Integer = pt.Y \ 8
        If nX < 0 Or nX > 31 Or nY < 0 Or nY > 31 Then Return
        m_nChars(nX, nY) = Convert.ToInt32(e.Data.GetData(GetType(System.Int32))) + m_oEditor.CharCodeBase()
        pbScratch.Refresh()
    End Sub

    Private Sub pbScratch_MouseClick(sender As Object, e As MouseEventArgs) Handles pbScratch.MouseClick
        If e.Button <> MouseButtons.Right Then Return
        If e.X \ 8 > 31 Or e.Y \ 8 > 31 Then Return
        m_nChars(e.X \ 8, e.Y \ 8) = -1
        pbScratch.Refresh()
    End Sub

    Private Sub pbScratch_Paint(sender As Object, e As PaintEventArgs) Handles pbScratch.Paint
        If m_oEditor.m_oCharSet Is Nothing Then Return
        e.Graphics.FillRectangle(m_oEditor.m_brshScratch, pbScratch.ClientRectangle)
        For nX As Integer = 0 To 31
            For nY As Integer = 0 To 31
                If m_nChars(nX, nY) >= 0 Then
                    ' Hires dots take BK1; multicolour pair 00 shows the pad.
                    m_oEditor.DrawCharDots(e.Graphics, m_oEditor.m_oCharSet.GetCharData(m_nChars(nX, nY)), nX * 8, nY * 8, 1, m_oEditor.m_brBK1)
                End If
            Next
        Next
    End Sub

    Private Sub dlgScratchPad_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

End Class
