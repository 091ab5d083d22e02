''' <summary>
''' The project's build events: commands run before and after a build, each switched on or off,
''' and whether the post-build commands run always or only after a successful build.
''' </summary>
Public Class dlgBuildEvents

    ''' <summary>
    ''' The two switches go back to the caller through these fields on OK, while the command texts
    ''' are written straight into the project.
    ''' </summary>
    Public m_bPreBuildEventsEnabled As Boolean
    Public m_bPostBuildEventsEnabled As Boolean

    Private Sub dlgBuildEvents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With frmMain.m_project
            chkPreBuild.Checked = .PreBuildEventsEnabled
            chkPostBuild.Checked = .PostBuildEventsEnabled
            txtPreBuild.Text = .PreBuildEvents
            txtPostBuild.Text = .PostBuildEvents
            optAlways.Checked = .PostBuildAlways
            optOnSuccess.Checked = Not .PostBuildAlways
        End With
        ' Called here as well because setting a check box to the value it already holds raises no
        ' CheckedChanged, so unchecked boxes would leave their text boxes enabled.
        UpdateControls()
    End Sub

    Private Sub chkPreBuild_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPreBuild.CheckedChanged, chkPostBuild.CheckedChanged
        UpdateControls()
    End Sub

    ''' <summary>
    ''' The Always and On success choices follow only the post-build switch.
    ''' </summary>
    Private Sub UpdateControls()
        txtPreBuild.Enabled = chkPreBuild.Checked
        txtPostBuild.Enabled = chkPostBuild.Checked
        optAlways.Enabled = chkPostBuild.Checked
        optOnSuccess.Enabled = chkPostBuild.Checked
    End Sub

    Private Sub btnMacros_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMacros.Click
        Dim frm As New dlgBuildEventsMacros
        ' ShowDialog does not dispose the form when it closes, so it is disposed here.
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        m_bPreBuildEventsEnabled = chkPreBuild.Checked
        m_bPostBuildEventsEnabled = chkPostBuild.Checked
        frmMain.m_project.PreBuildEvents = txtPreBuild.Text
        frmMain.m_project.PostBuildEvents = txtPostBuild.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
