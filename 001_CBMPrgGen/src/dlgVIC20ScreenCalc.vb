Public Class dlgVIC20ScreenCalc
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Setting each text box here also raises its TextChanged handler, so the addresses are
    ''' recalculated as the defaults arrive; the two calls at the end recompute them once more with
    ''' the full set of defaults.
    ''' </summary>
    Private Sub dlgScreenCalc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSmBase.Text = "7680"
        txtCMBase.Text = "38400"
        txtCMRow.Text = "0"
        txtCMCol.Text = "0"
        txtSMRow.Text = "0"
        txtSMCol.Text = "0"
        optUnexp.Checked = True

        calcSMAddress()
        calcCMAddress()
    End Sub

    Private Sub calcSMAddress()
        ' Screen-memory address is base plus 22 per row plus column; for example, base 7680, row 2
        ' and column 5 give 7680 + 44 + 5 = 7729. Val turns text with no leading number into 0.
        txtSMAddress.Text = Val(txtSmBase.Text) + (Val(txtSMRow.Text) * 22) + Val(txtSMCol.Text)
    End Sub

    Private Sub calcCMAddress()
        ' Colour-memory address uses the same 22-per-row layout; for example, base 38400, row 1
        ' and column 3 give 38425.
        txtCMAddress.Text = Val(txtCMBase.Text) + (Val(txtCMRow.Text) * 22) + Val(txtCMCol.Text)
    End Sub

    ''' <summary>
    ''' Each base, row or column box recalculates only the address that it feeds.
    ''' </summary>
    Private Sub txtSmBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSmBase.TextChanged
        calcSMAddress()
    End Sub

    Private Sub txtSMRow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSMRow.TextChanged
        calcSMAddress()
    End Sub

    Private Sub txtSMCol_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSMCol.TextChanged
        calcSMAddress()
    End Sub

    Private Sub txtCMBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCMBase.TextChanged
        calcCMAddress()
    End Sub

    Private Sub txtCMRow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCMRow.TextChanged
        calcCMAddress()
    End Sub

    Private Sub txtCMCol_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCMCol.TextChanged
        calcCMAddress()
    End Sub

    ''' <summary>
    ''' The unexpanded and 3K options load the same pair of base addresses.
    ''' </summary>
    Private Sub optUnexp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUnexp.CheckedChanged
        txtSmBase.Text = "7680"
        txtCMBase.Text = "38400"
        calcSMAddress()
        calcCMAddress()
    End Sub

    Private Sub optExp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt3kExp.CheckedChanged
        txtSmBase.Text = "7680"
        txtCMBase.Text = "38400"
        calcSMAddress()
        calcCMAddress()
    End Sub

    ''' <summary>
    ''' The 8K option moves the screen base to 4096 and the colour base to 37888.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles opt8kExp.CheckedChanged
        txtSmBase.Text = "4096"
        txtCMBase.Text = "37888"
        calcSMAddress()
        calcCMAddress()
    End Sub
End Class
