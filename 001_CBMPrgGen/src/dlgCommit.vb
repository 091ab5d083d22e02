''' <summary>
''' Asks for the comment, author and email of a git commit (also used for a removal). The author
''' and email start as the project's.
''' </summary>
Public Class dlgCommit

    Public m_szComment As String = ""
    Public m_szAuthor As String = ""
    Public m_szEmail As String = ""

    Private Sub dlgCommit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtAuthor.Text = frmMain.m_project.Author
        txtEmail.Text = frmMain.m_project.Email
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Git needs all three to make a commit.
        If Trim(txtComment.Text) = "" Or Trim(txtAuthor.Text) = "" Or Trim(txtEmail.Text) = "" Then
            MessageBox.Show("Enter a comment, an author and an email.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        m_szComment = Trim(txtComment.Text)
        m_szAuthor = Trim(txtAuthor.Text)
        m_szEmail = Trim(txtEmail.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
