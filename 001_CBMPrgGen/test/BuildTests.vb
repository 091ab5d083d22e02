Imports System.IO
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' Jobs 11 and 12 as the Build menu runs them: the listing window after a build, and the
''' project's pre- and post-build events.
''' </summary>
Public Class BuildTests

    ''' <summary>
    ''' Builds a project of one source with the dump settings at their declared defaults (the tests
    ''' keep the listing away otherwise) and returns the text of the listing dialog the build
    ''' showed, which a timer closes while the dialog waits.
    ''' </summary>
    Private Function BuildAndReadListing(ByVal szSource As String) As String
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "main.asm", szSource)
        Dim aszNames() As String = {"cfgAssyDumpLevel", "cfgShowDisAss"}
        Dim aoSaved() As Object = aszNames.Select(Function(sz) CBMPrgGen.My.Settings(sz)).ToArray()
        Dim szText As String = ""
        Try
            For Each szName As String In aszNames
                With CBMPrgGen.My.Settings.Properties(szName)
                    CBMPrgGen.My.Settings(szName) = Convert.ChangeType(.DefaultValue, .PropertyType)
                End With
            Next
            AnswerModal(Of frmDisAss)(Sub(frm)
                                          szText = frm.FastColoredTextBox1.Text
                                          frm.Close()
                                      End Sub)
            Build(oProject)
        Finally
            For n As Integer = 0 To aszNames.Length - 1
                CBMPrgGen.My.Settings(aszNames(n)) = aoSaved(n)
            Next
        End Try
        Return szText
    End Function

    ''' <summary>
    ''' A build of a 6502 and of a 65816 source at the default settings shows the listing; the 65816
    ''' one lists a 16-bit immediate with its three bytes, as assembled.
    ''' </summary>
    <Fact>
    Public Sub ABuildShowsTheListingAtTheDefaultSettings()
        Dim szListing As String = BuildAndReadListing(String.Join(vbCrLf, "*=$c000", "start   lda #5", "        rts"))
        Assert.Contains("C000   A9 05", szListing)
        Assert.Contains("start   lda #5", szListing)
        szListing = BuildAndReadListing(String.Join(vbCrLf, "supercpu", "*=$2000", "        rep #$30", "        longa on", "        lda #$1234", "        sta $7e2000"))
        Assert.Contains("002002   A9 34 12", szListing)
        Assert.Contains("lda #$1234", szListing)
        Assert.Contains("002005   8F 00 20 7E", szListing)
    End Sub

    ''' <summary>
    ''' The pre-build line runs before the assembly and the post-build line after it, each writing a
    ''' file named through a macro; a failing pre-build line stops the build before it assembles.
    ''' </summary>
    <Fact>
    Public Sub ABuildRunsItsPreAndPostBuildEvents()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "main.asm", String.Join(vbCrLf, "*=$c000", "        rts"))
        Dim szFolder As String = oProject.Location.Replace("\", Path.DirectorySeparatorChar)
        Dim szPrg As String = MiscFunctions.GetOutputPrgName(oProject.ExeName)
        oProject.PreBuildEventsEnabled = True
        oProject.PreBuildEvents = "echo pre > ""$(ProjectDir)$(ProjectName).pre"""
        oProject.PostBuildEventsEnabled = True
        oProject.PostBuildEvents = "ls ""$(OutputFile)"" > $(TargetMachine).post"
        Build(oProject)
        Assert.True(File.Exists(Path.Combine(szFolder, "test.pre")))
        Assert.Equal("test.prg", File.ReadAllText(Path.Combine(szFolder, "C64.post")).Trim())

        File.Delete(szPrg)
        oProject.PreBuildEvents = "exit 3"
        Assert.Null(Build(oProject))
        Assert.Contains("*** Pre-build event failed. Build stopped. ***", Main.m_Logger.OutputText)
    End Sub

    ''' <summary>
    ''' Job 24: a Kick Assembler project of two files, with Options > Kick Assembler pointed at the
    ''' stand-in and no config file, builds as Build > Project does: each file reaches the
    ''' assembler, and the error the stand-in writes to asminfo.txt comes back into the Errors list.
    ''' </summary>
    <Fact>
    Public Sub AKickAssemblerProjectBuildsEachFileAndReadsItsErrors()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64,
            "main.asm", String.Join(vbCrLf, "*=$0810", "        lda #5", "        rts"),
            "lib.asm", String.Join(vbCrLf, "*=$c000", "        nop", "        .error ""bad value"""))
        oProject.UsingKick = True
        For Each sf As SourceFile In oProject.m_Source
            sf.FileType = Constants.sourceFileType.KickAssembler
        Next
        Dim szKick As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "tools", "kick"))
        Dim aszSaved() As String = {CBMPrgGen.My.Settings.cfgKickJavaBinLocation, CBMPrgGen.My.Settings.cfgKickJarLocation}
        Try
            CBMPrgGen.My.Settings.cfgKickJavaBinLocation = szKick
            CBMPrgGen.My.Settings.cfgKickJarLocation = Path.Combine(szKick, "java.exe")
            oProject.BuildToFile()
        Finally
            CBMPrgGen.My.Settings.cfgKickJavaBinLocation = aszSaved(0)
            CBMPrgGen.My.Settings.cfgKickJarLocation = aszSaved(1)
        End Try

        Assert.Contains("Assembling main.asm (Kick Assembler)", Main.m_Logger.OutputText)
        Assert.Contains("Assembling lib.asm (Kick Assembler)", Main.m_Logger.OutputText)
        Dim oError As Logger.LogEntry = Assert.Single(Main.m_Logger.Entries, Function(e) e.szKind = "Error")
        Assert.Equal("bad value", oError.szMessage)
        Assert.Equal(3, oError.nLine)
        Assert.Equal("lib.asm", Path.GetFileName(oError.szFile.Replace("\", "/")))
    End Sub

    ''' <summary>
    ''' A project of BASIC and assembly joins the two into one program: the assembly's bytes end
    ''' the file, with nothing after them; two BASIC files with no numbered line still build.
    ''' </summary>
    <Fact>
    Public Sub AMixedProjectJoinsBASICAndAssemblyWithNothingAfter()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "prog.bas", "10 sys 2304",
            "main.asm", String.Join(vbCrLf, "*=$0900", "        lda #5", "        rts"),
            "empty1.bas", "", "empty2.bas", "")
        Dim bSaved As Boolean = CBMPrgGen.My.Settings.cfgNagMixedProject
        Dim abPrg() As Byte
        Try
            CBMPrgGen.My.Settings.cfgNagMixedProject = False
            abPrg = Build(oProject)
        Finally
            CBMPrgGen.My.Settings.cfgNagMixedProject = bSaved
        End Try
        Assert.NotNull(abPrg)
        Assert.Equal(Bytes("01 08"), abPrg.Take(2).ToArray())
        Assert.Equal(&H900 - &H801 + 2 + 3, abPrg.Length)
        Assert.Equal(Bytes("A9 05 60"), abPrg.Skip(abPrg.Length - 3).ToArray())
    End Sub

    ''' <summary>
    ''' The cartridge header holds the version at $14-$15 and the hardware type setting at
    ''' $16-$17, both high byte first.
    ''' </summary>
    <Fact>
    Public Sub ACartridgeHeaderHoldsItsVersionAndHardwareType()
        NewProject(Constants.targetMachine.C64, "main.asm", "*=$8000")
        Dim nSaved As Integer = CBMPrgGen.My.Settings.cfgCrtCartType
        Try
            CBMPrgGen.My.Settings.cfgCrtCartType = AssemblerConstants.Cartridge.MagicDesk
            Dim oCartridge As New cCartridge(New Byte(65536) {})
            oCartridge.GenerateHeader()
            Assert.Equal(Bytes("01 00 00 13"), oCartridge.m_byBuffer.Skip(&H14).Take(4).ToArray())
        Finally
            CBMPrgGen.My.Settings.cfgCrtCartType = nSaved
        End Try
    End Sub

End Class
