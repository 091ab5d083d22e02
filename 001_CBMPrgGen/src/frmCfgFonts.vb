' Defines a form whose btnFont click is handled by an empty method.
Imports System.Windows.Forms

Public Class frmCfgFonts
    Private Sub btnFont_Click(sender As Object, e As EventArgs) Handles btnFont.Click

    End Sub
End Class
