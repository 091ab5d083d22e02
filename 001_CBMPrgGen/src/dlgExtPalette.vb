''' <summary>
''' Chooses a colour of the C16/Plus4 palette: 16 colours (rows) by 8 luminances (columns).
''' </summary>
Public Class dlgExtPalette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Colour is the row (0 to 15) and Luminance the column (0 to 7). Both are passed in to New and
    ''' hold the chosen cell when the form closes.
    ''' </summary>
    Public Colour As Integer
    Public Luminance As Integer

    Private WithEvents pbPalette As New PictureBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Private Const CELL_WIDTH As Integer = 30
    Private Const CELL_HEIGHT As Integer = 16

    Public Sub New(ByVal nColour As Integer, ByVal nLuminance As Integer)
        Colour = nColour
        Luminance = nLuminance

        Text = "Colour"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ' The client area is 8 * 30 + 24 = 264 wide and 16 * 16 + 60 = 316 high. That fits the 240
        ' by 256 palette at (12, 12) with the buttons below it.
        ClientSize = New Size(8 * CELL_WIDTH + 24, 16 * CELL_HEIGHT + 60)

        pbPalette.SetBounds(12, 12, 8 * CELL_WIDTH, 16 * CELL_HEIGHT)
        Controls.Add(pbPalette)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(ClientSize.Width - 168, ClientSize.Height - 35, 75, 23)
        OK_Button.DialogResult = DialogResult.OK
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(ClientSize.Width - 87, ClientSize.Height - 35, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    ''' <summary>
    ''' Each paint redraws all 128 cells from frmMain.m_oColourGen, and each brush is disposed after
    ''' its cell. The red outline marks the current choice. It is one pixel smaller than the cell so
    ''' it stays inside it.
    ''' </summary>
    Private Sub pbPalette_Paint(sender As Object, e As PaintEventArgs) Handles pbPalette.Paint
        For nColour As Integer = 0 To 15
            For nLuminance As Integer = 0 To 7
                Using br As New SolidBrush(frmMain.m_oColourGen.GetExtPaletteColour(nColour, nLuminance))
                    e.Graphics.FillRectangle(br, nLuminance * CELL_WIDTH, nColour * CELL_HEIGHT, CELL_WIDTH, CELL_HEIGHT)
                End Using
            Next
        Next
        e.Graphics.DrawRectangle(Pens.Red, Luminance * CELL_WIDTH, Colour * CELL_HEIGHT, CELL_WIDTH - 1, CELL_HEIGHT - 1)
    End Sub

    Private Sub pbPalette_MouseDown(sender As Object, e As MouseEventArgs) Handles pbPalette.MouseDown
        ' A mouse position maps to a cell by integer division. At X = 95, Y = 40 the column is 95
        ' \ 30 = 3 and the row is 40 \ 16 = 2. Math.Min holds a click on the far edge, such as X =
        ' 240, in the last column.
        Colour = Math.Min(15, e.Y \ CELL_HEIGHT)
        Luminance = Math.Min(7, e.X \ CELL_WIDTH)
        ' Refresh repaints at once, so the outline moves to the new cell.
        pbPalette.Refresh()
    End Sub

    ''' <summary>
    ''' MouseDown has already selected the cell by the time DoubleClick fires, so the double-clicked
    ''' colour is the one returned.
    ''' </summary>
    Private Sub pbPalette_DoubleClick(sender As Object, e As EventArgs) Handles pbPalette.DoubleClick
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
