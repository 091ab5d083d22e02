''' <summary>
''' Tools configuration page whose Load and GroupBox1 Enter handlers do nothing.
''' </summary>
Public Class frmCfgTools

    Private Sub frmCfgTools_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
