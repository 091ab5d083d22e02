''' <summary>
''' The macros a build event command can name, with their values for the open project.
''' </summary>
Public Class dlgBuildEventsMacros

    Private Sub dlgBuildEventsMacros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each kvp As KeyValuePair(Of String, String) In frmMain.m_project.BuildEventMacros()
            AddMacro(kvp.Key, kvp.Value)
        Next
    End Sub

    Private Sub AddMacro(ByVal szMacro As String, ByVal szValue As String)
        lvMacros.Items.Add(New ListViewItem(New String() {szMacro, szValue}))
    End Sub

End Class
