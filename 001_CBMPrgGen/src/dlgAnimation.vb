''' <summary>
''' The character editor's animation window. The editor places its animation group (preview,
''' start and end characters, speed, loop or ping-pong) in it and drives it. Closing the window
''' only hides it; the editor owns it.
''' </summary>
Public Class dlgAnimation
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Text = "Animation"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        ClientSize = New Size(320, 390)
    End Sub

    Private Sub dlgAnimation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

End Class
