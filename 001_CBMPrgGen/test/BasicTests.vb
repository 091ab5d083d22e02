Imports CBMPrgGen
Imports Xunit

''' <summary>
''' BASIC: tokenising for each dialect family, the tokeniser's rules, reading tokens back and
''' renumbering. Sources are written as the editor holds them: lower case is unshifted PETSCII.
''' </summary>
Public Class BasicTests

    ''' <summary>
    ''' Each family at its BASIC start: link to the next line, line number, tokens (with the prefix
    ''' byte where the dialect has one), the end of line and the zero link that ends the program.
    ''' </summary>
    <Theory>
    <InlineData(Constants.targetMachine.C64, "10 print""hi""", "01 08 0B 08 0A 00 99 22 48 49 22 00 00 00")>
    <InlineData(Constants.targetMachine.C16, "10 scnclr:color1,2", "01 10 0C 10 0A 00 E8 3A E7 31 2C 32 00 00 00")>
    <InlineData(Constants.targetMachine.PETBV4, "10 dload""x""", "01 04 0A 04 0A 00 D6 22 58 22 00 00 00")>
    <InlineData(Constants.targetMachine.C128, "10 bank0:graphic1", "01 1C 0C 1C 0A 00 FE 02 30 3A DE 31 00 00 00")>
    <InlineData(Constants.targetMachine.C128, "10 @zoom:@movspr", "01 1C 0B 1C 0A 00 FE 5A 3A FE 5B 00 00 00")>
    <InlineData(Constants.targetMachine.Mega65, "10 border0", "01 20 09 20 0A 00 FE 3C 30 00 00 00")>
    <InlineData(Constants.targetMachine.X16, "10 vpoke1,0,0", "00 10 0C 10 0A 00 CE 84 31 2C 30 2C 30 00 00 00")>
    Public Sub TokenisesEachDialectFamily(ByVal eTarget As Constants.targetMachine, ByVal szLine As String, ByVal szExpected As String)
        Dim oProject As Project = NewProject(eTarget, "prog.bas", szLine)
        Assert.Equal(Bytes(szExpected), Build(oProject))
    End Sub

    ''' <summary>
    ''' "?" and the shifted abbreviations give their keyword's token; text in quotes, after REM and
    ''' after DATA up to the next colon stays as it is.
    ''' </summary>
    <Fact>
    Public Sub TokenisesAbbreviationsAndLeavesLiteralText()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "prog.bas",
            "10 ?""print"":pO53280,0:gO10" & vbCrLf & "20 data print,""x"":print" & vbCrLf & "30 rem print")
        Assert.Equal(Bytes("01 08 1B 08 0A 00 99 22 50 52 49 4E 54 22 3A 97 35 33 32 38 30 2C 30 3A 89 31 30 00 " &
                           "2D 08 14 00 83 20 50 52 49 4E 54 2C 22 58 22 3A 99 00 " &
                           "39 08 1E 00 8F 20 50 52 49 4E 54 00 00 00"), Build(oProject))
    End Sub

    ''' <summary>
    ''' The tokens of a C128 line (10 bank0:print"{clr}h") as the BASIC import reads them back:
    ''' a one-byte token, a prefix that finds no token of its own and then the prefixed token
    ''' (BANK, @ZOOM), and characters and control codes through the screen code table.
    ''' </summary>
    <Fact>
    Public Sub ReadsTokensBackToText()
        NewProject(Constants.targetMachine.C128)
        Dim oBasic As New CBasic(Constants.targetMachine.C128)
        Assert.Equal("LAST_TOKEN", oBasic.GetTokenString(&HFE, 0))
        Assert.Equal("BANK", oBasic.GetTokenString(&H2, &HFE), ignoreCase:=True)
        Assert.Equal("PRINT", oBasic.GetTokenString(&H99, 0), ignoreCase:=True)
        Assert.Equal("@ZOOM", oBasic.GetTokenString(&H5A, &HFE), ignoreCase:=True)
        Assert.Equal("0", oBasic.GetScreenCodeString(&H30))
        Assert.Equal("{clr}", oBasic.GetScreenCodeString(&H93))
        Assert.Equal("h", oBasic.GetScreenCodeString(&H48))
    End Sub

    ''' <summary>
    ''' Line numbers and the targets of GOTO, GOSUB, THEN and ON ... GOTO follow the new numbering,
    ''' also where an ON target follows its keyword without a blank or a blank follows a comma; a RUN
    ''' without a number stays as it is.
    ''' </summary>
    <Fact>
    Public Sub RenumbersLinesAndJumpTargets()
        NewProject(Constants.targetMachine.C64)
        Dim aszSource() As String = {"10 print""a""", "20 goto 10", "30 gosub 20:if x then 10", "40 on x goto 10,20,30",
                                     "50 on x gosub10,40", "60 on x goto 20, 30", "70 if x then run"}
        Dim szResult As String = New BasicV2Tools().Renumber(100, 10, aszSource, "prog.bas")
        Assert.Equal(String.Join(vbCrLf, {"100 print""a""", "110 goto 100", "120 gosub 110:if x then 100", "130 on x goto 100,110,120",
                                          "140 on x gosub100,130", "150 on x goto 110, 120", "160 if x then run"}), szResult)
    End Sub

    ''' <summary>
    ''' Plus/4 and C16: lower-case err$ is the keyword $D3 as ERR$ is. C128: $CE is only the prefix
    ''' of POT and its kin, so the import reads it with the byte after it.
    ''' </summary>
    <Fact>
    Public Sub TokenisesLowerCaseErrAndReadsTheC128PrefixCE()
        Dim oProject As Project = NewProject(Constants.targetMachine.C16, "prog.bas", "10 printerr$(1)")
        Assert.Equal(Bytes("01 10 0B 10 0A 00 99 D3 28 31 29 00 00 00"), Build(oProject))
        NewProject(Constants.targetMachine.C128)
        Dim oBasic As New CBasic(Constants.targetMachine.C128)
        Assert.Equal("LAST_TOKEN", oBasic.GetTokenString(&HCE, 0))
        Assert.Equal("POT", oBasic.GetTokenString(&H2, &HCE), ignoreCase:=True)
    End Sub

End Class
