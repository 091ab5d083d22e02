''' <summary>
''' The macros a build event command can name, with their values for the open project.
''' </summary>
Public Class dlgBuildEventsMacros

    Private Sub dlgBuildEventsMacros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With frmMain.m_project
            AddMacro("$(ProjectName)", .Name)
            AddMacro("$(ProjectDir)", .Location)
            AddMacro("$(OutputDir)", .Location & .OutputBinDir)
            AddMacro("$(OutputFile)", .ExeName)
            AddMacro("$(DiskImage)", .D64Name)
            AddMacro("$(TargetMachine)", .TargetMachineName)
        End With
    End Sub

    Private Sub AddMacro(ByVal szMacro As String, ByVal szValue As String)
        lvMacros.Items.Add(New ListViewItem(New String() {szMacro, szValue}))
    End Sub

End Class
