''' <summary>
''' Asks for the name of a copy of a file. m_szFilename holds the file to copy on the way in and
''' the full path of the copy, in the same folder, on the way out.
''' </summary>
Public Class dlgCloneFile

    Public m_szFilename As String = ""

    Private Sub dlgCloneFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFilename.Text = IO.Path.GetFileName(GitHubLib.RemoveFileStatus(Project.NormalisePath(m_szFilename)))
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Trim(txtFilename.Text) = "" Then Exit Sub
        Dim szSource As String = Project.NormalisePath(m_szFilename)
        m_szFilename = szSource.Substring(0, szSource.LastIndexOf("\") + 1) & Trim(txtFilename.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
