Imports System.IO
Imports CBMPrgGen
Imports Xunit

Public Class ProjectTests

    ''' <summary>
    ''' A new project is saved with its files, closed, and opened again as File > Open Project does:
    ''' its name, target and files come back.
    ''' </summary>
    <Fact>
    Public Sub SavesAndLoadsAProject()
        Dim oProject As Project = NewProject(Constants.targetMachine.C128, "prog.bas", "10 print", "main.asm", "*=$c000")
        Dim szProjectFile As String = oProject.Location & oProject.Name & Constants.gszProjectExtension
        oProject.SaveProject(False)
        Assert.True(oProject.CloseProject(False))
        Assert.Equal(0, oProject.m_Source.Count)

        ProjectEventHandler.OpenProject(szProjectFile)

        oProject = Main.m_project
        Assert.True(oProject.ProjectLoaded)
        Assert.Equal("test", oProject.Name)
        Assert.Equal(Constants.targetMachine.C128, oProject.TargetMachineType)
        Assert.Equal({"main.asm", "prog.bas"}, oProject.m_Source.Cast(Of SourceFile)().Select(Function(sf) Path.GetFileName(sf.FullName.Replace("\", "/"))).OrderBy(Function(s) s).ToArray())
        Assert.Equal(Constants.sourceFileType.BASIC, CType(oProject.FindSourceFile("prog.bas").FileType, Constants.sourceFileType))
    End Sub

End Class
