''' <summary>
''' Asks for the name of a git branch to create, switch to or merge.
''' </summary>
Public Class dlgBranchName

    Public m_szBranchName As String = ""

    Private Sub dlgBranchName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtBranchName.Text = m_szBranchName
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Trim(txtBranchName.Text) = "" Then Exit Sub
        m_szBranchName = Trim(txtBranchName.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
