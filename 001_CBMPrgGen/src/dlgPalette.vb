''' <summary>
''' Picks one of the palette colours: click a swatch and OK, or double-click it. With
''' bAllColours False only the first eight colours are offered.
''' </summary>
Public Class dlgPalette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The chosen colour index. It starts as the one passed in and changes only when a swatch is
    ''' clicked, so after Cancel SpriteColour still returns the last clicked colour. Callers must
    ''' check DialogResult.
    ''' </summary>
    Private m_nColour As Constants.SPColours
    Private m_lSwatches As New List(Of PictureBox)
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public ReadOnly Property SpriteColour As Constants.SPColours
        Get
            Return m_nColour
        End Get
    End Property

    Public Sub New(ByVal nColour As Integer, ByVal bAllColours As Boolean)
        Text = "Colour"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(184, 190)
        m_nColour = nColour

        Dim nColours As Integer = If(bAllColours, 16, 8)
        For i As Integer = 0 To nColours - 1
            Dim pb As New PictureBox
            ' Swatches sit four to a row, 40 by 36 pixels apart. For example, i = 5 is column 1,
            ' row 1, at (52, 48). With 16 colours the fourth row ends at y = 152, just above the
            ' buttons at 157.
            pb.SetBounds(12 + (i Mod 4) * 40, 12 + (i \ 4) * 36, 36, 32)
            pb.BackColor = frmMain.m_oColourGen.GetBrush(CByte(i), 7).Color
            ' The incoming colour's swatch is drawn sunken. If nColour is 8 or more while only
            ' eight swatches are shown, none is marked, yet m_nColour keeps that value.
            pb.BorderStyle = If(i = nColour, BorderStyle.Fixed3D, BorderStyle.FixedSingle)
            pb.Tag = i
            ' The tooltip is the enum member's name with its "SPColour" prefix removed.
            ToolTip1.SetToolTip(pb, CType(i, Constants.SPColours).ToString().Replace("SPColour", ""))
            AddHandler pb.Click, AddressOf Swatch_Click
            AddHandler pb.DoubleClick, AddressOf Swatch_DoubleClick
            m_lSwatches.Add(pb)
            Controls.Add(pb)
        Next

        OK_Button.Text = "OK"
        OK_Button.SetBounds(14, 157, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(95, 157, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    ''' <summary>
    ''' Field initialisers run before the constructor body, so the tooltip already exists when the
    ''' swatch loop uses it, even though it is declared below.
    ''' </summary>
    Private ToolTip1 As New ToolTip

    Private Sub Swatch_Click(sender As Object, e As EventArgs)
        m_nColour = CInt(CType(sender, PictureBox).Tag)
        For Each pb As PictureBox In m_lSwatches
            ' Only the clicked swatch is drawn sunken; every other swatch goes back to a flat
            ' border.
            pb.BorderStyle = If(pb Is sender, BorderStyle.Fixed3D, BorderStyle.FixedSingle)
        Next
    End Sub

    Private Sub Swatch_DoubleClick(sender As Object, e As EventArgs)
        ' A double-click first selects the swatch, then accepts it as OK would.
        Swatch_Click(sender, e)
        OK_Button_Click(sender, e)
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
