' Shows text in a preview box with OK and Cancel buttons that set DialogResult and close the
' dialog.
Imports System
Imports System.Windows.Forms

Public Class dlgPreview

    Private Sub OK_Button_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgPreview_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Puts the caret at the start with nothing selected when the dialog opens.
        Me.txtPreview.SelectionStart = 0
        Me.txtPreview.SelectionLength = 0
    End Sub

    Private Sub txtPreview_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPreview.KeyDown

        ' Ctrl+A selects all, Ctrl+C copies and Ctrl+X cuts; other Ctrl combinations keep the
        ' box's default handling.
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.A
                    Me.txtPreview.SelectAll()
                Case Keys.C
                    Me.txtPreview.Copy()
                Case Keys.X
                    Me.txtPreview.Cut()
            End Select
        End If
    End Sub
End Class
