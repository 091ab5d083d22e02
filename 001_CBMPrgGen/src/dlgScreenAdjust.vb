''' <summary>
''' Sets the pixels added to the screen editor's drawing area width and height
''' (cfgScreenEdWidthAdjust, cfgScreenEdHeightAdjust).
''' </summary>
Public Class dlgScreenAdjust
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both spinners accept -100 to 100 pixels, so the stored settings must already lie in that
    ''' range: a NumericUpDown throws when Value is set outside Minimum and Maximum.
    ''' </summary>
    Private udWidth As New NumericUpDown
    Private udHeight As New NumericUpDown
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Screen Adjustment"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(240, 105)

        Controls.Add(New Label With {.Text = "Width adjustment", .Location = New Point(12, 15), .AutoSize = True})
        udWidth.SetBounds(120, 12, 105, 20)
        ' Minimum and Maximum are set before Value so that a negative stored adjustment such as
        ' -20 is checked against -100 to 100 rather than the control's default range of 0 to 100.
        udWidth.Minimum = -100
        udWidth.Maximum = 100
        udWidth.Value = My.Settings.cfgScreenEdWidthAdjust
        Controls.Add(udWidth)
        Controls.Add(New Label With {.Text = "Height adjustment", .Location = New Point(12, 41), .AutoSize = True})
        udHeight.SetBounds(120, 38, 105, 20)
        udHeight.Minimum = -100
        udHeight.Maximum = 100
        udHeight.Value = My.Settings.cfgScreenEdHeightAdjust
        Controls.Add(udHeight)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(69, 72, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(150, 72, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        ' Enter runs the OK handler and Escape the Cancel button.
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The settings are written and saved only here; Cancel closes through its DialogResult and
        ' leaves them as they were.
        My.Settings.cfgScreenEdWidthAdjust = CInt(udWidth.Value)
        My.Settings.cfgScreenEdHeightAdjust = CInt(udHeight.Value)
        My.Settings.Save()
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
