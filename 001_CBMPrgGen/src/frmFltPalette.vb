''' <summary>
''' Floating palette of the screen editor: a click on a colour gives it to the chosen colour slot
''' ([00] to [11]) of the editor, which then repaints its swatches and screen.
''' </summary>
Public Class frmFltPalette
    Inherits System.Windows.Forms.Form

    Public m_oSD As frmScreenDesigner

    Private WithEvents pbPalette As New PictureBox
    ''' <summary>
    ''' Indexes 0 to 3 map to slots [00], [01], [10] and [11], in that order.
    ''' </summary>
    Private optSlot(3) As RadioButton

    Private Const CELL_SIZE As Integer = 24

    Public Sub New()
        Text = "Palette"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        TopMost = True
        StartPosition = FormStartPosition.Manual
        Location = New Point(100, 100)
        ' The palette is 8 by 2 cells of 24 pixels, so the client area is 208 by 92 pixels with
        ' margins and room for the buttons.
        ClientSize = New Size(8 * CELL_SIZE + 16, 2 * CELL_SIZE + 44)

        Dim aSlots() As String = {"[00]", "[01]", "[10]", "[11]"}
        For nSlot As Integer = 0 To 3
            optSlot(nSlot) = New RadioButton With {.Text = aSlots(nSlot), .Location = New Point(8 + nSlot * 50, 6), .Size = New Size(48, 20)}
            Controls.Add(optSlot(nSlot))
        Next
        ' Slot [11] is checked when the window opens.
        optSlot(3).Checked = True

        pbPalette.SetBounds(8, 32, 8 * CELL_SIZE, 2 * CELL_SIZE)
        Controls.Add(pbPalette)
    End Sub

    Private Sub frmFltPalette_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' (-1, -1) means no position has been kept yet.
        If My.Settings.cfgfrmFltPaletteLocation.X >= 0 Then
            Location = My.Settings.cfgfrmFltPaletteLocation
        End If
    End Sub

    Private Sub frmFltPalette_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.cfgfrmFltPaletteLocation = Location
    End Sub

    Private Sub pbPalette_Paint(sender As Object, e As PaintEventArgs) Handles pbPalette.Paint
        ' Colours 0 to 7 sit on the top row and 8 to 15 below, all drawn with the luminance
        ' argument 7.
        For nColour As Integer = 0 To 15
            Using br As New SolidBrush(MiscFunctions.GetColour(nColour, 7))
                e.Graphics.FillRectangle(br, (nColour Mod 8) * CELL_SIZE, (nColour \ 8) * CELL_SIZE, CELL_SIZE, CELL_SIZE)
            End Using
        Next
    End Sub

    Private Sub pbPalette_MouseDown(sender As Object, e As MouseEventArgs) Handles pbPalette.MouseDown
        If m_oSD Is Nothing Then Exit Sub
        ' Column plus eight times row, with both clamped. For example, a click at (30, 30) gives
        ' row 1 and column 1, so colour 9.
        Dim nColour As Integer = Math.Min(1, e.Y \ CELL_SIZE) * 8 + Math.Min(7, e.X \ CELL_SIZE)
        ' Only the colour number is stored, not a luminance or a swatch colour.
        If optSlot(0).Checked Then
            m_oSD.m_n00BackgroundColour = nColour
        ElseIf optSlot(1).Checked Then
            m_oSD.m_n01BK1 = nColour
        ElseIf optSlot(2).Checked Then
            m_oSD.m_n10BK2 = nColour
        Else
            m_oSD.m_n11MCol3 = nColour
        End If
        ' The designer is updated from its new field values, then repainted.
        m_oSD.UpdateColoursFromPalette()
        m_oSD.Refresh()
    End Sub

End Class
