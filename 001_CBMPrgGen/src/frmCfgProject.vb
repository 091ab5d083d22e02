''' <summary>
''' The options page for projects.
''' </summary>
Public Class frmCfgProject
    Inherits frmCfgPage

    Public Sub New()
        MyBase.New("Project Options")
        AddCheck("cfgLoadLastProject", "Open the last project at start")
        AddCheck("cfgAutoAddFilesToProject", "Add files opened from the project folder to the project")
        AddCheck("cfgAutoAddFilesToBuild", "Add new files to the build")
        AddCheck("cfgViewFullProjectPath", "Show the full project path")
        AddCheck("cfgCloseStartForm", "Close the start page when a project opens")
        ' The setting stores 0 for Never, 1 for at project load, and 2 for at build. A stored
        ' value outside 0 to 2 is shown clamped.
        AddChoice("cfgBackupFrequency", "Back up the project", {"Never", "At project load", "At build"})
    End Sub

End Class
