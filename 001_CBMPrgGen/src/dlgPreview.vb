''' <summary>
''' Shows a picture, such as the sprite sheet, at twice its size.
''' </summary>
Public Class dlgPreview
    Inherits System.Windows.Forms.Form

    Private pbPreview As New PictureBox
    Private pnlPreview As New Panel
    Private WithEvents OK_Button As New Button

    Public Sub New(ByVal bmpPreview As Bitmap)
        Text = "Preview"
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        ShowInTaskbar = False
        ' The window is sized to twice the bitmap, capped at 800 by 600, plus 24 pixels of side
        ' margins and 56 pixels for the margins and button row. For example, 320×200 gives a
        ' 640×400 view and a 664×456 client area. A 500×400 bitmap is capped at 800×600.
        ClientSize = New Size(Math.Min(bmpPreview.Width * 2, 800) + 24, Math.Min(bmpPreview.Height * 2, 600) + 56)

        pnlPreview.SetBounds(12, 12, ClientSize.Width - 24, ClientSize.Height - 56)
        pnlPreview.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        ' When the doubled picture is larger than the capped panel, the panel scrolls it.
        pnlPreview.AutoScroll = True
        pbPreview.SizeMode = PictureBoxSizeMode.StretchImage
        ' StretchImage on a box twice the bitmap's size is what doubles the picture.
        pbPreview.SetBounds(0, 0, bmpPreview.Width * 2, bmpPreview.Height * 2)
        pbPreview.Image = bmpPreview
        pnlPreview.Controls.Add(pbPreview)
        Controls.Add(pnlPreview)

        OK_Button.Text = "Close"
        ' The Close button sits 12 pixels in from the bottom-right corner and stays there when the
        ' window is resized.
        OK_Button.SetBounds(ClientSize.Width - 87, ClientSize.Height - 35, 75, 23)
        OK_Button.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Controls.Add(OK_Button)
        AcceptButton = OK_Button
        ' The one button is both accept and cancel, so Enter and Escape both close the preview.
        CancelButton = OK_Button
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Close()
    End Sub

End Class
