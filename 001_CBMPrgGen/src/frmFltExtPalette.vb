''' <summary>
''' Floating C16/Plus4 palette of the screen editor: 16 colours (rows) by 8 luminances (columns).
''' A click gives the colour and luminance to the chosen colour slot ([00] to [11]).
''' </summary>
Public Class frmFltExtPalette
    Inherits System.Windows.Forms.Form

    Public m_oSD As frmScreenDesigner

    Private WithEvents pbPalette As New PictureBox
    ''' <summary>
    ''' One button per colour slot. The checked index picks which colour and luminance pair a click
    ''' writes.
    ''' </summary>
    Private optSlot(3) As RadioButton

    Private Const CELL_WIDTH As Integer = 24
    Private Const CELL_HEIGHT As Integer = 12

    Public Sub New()
        Text = "Palette"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        TopMost = True
        StartPosition = FormStartPosition.Manual
        Location = New Point(100, 100)
        ' Eight luminance columns of 24 plus margins gives 208 pixels of width. Sixteen colour
        ' rows of 12 plus 44 gives 236 pixels of height.
        ClientSize = New Size(8 * CELL_WIDTH + 16, 16 * CELL_HEIGHT + 44)

        Dim aSlots() As String = {"[00]", "[01]", "[10]", "[11]"}
        For nSlot As Integer = 0 To 3
            optSlot(nSlot) = New RadioButton With {.Text = aSlots(nSlot), .Location = New Point(8 + nSlot * 48, 6), .Size = New Size(46, 20)}
            Controls.Add(optSlot(nSlot))
        Next
        ' Slot [11] is the default choice.
        optSlot(3).Checked = True

        pbPalette.SetBounds(8, 32, 8 * CELL_WIDTH, 16 * CELL_HEIGHT)
        Controls.Add(pbPalette)
    End Sub

    Private Sub frmFltExtPalette_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' (-1, -1) means no position has been kept yet.
        If My.Settings.cfgfrmFltExtPaletteLocation.X >= 0 Then
            Location = My.Settings.cfgfrmFltExtPaletteLocation
        End If
    End Sub

    Private Sub frmFltExtPalette_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.cfgfrmFltExtPaletteLocation = Location
    End Sub

    Private Sub pbPalette_Paint(sender As Object, e As PaintEventArgs) Handles pbPalette.Paint
        For nColour As Integer = 0 To 15
            For nLuminance As Integer = 0 To 7
                ' Colours come from the shared generator on the main form. The row is the colour
                ' and the column is the luminance.
                Using br As New SolidBrush(frmMain.m_oColourGen.GetExtPaletteColour(nColour, nLuminance))
                    e.Graphics.FillRectangle(br, nLuminance * CELL_WIDTH, nColour * CELL_HEIGHT, CELL_WIDTH, CELL_HEIGHT)
                End Using
            Next
        Next
    End Sub

    Private Sub pbPalette_MouseDown(sender As Object, e As MouseEventArgs) Handles pbPalette.MouseDown
        If m_oSD Is Nothing Then Exit Sub
        ' Rows map to colours 0 to 15 and columns to luminances 0 to 7. For example, a click at
        ' (60, 100) gives 100 \ 12 = 8 and 60 \ 24 = 2, so colour 8 at luminance 2.
        Dim nColour As Integer = Math.Min(15, e.Y \ CELL_HEIGHT)
        Dim nLuminance As Integer = Math.Min(7, e.X \ CELL_WIDTH)
        If optSlot(0).Checked Then
            ' Each slot has a colour field and a luminance field, and both are always written
            ' together.
            m_oSD.m_n00BackgroundColour = nColour
            m_oSD.m_n00BackgroundLuminance = nLuminance
        ElseIf optSlot(1).Checked Then
            m_oSD.m_n01BK1 = nColour
            m_oSD.m_n01BK1Luminance = nLuminance
        ElseIf optSlot(2).Checked Then
            m_oSD.m_n10BK2 = nColour
            m_oSD.m_n10BK2Luminance = nLuminance
        Else
            m_oSD.m_n11MCol3 = nColour
            m_oSD.m_n11MCol3Luminance = nLuminance
        End If
        ' No swatch is set here; the designer is left to pick up the new fields.
        m_oSD.UpdateColoursFromPalette()
        m_oSD.Refresh()
    End Sub

End Class
