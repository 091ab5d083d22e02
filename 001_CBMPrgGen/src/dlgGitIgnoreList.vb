''' <summary>
''' Edits the project's ignore list, the file that GitHubLib.GenerateIgnoreList writes when the
''' repository is made.
''' </summary>
Public Class dlgGitIgnoreList

    ''' <summary>
    ''' The path is built by joining the two strings, with no separator added between them.
    ''' </summary>
    Private Function IgnoreListFile() As String
        Return frmMain.m_project.Location & Constants.gszGitIgnore
    End Function

    Private Sub dlgGitIgnoreList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the file is missing the box starts empty, and OK then creates the file.
        If IO.File.Exists(IgnoreListFile()) Then
            txtIgnoreList.Text = IO.File.ReadAllText(IgnoreListFile())
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' WriteAllText replaces the whole file. If it fails, the error is shown and the dialog
            ' stays open.
            IO.File.WriteAllText(IgnoreListFile(), txtIgnoreList.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
