''' <summary>
''' Floating extended colour mode palette of the screen editor: a click gives the colour to the
''' chosen background ($D021 to $D024) or to the character colour.
''' </summary>
Public Class frmFltECMPalette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by the code that shows this palette. While it is Nothing, clicks are ignored.
    ''' </summary>
    Public m_oSD As frmScreenDesigner

    Private WithEvents pbPalette As New PictureBox
    ''' <summary>
    ''' Five buttons indexed 0 to 4: the four background registers, then the character colour. The
    ''' checked index decides which designer field a click sets.
    ''' </summary>
    Private optSlot(4) As RadioButton

    Private Const CELL_SIZE As Integer = 30

    Public Sub New()
        Text = "ECM Palette"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        TopMost = True
        StartPosition = FormStartPosition.Manual
        Location = New Point(100, 100)
        ' Eight cells plus an 8-pixel margin on each side gives 256 pixels of width. Two rows plus
        ' 32 pixels above for the buttons and 12 below gives 104 pixels of height.
        ClientSize = New Size(8 * CELL_SIZE + 16, 2 * CELL_SIZE + 44)

        Dim aSlots() As String = {"$D021", "$D022", "$D023", "$D024", "Char"}
        For nSlot As Integer = 0 To 4
            optSlot(nSlot) = New RadioButton With {.Text = aSlots(nSlot), .Location = New Point(8 + nSlot * 50, 6), .Size = New Size(50, 20)}
            Controls.Add(optSlot(nSlot))
        Next
        optSlot(4).Checked = True

        pbPalette.SetBounds(8, 32, 8 * CELL_SIZE, 2 * CELL_SIZE)
        Controls.Add(pbPalette)
    End Sub

    Private Sub frmFltECMPalette_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' (-1, -1) means no position has been kept yet.
        If My.Settings.cfgfrmFltECMPaletteLocation.X >= 0 Then
            Location = My.Settings.cfgfrmFltECMPaletteLocation
        End If
    End Sub

    Private Sub frmFltECMPalette_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Kept on every close and read back on the next Load.
        My.Settings.cfgfrmFltECMPaletteLocation = Location
    End Sub

    Private Sub pbPalette_Paint(sender As Object, e As PaintEventArgs) Handles pbPalette.Paint
        ' Colours 0 to 7 fill the top row and 8 to 15 the bottom row, all drawn with the luminance
        ' argument 7.
        For nColour As Integer = 0 To 15
            Using br As New SolidBrush(MiscFunctions.GetColour(nColour, 7))
                e.Graphics.FillRectangle(br, (nColour Mod 8) * CELL_SIZE, (nColour \ 8) * CELL_SIZE, CELL_SIZE, CELL_SIZE)
            End Using
        Next
    End Sub

    Private Sub pbPalette_MouseDown(sender As Object, e As MouseEventArgs) Handles pbPalette.MouseDown
        If m_oSD Is Nothing Then Exit Sub
        ' Row and column are clamped so clicks on the last pixels still map to a cell. For
        ' example, a click at (95, 40) gives row 1 and column 3, so colour 11.
        Dim nColour As Integer = Math.Min(1, e.Y \ CELL_SIZE) * 8 + Math.Min(7, e.X \ CELL_SIZE)
        Dim clr As Color = MiscFunctions.GetColour(nColour, 7)
        If optSlot(0).Checked Then
            ' Each branch sets both the colour number and the matching swatch's BackColor, so the
            ' field and the swatch agree.
            m_oSD.m_nD021Colour = nColour
            m_oSD.pbECMD021.BackColor = clr
        ElseIf optSlot(1).Checked Then
            m_oSD.m_nD022Colour = nColour
            m_oSD.pbECMD022.BackColor = clr
        ElseIf optSlot(2).Checked Then
            m_oSD.m_nD023Colour = nColour
            m_oSD.pbECMD023.BackColor = clr
        ElseIf optSlot(3).Checked Then
            m_oSD.m_nD024Colour = nColour
            m_oSD.pbECMD024.BackColor = clr
        Else
            m_oSD.m_nECMCharColour = nColour
            m_oSD.pbECMCharColour.BackColor = clr
        End If
        ' Called only after one field has changed, then the designer is repainted.
        m_oSD.UpdateColoursFromPalette()
        m_oSD.Refresh()
    End Sub

End Class
