''' <summary>
''' Sets the character codes the screen editor draws boxes with: the corners, the sides and the
''' fill, or the current character for all of them (cfgBox* settings).
''' </summary>
Public Class dlgConfigureBoxes
    Inherits System.Windows.Forms.Form

    Private udTL As New NumericUpDown
    Private udTop As New NumericUpDown
    Private udTR As New NumericUpDown
    Private udLeft As New NumericUpDown
    Private udFill As New NumericUpDown
    Private udRight As New NumericUpDown
    Private udBL As New NumericUpDown
    Private udBottom As New NumericUpDown
    Private udBR As New NumericUpDown
    Private chkUseCurrentChar As New CheckBox
    Private chkUseFillChar As New CheckBox
    Private chkFillCurrChar As New CheckBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Configure Boxes"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(300, 225)

        ' The nine codes are laid out as the box they draw.
        Dim aBoxes() As NumericUpDown = {udTL, udTop, udTR, udLeft, udFill, udRight, udBL, udBottom, udBR}
        ' This order must match aBoxes index for index: row by row, top-left to bottom-right, with
        ' the fill code in the middle at index 4.
        Dim aValues() As Byte = {My.Settings.cfgBoxTLChar, My.Settings.cfgBoxTopChar, My.Settings.cfgBoxTRChar,
                                 My.Settings.cfgBoxLeftChar, My.Settings.cfgBoxFillChar, My.Settings.cfgBoxRightChar,
                                 My.Settings.cfgBoxBLChar, My.Settings.cfgBoxBottomChar, My.Settings.cfgBoxBRChar}
        For nIndex As Integer = 0 To 8
            ' The grid position comes from the index. For udRight, index 5, the column is 5 Mod 3
            ' = 2, giving x = 20 + 180 = 200, and the row is 5 \ 3 = 1, giving y = 12 + 28 = 40.
            aBoxes(nIndex).SetBounds(20 + (nIndex Mod 3) * 90, 12 + (nIndex \ 3) * 28, 70, 20)
            ' Maximum must be raised before Value is set. The default Maximum is 100, and
            ' NumericUpDown throws when Value is set outside its range, so any code above 100
            ' would fail. A cap of 255 with the default minimum of 0 also keeps CByte in OK within
            ' the Byte range.
            aBoxes(nIndex).Maximum = 255
            aBoxes(nIndex).Value = aValues(nIndex)
            Controls.Add(aBoxes(nIndex))
        Next

        chkUseCurrentChar.Text = "Draw boxes with the current character"
        chkUseCurrentChar.SetBounds(12, 100, 280, 20)
        ' The three check boxes start from the saved settings, just as the nine codes do.
        chkUseCurrentChar.Checked = My.Settings.cfgBoxUseCurrentChar
        Controls.Add(chkUseCurrentChar)
        chkUseFillChar.Text = "Fill boxes"
        chkUseFillChar.SetBounds(12, 124, 280, 20)
        chkUseFillChar.Checked = My.Settings.cfgBoxUseFillChar
        Controls.Add(chkUseFillChar)
        chkFillCurrChar.Text = "Fill with the current character"
        chkFillCurrChar.SetBounds(12, 148, 280, 20)
        chkFillCurrChar.Checked = My.Settings.cfgBoxFillCurrChar
        Controls.Add(chkFillCurrChar)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(129, 190, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(210, 190, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    ''' <summary>
    ''' Settings are written only here, so Cancel leaves every cfgBox setting as it was. Code that
    ''' reads My.Settings after OK sees the new values.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        My.Settings.cfgBoxTLChar = CByte(udTL.Value)
        My.Settings.cfgBoxTopChar = CByte(udTop.Value)
        My.Settings.cfgBoxTRChar = CByte(udTR.Value)
        My.Settings.cfgBoxLeftChar = CByte(udLeft.Value)
        My.Settings.cfgBoxFillChar = CByte(udFill.Value)
        My.Settings.cfgBoxRightChar = CByte(udRight.Value)
        My.Settings.cfgBoxBLChar = CByte(udBL.Value)
        My.Settings.cfgBoxBottomChar = CByte(udBottom.Value)
        My.Settings.cfgBoxBRChar = CByte(udBR.Value)
        My.Settings.cfgBoxUseCurrentChar = chkUseCurrentChar.Checked
        My.Settings.cfgBoxUseFillChar = chkUseFillChar.Checked
        My.Settings.cfgBoxFillCurrChar = chkFillCurrChar.Checked
        ' Save writes the settings to the user's configuration, so they persist after the program
        ' closes.
        My.Settings.Save()
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
