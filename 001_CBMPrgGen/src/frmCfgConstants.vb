''' <summary>
''' Declares a class whose handler for its base Load event runs no code.
''' </summary>
Public Class frmCfgConstants

#Region "Form Events"

    Private Sub frmCfgConstants_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

#End Region

End Class
