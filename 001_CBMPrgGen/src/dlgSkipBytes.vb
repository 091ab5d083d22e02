''' <summary>
''' Options for loading raw character data: the bytes to skip at the start of the file, the
''' number of characters to read (0 reads them all) and the first character code to fill.
''' </summary>
Public Class dlgSkipBytes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Results read by the caller after OK: bytes to skip (0 to 65535), characters to read (0 to
    ''' 512, 0 meaning all) and the first character code to fill (0 to 511). They are written only
    ''' when OK is pressed.
    ''' </summary>
    Public m_nBytes As Integer
    Public m_nChars As Integer
    Public m_nStartIndex As Integer

    Private udBytes As New NumericUpDown
    Private udChars As New NumericUpDown
    Private udStartIndex As New NumericUpDown
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Load Character Data"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(290, 130)

        Controls.Add(New Label With {.Text = "Bytes to skip", .Location = New Point(12, 15), .AutoSize = True})
        udBytes.SetBounds(170, 12, 105, 20)
        ' Maximum is raised before the default of 2 is set. The minimum stays at the control's
        ' default of 0, so none of the three values can be negative.
        udBytes.Maximum = 65535
        udBytes.Value = 2
        Controls.Add(udBytes)
        Controls.Add(New Label With {.Text = "Characters to load (0 = all)", .Location = New Point(12, 41), .AutoSize = True})
        udChars.SetBounds(170, 38, 105, 20)
        udChars.Maximum = 512
        Controls.Add(udChars)
        Controls.Add(New Label With {.Text = "Load from character", .Location = New Point(12, 67), .AutoSize = True})
        udStartIndex.SetBounds(170, 64, 105, 20)
        udStartIndex.Maximum = 511
        Controls.Add(udStartIndex)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(119, 98, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(200, 98, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The spinners hold Decimal values with whole-number steps, so converting them to Integer
        ' loses nothing.
        m_nBytes = CInt(udBytes.Value)
        m_nChars = CInt(udChars.Value)
        m_nStartIndex = CInt(udStartIndex.Value)
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
