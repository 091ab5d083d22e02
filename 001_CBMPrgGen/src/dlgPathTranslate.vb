''' <summary>
''' Asks how far, in pixels, to move every point of the path.
''' </summary>
Public Class dlgPathTranslate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both offsets are written only on OK. After Cancel they keep their previous values, which are
    ''' 0 for a new dialog.
    ''' </summary>
    Public m_nX As Integer
    Public m_nY As Integer

    Private udX As New NumericUpDown
    Private udY As New NumericUpDown
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Translate Path"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(220, 105)

        Controls.Add(New Label With {.Text = "X offset", .Location = New Point(12, 15), .AutoSize = True})
        udX.SetBounds(100, 12, 105, 20)
        ' Offsets are limited to -1000 to 1000 pixels each way; the spin box clamps anything typed
        ' outside that range.
        udX.Minimum = -1000
        udX.Maximum = 1000
        Controls.Add(udX)
        Controls.Add(New Label With {.Text = "Y offset", .Location = New Point(12, 41), .AutoSize = True})
        udY.SetBounds(100, 38, 105, 20)
        udY.Minimum = -1000
        udY.Maximum = 1000
        Controls.Add(udY)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(49, 72, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(130, 72, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' With no decimal places set, the spin boxes hold whole numbers, so CInt loses nothing.
        m_nX = CInt(udX.Value)
        m_nY = CInt(udY.Value)
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
