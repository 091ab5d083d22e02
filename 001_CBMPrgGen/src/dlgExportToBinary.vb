''' <summary>
''' Chooses the sprites (a range of the m_nSprites in the set) to write to a raw file, whether each
''' is padded to 64 bytes and the load address to put first (-1 for none).
''' </summary>
Public Class dlgExportToBinary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller sets m_nSprites before showing the form, because Load uses it to bound both
    ''' ranges. m_lSprites, m_bPadded and m_nLoadAddress are the results, valid only after OK.
    ''' </summary>
    Public m_nSprites As Integer
    Public m_lSprites As New List(Of Integer)
    Public m_bPadded As Boolean
    ''' <summary>
    ''' -1 means "no load address". It is also the value ParseAddress returns for bad input.
    ''' </summary>
    Public m_nLoadAddress As Integer = -1

    Private udFrom As New NumericUpDown
    Private udTo As New NumericUpDown
    Private chkPadded As New CheckBox
    Private WithEvents chkLoadAddress As New CheckBox
    Private txtLoadAddress As New TextBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Export Sprites to Binary File"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(290, 135)

        Controls.Add(New Label With {.Text = "Sprites from", .Location = New Point(12, 15), .AutoSize = True})
        udFrom.SetBounds(100, 12, 60, 20)
        Controls.Add(udFrom)
        Controls.Add(New Label With {.Text = "to", .Location = New Point(170, 15), .AutoSize = True})
        udTo.SetBounds(195, 12, 60, 20)
        Controls.Add(udTo)
        chkPadded.Text = "Pad each sprite to 64 bytes"
        chkPadded.Checked = My.Settings.cfgPadSprites
        chkPadded.SetBounds(12, 40, 260, 20)
        Controls.Add(chkPadded)
        chkLoadAddress.Text = "Load address"
        chkLoadAddress.SetBounds(12, 66, 100, 20)
        Controls.Add(chkLoadAddress)
        txtLoadAddress.SetBounds(120, 65, 80, 20)
        txtLoadAddress.Text = "$2000"
        ' The address box stays disabled until the check box is ticked, and CheckedChanged keeps
        ' the two in step.
        txtLoadAddress.Enabled = False
        Controls.Add(txtLoadAddress)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(122, 102, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(203, 102, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    ''' <summary>
    ''' The limits are set in Load rather than in New because m_nSprites is assigned after
    ''' construction. Math.Max keeps Maximum at least at Minimum, so with 0 sprites both ranges are
    ''' 1 to 1. udTo starts at the last sprite, so the default range covers every sprite.
    ''' </summary>
    Private Sub dlgExportToBinary_Load(sender As Object, e As EventArgs) Handles Me.Load
        udFrom.Minimum = 1
        udFrom.Maximum = Math.Max(1, m_nSprites)
        udTo.Minimum = 1
        udTo.Maximum = Math.Max(1, m_nSprites)
        udTo.Value = udTo.Maximum
    End Sub

    Private Sub chkLoadAddress_CheckedChanged(sender As Object, e As EventArgs) Handles chkLoadAddress.CheckedChanged
        txtLoadAddress.Enabled = chkLoadAddress.Checked
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The result is reset first, so an unticked box returns -1 even if an earlier OK stored an
        ' address.
        m_nLoadAddress = -1
        If chkLoadAddress.Checked Then
            m_nLoadAddress = dlgExportToMemory.ParseAddress(txtLoadAddress.Text)
            ' For an address ParseAddress rejects, the form stays open without any message, and
            ' m_lSprites is left untouched.
            If m_nLoadAddress = -1 Then Return
        End If
        m_lSprites.Clear()
        ' Min and Max let the range be entered either way round. From 5 to 2 gives 2, 3, 4, 5.
        ' Numbers are 1-based, as shown in the boxes.
        For nSprite As Integer = CInt(Math.Min(udFrom.Value, udTo.Value)) To CInt(Math.Max(udFrom.Value, udTo.Value))
            m_lSprites.Add(nSprite)
        Next
        m_bPadded = chkPadded.Checked
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
