''' <summary>
''' Confirms taking an item out of the project, and whether it goes from the disk too.
''' </summary>
Public Class DlgRemoveFile

    Public ReadOnly Property DeleteFile As Boolean
        Get
            Return chkDeleteFile.Checked
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
