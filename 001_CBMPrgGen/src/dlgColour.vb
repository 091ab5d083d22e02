''' <summary>
''' Chooses the colours the screen editor draws path nodes and path lines with.
''' </summary>
Public Class dlgColour
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both brushes are read and written. A caller may set them before showing the form, and Load
    ''' then copies their colours into the swatches. OK replaces them with new brushes, so after
    ''' Cancel they are still the ones the caller passed in.
    ''' </summary>
    Public m_brNodeBrush As SolidBrush
    Public m_brPathBrush As SolidBrush

    Private WithEvents pbNode As New PictureBox
    Private WithEvents pbPath As New PictureBox
    Private WithEvents OK_Button As New Button
    ''' <summary>
    ''' Cancel needs no handler, because its DialogResult closes the form and returns Cancel.
    ''' </summary>
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Path / Node Colour"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(220, 110)

        Controls.Add(New Label With {.Text = "Node colour (click to change)", .Location = New Point(12, 15), .AutoSize = True})
        pbNode.SetBounds(170, 10, 36, 22)
        pbNode.BorderStyle = BorderStyle.FixedSingle
        Controls.Add(pbNode)
        Controls.Add(New Label With {.Text = "Path colour (click to change)", .Location = New Point(12, 45), .AutoSize = True})
        pbPath.SetBounds(170, 40, 36, 22)
        pbPath.BorderStyle = BorderStyle.FixedSingle
        Controls.Add(pbPath)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(50, 78, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(131, 78, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    ''' <summary>
    ''' A brush left as Nothing leaves its swatch at the PictureBox's default BackColor, and that
    ''' colour is what OK returns.
    ''' </summary>
    Private Sub dlgColour_Load(sender As Object, e As EventArgs) Handles Me.Load
        If m_brNodeBrush IsNot Nothing Then pbNode.BackColor = m_brNodeBrush.Color
        If m_brPathBrush IsNot Nothing Then pbPath.BackColor = m_brPathBrush.Color
    End Sub

    ''' <summary>
    ''' One handler serves both swatches. The sender picks the swatch to edit, and the colour dialog
    ''' opens on that swatch's current colour. Cancelling the colour dialog leaves the swatch
    ''' unchanged.
    ''' </summary>
    Private Sub pbNode_Click(sender As Object, e As EventArgs) Handles pbNode.Click, pbPath.Click
        Dim dlg As New ColorDialog
        dlg.Color = CType(sender, PictureBox).BackColor
        If dlg.ShowDialog() = DialogResult.OK Then
            CType(sender, PictureBox).BackColor = dlg.Color
        End If
    End Sub

    ''' <summary>
    ''' New brushes are built from the swatch colours rather than changing the old ones, so a brush
    ''' the caller still holds keeps its colour.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        m_brNodeBrush = New SolidBrush(pbNode.BackColor)
        m_brPathBrush = New SolidBrush(pbPath.BackColor)
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
