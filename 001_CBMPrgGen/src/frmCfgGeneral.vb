''' <summary>
''' Ties the enabled state of dependent option controls to the checkbox that governs them, and opens
''' the build events dialog modally.
''' </summary>
Public Class frmCfgGeneral
    Private Sub chkWordWrap_CheckedChanged(sender As Object, e As EventArgs) Handles chkWordWrap.CheckedChanged
        ' The wrap-mode choices only matter while wrapping is on, so both follow the checkbox
        ' state.
        optWrapChar.Enabled = chkWordWrap.Checked
        optWrapWord.Enabled = chkWordWrap.Checked
    End Sub

    Private Sub chkAutoLineNumber_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoLineNumber.CheckedChanged
        txtAutoIncrement.Enabled = chkAutoLineNumber.Checked
    End Sub

    Private Sub frmCfgGeneral_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnEvents_Click(sender As Object, e As EventArgs) Handles btnEvents.Click
        Dim frm As New dlgBuildEventsMacros
        frm.ShowDialog()
        ' A form shown with ShowDialog is not disposed when closed, so it is released here.
        frm.Dispose()
    End Sub

    Private Sub btnQuickMode_Click(sender As Object, e As EventArgs) Handles btnQuickMode.Click

    End Sub
End Class
