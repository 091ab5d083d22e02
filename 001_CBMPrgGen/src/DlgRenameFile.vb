''' <summary>
''' Asks for the new name of the file of a project tree node. NewName is the full path in the same
''' folder.
''' </summary>
Public Class DlgRenameFile

    Public OldName As String = ""
    Public NewName As String = ""

    Public Sub New(ByVal node As TreeNode)
        InitializeComponent()
        txtNewName.Text = GitHubLib.RemoveFileStatus(node.Text)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Trim(txtNewName.Text) = "" Then Exit Sub
        Dim szOld As String = Project.NormalisePath(OldName)
        NewName = szOld.Substring(0, szOld.LastIndexOf("\") + 1) & Trim(txtNewName.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
