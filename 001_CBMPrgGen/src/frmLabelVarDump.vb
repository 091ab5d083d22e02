''' <summary>
''' Shows a text dump in its editor box via SetText, and keeps frmMain.m_bDisplayingLabelVarDump
''' true from loading until the form closes.
''' </summary>
Public Class frmLabelVarDump

    Public Sub SetText(ByVal szText As String)

        FastColoredTextBox1.Text = szText
    End Sub

    Private Sub frmLabelVarDump_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        frmMain.m_bDisplayingLabelVarDump = False
    End Sub

    Private Sub frmLabelVarDump_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        frmMain.m_bDisplayingLabelVarDump = True
    End Sub
End Class
