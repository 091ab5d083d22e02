''' <summary>
''' Lets the user pick the deleted and inserted colours through a colour dialog that opens on the
''' swatch's current colour, and keeps the dialog's custom palette in a comma-separated setting
''' between uses.
''' </summary>
Public Class frmCfgGit

    Private Sub btnChangeDeletedColour_Click(sender As Object, e As EventArgs) Handles btnChangeDeletedColour.Click
        pbDeletedColour.BackColor = ChooseColour(pbDeletedColour.BackColor)
    End Sub

    Private Sub btnChangeInsertedColour_Click(sender As Object, e As EventArgs) Handles btnChangeInsertedColour.Click
        pbInsertedColour.BackColor = ChooseColour(pbInsertedColour.BackColor)
    End Sub

    Public Function ChooseColour(oOldColor As Color) As Color
        Dim oNewColor As Color
        Dim oColorDialog As New ColorDialog
        Dim iColors() As Integer
        ' With no stored palette, or one lacking a comma, the dialog gets 16 white custom slots.
        If String.IsNullOrEmpty(My.Settings.cfgCustomGitColours) OrElse Not My.Settings.cfgCustomGitColours.Contains(",") Then
            ReDim iColors(15)
            For i As Integer = 0 To iColors.Length - 1
                iColors(i) = RGB(255, 255, 255)
            Next
        Else
            ' Empty entries are dropped, so "1,,2" yields two custom colours.
            iColors = Array.ConvertAll(My.Settings.cfgCustomGitColours.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries), AddressOf StringToInteger)
        End If
        With oColorDialog
            .CustomColors = iColors
            .Color = oOldColor
            'http://stackoverflow.com/questions/2259317/how-to-reset-a-dialogs-settings
            If .ShowDialog() = DialogResult.OK Then
                oNewColor = .Color
                Dim iNewColors() = oColorDialog.CustomColors
                ' The palette is saved only on OK.
                My.Settings.cfgCustomGitColours = String.Join(",", Array.ConvertAll(iNewColors, Function(i) i.ToString))
                My.Settings.Save()
            Else
                oColorDialog.Reset()
                ' On cancel the caller's colour comes back unchanged and the setting is left as it
                ' was.
                oNewColor = oOldColor
            End If
        End With
        Return oNewColor
    End Function

    Private Function StringToInteger(S As String) As Integer
        Dim iTmp As Integer = 0
        ' Text that does not parse becomes white instead of stopping the palette load.
        If Integer.TryParse(S, iTmp) Then
            Return S
        Else
            Return RGB(255, 255, 255)
        End If
    End Function

End Class
