''' <summary>
''' A window that lays out every sprite of a set side by side, each with its own colours and
''' expansion, numbered, to look the set over while editing.
''' </summary>
Public Class frmScratchPad
    Inherits System.Windows.Forms.Form

    Private m_oSprites As CSprites
    Private WithEvents pbScratch As New PictureBox
    Private pnlScratch As New Panel

    Public Sub New(ByVal oSprites As CSprites)
        m_oSprites = oSprites
        Text = "Sprite Scratch Pad"
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        ClientSize = New Size(640, 480)

        pnlScratch.Dock = DockStyle.Fill
        pnlScratch.AutoScroll = True
        pnlScratch.Controls.Add(pbScratch)
        Controls.Add(pnlScratch)
    End Sub

    ' Each sprite takes a 104 x 104 place: room for an expanded sprite (96 x 84) and its number.
    Private Sub frmScratchPad_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
        Dim nColumns As Integer = Math.Max(1, (pnlScratch.ClientSize.Width - 20) \ 104)
        pbScratch.SetBounds(0, 0, nColumns * 104, ((m_oSprites.Count + nColumns - 1) \ nColumns) * 104)
    End Sub

    Private Sub pbScratch_Paint(sender As Object, e As PaintEventArgs) Handles pbScratch.Paint
        Dim nColumns As Integer = Math.Max(1, pbScratch.Width \ 104)
        For nSprite As Integer = 1 To m_oSprites.Count
            Dim nX As Integer = ((nSprite - 1) Mod nColumns) * 104
            Dim nY As Integer = ((nSprite - 1) \ nColumns) * 104
            e.Graphics.DrawImage(CType(m_oSprites.m_cSprites(nSprite), CSprite).Render(True), nX + 4, nY + 16)
            e.Graphics.DrawString(nSprite.ToString & " " & m_oSprites.GetSpriteDescription(nSprite), Font, SystemBrushes.ControlText, nX + 4, nY + 1)
        Next
    End Sub

End Class
