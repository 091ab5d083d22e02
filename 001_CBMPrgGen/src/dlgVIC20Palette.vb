''' <summary>
''' Chooses one of the 16 VIC-20 colours. With LimitPalette set only the first 8 may be chosen, as
''' for the border.
''' </summary>
Public Class dlgVIC20Palette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index 0 to 15 of the chosen colour, set by the constructor and by clicks, and read by the
    ''' caller after OK.
    ''' </summary>
    Public Colour As Integer
    Public LimitPalette As Boolean

    Private WithEvents pbPalette As New PictureBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Private Const CELL_SIZE As Integer = 30

    Public Sub New(ByVal nColour As Integer)
        Colour = nColour

        Text = "Colour"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ' The client area is the 8 by 2 grid of 30-pixel cells plus a 12-pixel margin each side,
        ' so 264 wide, with 60 extra below for the buttons.
        ClientSize = New Size(8 * CELL_SIZE + 24, 2 * CELL_SIZE + 60)

        pbPalette.SetBounds(12, 12, 8 * CELL_SIZE, 2 * CELL_SIZE)
        Controls.Add(pbPalette)

        OK_Button.Text = "OK"
        ' Button positions come from the ClientSize set above, so that size must be set first.
        OK_Button.SetBounds(ClientSize.Width - 168, ClientSize.Height - 35, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(ClientSize.Width - 87, ClientSize.Height - 35, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub pbPalette_Paint(sender As Object, e As PaintEventArgs) Handles pbPalette.Paint
        For nColour As Integer = 0 To 15
            ' With LimitPalette, cells 8 to 15 are filled with the control colour so they look
            ' unavailable.
            If LimitPalette And nColour > 7 Then
                e.Graphics.FillRectangle(SystemBrushes.Control, (nColour Mod 8) * CELL_SIZE, (nColour \ 8) * CELL_SIZE, CELL_SIZE, CELL_SIZE)
            Else
                Using br As New SolidBrush(frmMain.m_oColourGen.GetVIC20PaletteColour(nColour))
                    e.Graphics.FillRectangle(br, (nColour Mod 8) * CELL_SIZE, (nColour \ 8) * CELL_SIZE, CELL_SIZE, CELL_SIZE)
                End Using
            End If
        Next
        ' The red frame marks the current colour: index 10 is column 2, row 1, at x = 60, y = 30.
        ' Drawing one pixel smaller keeps the right and bottom edges inside the cell.
        e.Graphics.DrawRectangle(Pens.Red, (Colour Mod 8) * CELL_SIZE, (Colour \ 8) * CELL_SIZE, CELL_SIZE - 1, CELL_SIZE - 1)
    End Sub

    Private Sub pbPalette_MouseDown(sender As Object, e As MouseEventArgs) Handles pbPalette.MouseDown
        ' Clicks past the grid are clamped to the last row and column; x = 100, y = 40 gives
        ' column 3, row 1, colour 11.
        Dim nColour As Integer = Math.Min(1, e.Y \ CELL_SIZE) * 8 + Math.Min(7, e.X \ CELL_SIZE)
        If LimitPalette And nColour > 7 Then Exit Sub
        Colour = nColour
        pbPalette.Refresh()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
