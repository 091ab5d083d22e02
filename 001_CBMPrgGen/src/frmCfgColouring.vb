''' <summary>
''' Enables the text colour preview box and its change button while the global text colour checkbox
''' is ticked, and disables both when it is cleared.
''' </summary>
Public Class frmCfgColouring

    Private Sub chkUseGlobalTextColour_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseGlobalTextColour.CheckedChanged

        If chkUseGlobalTextColour.Checked = True Then
            pbTextColour.Enabled = True
            btnChangeTextColour.Enabled = True
        Else
            pbTextColour.Enabled = False
            btnChangeTextColour.Enabled = False
        End If

    End Sub

End Class
