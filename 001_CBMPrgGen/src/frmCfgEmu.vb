''' <summary>
''' Shows the stored default emulator path as a gray placeholder in the path box. Entering the box
''' clears the placeholder, leaving it empty restores it, and each text change recolors gray or
''' black by comparing against the default. The public flag is raised around the form's own text
''' assignments.
''' </summary>
Public Class frmCfgEmu
    Public m_bIgnoreChange As Boolean
    Private Sub txtEmuPath_TextChanged(sender As Object, e As EventArgs) Handles txtEmuPath.TextChanged
        ' The comparison is exact, so a path that differs only in case or spacing shows black.
        If txtEmuPath.Text = My.Settings.cfgEmuDefaultPath Then
            txtEmuPath.ForeColor = Color.Gray
        Else
            txtEmuPath.ForeColor = Color.Black
        End If
    End Sub
    Private Sub frmCfgEmu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_bIgnoreChange = True
        If txtEmuPath.Text = My.Settings.cfgEmuDefaultPath Then
            txtEmuPath.ForeColor = Color.Gray
        End If
        ' Puts the caret at the start with nothing selected, so the placeholder is not shown
        ' highlighted.
        txtEmuPath.SelectionStart = 0
        m_bIgnoreChange = True
        txtEmuPath.SelectionLength = 0
    End Sub

    Private Sub txtEmuPath_Leave(sender As Object, e As EventArgs) Handles txtEmuPath.Leave
        ' Only an exactly empty box is refilled; text of only spaces stays as typed.
        If txtEmuPath.Text = "" Then
            m_bIgnoreChange = True
            txtEmuPath.ForeColor = Color.Gray
            txtEmuPath.Text = My.Settings.cfgEmuDefaultPath
            m_bIgnoreChange = False
        End If
    End Sub

    Private Sub txtEmuPath_Enter(sender As Object, e As EventArgs) Handles txtEmuPath.Enter
        If txtEmuPath.Text = My.Settings.cfgEmuDefaultPath Then
            m_bIgnoreChange = True
            ' Clearing the text raises TextChanged, which picks the color for the now-empty box
            ' before typing starts.
            txtEmuPath.Text = ""
            m_bIgnoreChange = False
        Else
            txtEmuPath.ForeColor = Color.Black
        End If
    End Sub

    Private Sub optMega65_CheckedChanged()
    End Sub

    Private Sub optMega65_CheckedChanged(sender As Object, e As EventArgs) Handles optMega65.CheckedChanged

    End Sub
End Class
