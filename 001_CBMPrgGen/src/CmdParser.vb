''' <summary>
''' Interprets one command string at a time. ParseCommand trims and upper-cases the command, picks a
''' branch by its leading keyword, and leaves the text to show in m_szCmdResult, which CmdResult
''' returns afterwards. "?" evaluates an expression through m_oParser, whose symbol lookup is
''' LookUpBuildSymbol, so expressions can use the labels and variables of the last build. HEX, DEC,
''' BIN and OCT set m_eBase, which persists between calls and decides how later "?", PETSCII and
''' CHARCODE results are written. MAKE, LAUNCH and DEBUG first check that a project is loaded, then
''' hand off to the build and debug handlers.
''' </summary>
Public Class CmdParser
    Private m_szCmdResult As String
    ''' <summary>
    ''' The lookup delegate sends every symbol name the parser meets to LookUpBuildSymbol. The field
    ''' is public, and ParseError reads its last error.
    ''' </summary>
    Public m_oParser As ExpressionParser = New ExpressionParser() With {.m_oSymbolLookUp = AddressOf LookUpBuildSymbol}
    ''' <summary>
    ''' Counts empty commands and resets only when it reaches 3. Non-empty commands leave it as it
    ''' is, so every third empty command overall gets the maze reply.
    ''' </summary>
    Private nZork As Integer = 0
    ''' <summary>
    ''' Output base for "?", PETSCII and CHARCODE. It starts as hexadecimal and keeps its value
    ''' across ParseCommand calls until HEX, DEC, BIN or OCT changes it.
    ''' </summary>
    Private m_eBase As Constants.ImportBase = Constants.ImportBase.BaseHexadecimal

    ''' <summary>
    ''' Cleared at the start of every ParseCommand. Only a MAKE or LAUNCH with a loaded project sets
    ''' it to "##make##", so callers can tell that a build was started by this command.
    ''' </summary>
    Public m_szMakeResult As String = ""

    ''' <summary>
    ''' Returns True for every recognised keyword, even when the result text is an error such as
    ''' "Syntax error." or a parser message. It returns False only for an unknown command or a
    ''' caught exception, and in that case m_szCmdResult is not reset.
    ''' </summary>
    Public Function ParseCommand(ByVal szCommand As String) As Boolean
        Try
            ' All keyword tests below compare against upper case, and the arguments arrive
            ' upper-cased too. For example, "petscii a" reports the code of "A".
            szCommand = Trim(szCommand.ToUpper)
            m_szMakeResult = ""
            If szCommand.StartsWith("?") Then
                ' Every "?" in the command is removed, not only the leading one, before the rest
                ' is parsed.
                szCommand = Trim(szCommand.Replace("?", ""))
                Dim dVal As Double = m_oParser.ParseExpression(szCommand)
                If m_oParser.GetLastParserError <> ExpressionParser.PARSER_ERROR.NoError Then
                    m_szCmdResult = m_oParser.GetExtendedError()
                Else
                    ' CLng rounds the Double to the nearest whole number. Negative values in bases
                    ' 2, 8 and 16 come out as 64-bit two's complement digits, so -1 in hex shows
                    ' as "$ffffffffffffffff".
                    Select Case m_eBase
                        Case Constants.ImportBase.BaseBinary
                            m_szCmdResult = "%" & Convert.ToString(CLng(dVal), 2).PadLeft(8, "0"c)
                        Case Constants.ImportBase.BaseDecimal
                            m_szCmdResult = Convert.ToString(CLng(dVal), 10)
                        Case Constants.ImportBase.BaseHexadecimal
                            ' Convert.ToString writes hex digits in lower case, padded to at least
                            ' two digits: 10 gives "$0a" and 255 gives "$ff".
                            m_szCmdResult = "$" & Convert.ToString(CLng(dVal), 16).PadLeft(2, "0"c)
                        Case Constants.ImportBase.BaseOctal
                            ' Binary is padded to eight digits and octal to four: 5 gives
                            ' "%00000101" and 8 gives "@0010".
                            m_szCmdResult = "@" & Convert.ToString(CLng(dVal), 8).PadLeft(4, "0"c)
                    End Select
                    ' The reply echoes the expression, e.g. "?1+1" in hex output becomes "1+1 =
                    ' $02".
                    m_szCmdResult = szCommand & " = " & m_szCmdResult
                End If
            ElseIf szCommand.StartsWith("BASE") Then
                ' The brief form is one sentence naming the active base.
                m_szCmdResult = GetCurrentBase(True)

            ElseIf szCommand.StartsWith("HELP") Then
                ' GetCurrentBase(False) inserts the four base commands into the help list, with
                ' "(current)" marking the active one.
                m_szCmdResult = "List of commands:" & vbCrLf &
                                "?         Print <expression | variable | label>" & vbCrLf &
                                GetCurrentBase(False) & vbCrLf &
                                "base      Show the output base." & vbCrLf &
                                "make      <filename> | ""project"" Assemble or generate the current file or project." & vbCrLf &
                                "debug     <""project""> debug the current file or project." & vbCrLf &
                                "launch    <""project""> Assemble or generate the current file or project and then launch it." & vbCrLf &
                                "emu       Launch the configured emulator." & vbCrLf &
                                "cmd       Open a command window in the project directory." & vbCrLf &
                                "exec      <tool> Open a windows tool, e.g. notepad." & vbCrLf &
                                "petscii   <char> | <string> Return the PETSCII value(s) of the character or string." & vbCrLf &
                                "charcode  <char> | <string> Return the character code (peek/poke) value(s) of the character or string." & vbCrLf &
                                "git help  Show git commands." & vbCrLf & vbCrLf &
                                "See main help for more details." & vbCrLf
            ElseIf szCommand = "HEX" Then
                m_eBase = Constants.ImportBase.BaseHexadecimal
                m_szCmdResult = "Hex output"
            ElseIf szCommand = "DEC" Then
                m_eBase = Constants.ImportBase.BaseDecimal
                m_szCmdResult = "Decimal output"
            ElseIf szCommand = "BIN" Then
                m_eBase = Constants.ImportBase.BaseBinary
                m_szCmdResult = "Binary output"
            ElseIf szCommand = "OCT" Then
                m_eBase = Constants.ImportBase.BaseOctal
                m_szCmdResult = "Octal output"
            ElseIf szCommand.StartsWith("MAKE") Then
                ' A loaded project is required even when only a single file is being made.
                If Not My.Forms.frmMain.m_project.ProjectLoaded Then
                    m_szCmdResult = "No project loaded."
                Else
                    ' The make filename setting is cleared, set only when a filename argument
                    ' follows, and cleared again after the build, so no later call sees a stale
                    ' name.
                    My.Settings.cfgMakeFilename = ""
                    ' Splitting on single spaces means only the second token counts and anything
                    ' after it is ignored. Two spaces in a row make that token empty. The filename
                    ' is upper-case because of the earlier ToUpper.
                    Dim aszParams() As String = szCommand.Split(" "c)
                    ' The assembly dump level is saved and set to zero for the duration of the
                    ' build, then restored after the build call returns.
                    Dim nDumpLevel As Integer = My.Settings.cfgAssyDumpLevel
                    My.Settings.cfgAssyDumpLevel = 0
                    If aszParams.Count > 1 Then
                        ' Only the exact word PROJECT builds the whole project. Any other word is
                        ' taken as a filename.
                        If aszParams(1) = "PROJECT" Then
                            My.Forms.frmMain.m_project.BuildToFile()
                            m_szCmdResult = "Making project..."
                        Else
                            My.Settings.cfgMakeFilename = aszParams(1)
                            ProgramEventHandler.GeneratePrgToFile()
                            m_szCmdResult = "Making """ & aszParams(1)
                        End If
                    Else
                        m_szCmdResult = "Making current file..."
                        ProgramEventHandler.GeneratePrgToFile()
                    End If
                    My.Settings.cfgMakeFilename = ""
                    My.Settings.cfgAssyDumpLevel = nDumpLevel
                    ' Tells the caller that a build was started from this command.
                    m_szMakeResult = "##make##"
                End If
            ElseIf szCommand.StartsWith("LAUNCH") Then
                If Not My.Forms.frmMain.m_project.ProjectLoaded Then
                    m_szCmdResult = "No project loaded."
                Else
                    My.Settings.cfgMakeFilename = ""
                    ' Handles its parameters the same way as MAKE, but the calls build and then
                    ' load the result.
                    Dim aszParams() As String = szCommand.Split(" "c)
                    Dim nDumpLevel As Integer = My.Settings.cfgAssyDumpLevel
                    My.Settings.cfgAssyDumpLevel = 0
                    If aszParams.Count > 1 Then
                        If aszParams(1) = "PROJECT" Then
                            m_szCmdResult = "Launching project..."
                            My.Forms.frmMain.m_project.BuildAndLoad()
                        Else
                            My.Settings.cfgMakeFilename = aszParams(1)
                            ProgramEventHandler.GenerateAndLoad()
                            m_szCmdResult = "Launching """ & aszParams(1)
                        End If
                    Else
                        m_szCmdResult = "Launching current file..."
                        ProgramEventHandler.GenerateAndLoad()
                    End If
                    My.Settings.cfgMakeFilename = ""
                    My.Settings.cfgAssyDumpLevel = nDumpLevel
                    ' The same marker as MAKE, so callers treat a launch as a build.
                    m_szMakeResult = "##make##"
                End If
            ElseIf szCommand.StartsWith("DEBUG") Then
                If Not My.Forms.frmMain.m_project.ProjectLoaded Then
                    m_szCmdResult = "No project loaded."
                Else
                    My.Settings.cfgMakeFilename = ""
                    Dim aszParams() As String = szCommand.Split(" "c)
                    Dim nDumpLevel As Integer = My.Settings.cfgAssyDumpLevel
                    My.Settings.cfgAssyDumpLevel = 0
                    ' DEBUG accepts only PROJECT as an argument; any other word is a syntax error.
                    ' Unlike MAKE and LAUNCH, it never sets m_szMakeResult.
                    If aszParams.Count > 1 Then
                        If aszParams(1) = "PROJECT" Then
                            m_szCmdResult = "Debugging project..."
                            DebugEventHandler.DebugProject()
                        Else
                            m_szCmdResult = "Syntax error."
                        End If
                    Else
                        DebugEventHandler.DebugProgram()
                        m_szCmdResult = "Starting debugger..."
                    End If
                    My.Settings.cfgMakeFilename = ""
                    My.Settings.cfgAssyDumpLevel = nDumpLevel
                End If
            ElseIf szCommand = "CMD" Then
                ProjectEventHandler.OpenCMD()
                m_szCmdResult = "Opening command prompt..."
            ElseIf szCommand = "EMU" Then
                MiscFunctions.LaunchEmulator()
                m_szCmdResult = "Starting emulator..."
            ElseIf szCommand.StartsWith("EXEC") Then
                ' Only the first word after EXEC is started, with no arguments. If the program
                ' cannot be started, Process.Start throws and ParseCommand returns False.
                Dim aszParams() As String = szCommand.Split(" "c)
                If aszParams.Count > 1 Then
                    Dim psi As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(aszParams(1))
                    psi.CreateNoWindow = True
                    psi.UseShellExecute = False
                    ' Disposing the Process object only releases the handle; the started program
                    ' keeps running. No output is returned on success.
                    Using oProc As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
                    End Using
                    m_szCmdResult = ""
                Else
                    m_szCmdResult = "Syntax error."
                End If
            ElseIf szCommand.StartsWith("GIT ") Then
                m_szCmdResult = CStr(GitHubLib.ParseGitCommand(szCommand))
                ' A result of "error" from the git command parser is shown as "Unknown".
                If m_szCmdResult = "error" Then
                    m_szCmdResult = "Unknown"
                End If
            ElseIf szCommand.StartsWith("PETSCII") Then
                ' Trim has already removed trailing spaces, so a second token exists only when at
                ' least one non-space character follows the first space.
                Dim aszParams() As String = szCommand.Split(" "c)
                If aszParams.Count > 1 Then
                    m_szCmdResult = ""
                    Dim szOut As String = ""
                    Dim y As Integer = 1

                    ' Rejoining with single spaces rebuilds the text after the keyword exactly,
                    ' because runs of spaces split into empty tokens that are joined back.
                    For y = 1 To aszParams.Count - 1
                        szOut += aszParams(y)
                        If y <> aszParams.Count - 1 Then szOut += " "
                    Next

                    For Each ch As Char In szOut
                        Select Case m_eBase
                            Case Constants.ImportBase.BaseHexadecimal
                                ' The value is Asc of the character, with no translation table.
                                ' "A" gives 65, written "$41", and X2 uses upper-case hex unlike
                                ' the "?" output.
                                m_szCmdResult += "$" + Asc(ch).ToString("X2") + ", "
                            Case Constants.ImportBase.BaseDecimal
                                m_szCmdResult += Asc(ch).ToString + ", "
                            Case Constants.ImportBase.BaseBinary
                                m_szCmdResult += "%" & Convert.ToString(Asc(ch), 2).PadLeft(8, "0"c) + ", "
                            Case Constants.ImportBase.BaseOctal
                                m_szCmdResult += "@" & Convert.ToString(Asc(ch), 8).PadLeft(4, "0"c) + ", "
                        End Select
                    Next
                    ' Removes the trailing ", " after the last value. At least one value was
                    ' appended, because the text after the keyword always holds a character.
                    m_szCmdResult = m_szCmdResult.Substring(0, m_szCmdResult.Length - 2)
                Else
                    m_szCmdResult = "Syntax error. Character or string required."
                End If
            ElseIf szCommand.StartsWith("CHARCODE") Then
                Dim aszParams() As String = szCommand.Split(" "c)
                If aszParams.Count > 1 Then
                    m_szCmdResult = ""
                    ' Unlike PETSCII, each character goes through the translation for the loaded
                    ' project's target machine type, and the result is formatted in the current
                    ' base.
                    Dim transCalc As New cCharTrans(My.Forms.frmMain.m_project.TargetMachineType)
                    Dim szOut As String = ""
                    Dim y As Integer = 1
                    For y = 1 To aszParams.Count - 1
                        szOut += aszParams(y)
                        If y <> aszParams.Count - 1 Then szOut += " "
                    Next
                    For Each ch As Char In szOut
                        Select Case m_eBase
                            Case Constants.ImportBase.BaseHexadecimal
                                m_szCmdResult += "$" + transCalc.ASCIItoCBM(CStr(ch), False).ToString("X2") + ", "
                            Case Constants.ImportBase.BaseDecimal
                                m_szCmdResult += transCalc.ASCIItoCBM(CStr(ch), False).ToString + ", "
                            Case Constants.ImportBase.BaseBinary
                                m_szCmdResult += "%" & Convert.ToString(transCalc.ASCIItoCBM(CStr(ch), False), 2).PadLeft(8, "0"c) + ", "
                            Case Constants.ImportBase.BaseOctal
                                m_szCmdResult += "@" & Convert.ToString(transCalc.ASCIItoCBM(CStr(ch), False), 8).PadLeft(4, "0"c) + ", "
                        End Select
                    Next
                    ' Removes the trailing ", " in the same way as PETSCII.
                    m_szCmdResult = m_szCmdResult.Substring(0, m_szCmdResult.Length - 2)
                Else
                    m_szCmdResult = "Syntax error. Character or string required."
                End If
            ElseIf szCommand = "" Then
                nZork += 1
                If nZork = 3 Then
                    m_szCmdResult = "YOU ARE IN A MAZE OF TWISTY LITTLE PASSAGES, ALL ALIKE."
                    nZork = 0
                Else
                    m_szCmdResult = ""
                End If
            Else
                ' The only branch besides an exception that returns False.
                m_szCmdResult = "Unknown"
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With bBrief True it returns one sentence for BASE. With False it returns the four base
    ''' commands for HELP, with "(current)" on the active one; hex is always labelled default. For a
    ''' base outside the four cases it returns "".
    ''' </summary>
    Private Function GetCurrentBase(bBrief As Boolean) As String
        Dim szBase As String = ""
        Select Case m_eBase
            Case Constants.ImportBase.BaseBinary
                If (bBrief) Then
                    szBase = "Current base is binary"
                Else
                    szBase = "hex       Switch to hexadecimal output (default)." & vbCrLf &
                        "dec       Switch to decimal output." & vbCrLf &
                        "bin       Switch to binary output (current)." & vbCrLf &
                        "oct       Switch to octal output."
                End If
            Case Constants.ImportBase.BaseDecimal
                If (bBrief) Then
                    szBase = "Current base is decimal"
                Else
                    szBase = "hex       Switch to hexadecimal output (default)." & vbCrLf &
                        "dec       Switch to decimal output (current)." & vbCrLf &
                        "bin       Switch to binary output." & vbCrLf &
                        "oct       Switch to octal output."
                End If
            Case Constants.ImportBase.BaseHexadecimal
                If (bBrief) Then
                    szBase = "Current base is hexadecimal"
                Else
                    szBase = "hex       Switch to hexadecimal output (default, current)." & vbCrLf &
                        "dec       Switch to decimal output." & vbCrLf &
                        "bin       Switch to binary output." & vbCrLf &
                        "oct       Switch to octal output."
                End If
            Case Constants.ImportBase.BaseOctal
                If (bBrief) Then
                    szBase = "Current base is octal"
                Else
                    szBase = "hex       Switch to hexadecimal output (default)." & vbCrLf &
                        "dec       Switch to decimal output." & vbCrLf &
                        "bin       Switch to binary output." & vbCrLf &
                        "oct       Switch to octal output (current)."
                End If
        End Select
        Return szBase
    End Function

    ''' <summary>
    ''' Gives "?" the labels and variables of the last build (frmMain.m_cLabels and m_cVars), by
    ''' name in any case, since the command comes upper-cased. A variable's value is worked out
    ''' from its numbers, e.g. "$D020".
    ''' </summary>
    Private Function LookUpBuildSymbol(ByVal szName As String, ByRef dValue As Double) As Boolean
        ' Labels are searched before variables, so a name that is both resolves to the label's
        ' address.
        If frmMain.m_cLabels IsNot Nothing Then
            For Each oLabel As cLabel In frmMain.m_cLabels
                If String.Equals(oLabel.GetLabel, szName, StringComparison.OrdinalIgnoreCase) Then
                    dValue = oLabel.GetAddress
                    Return True
                End If
            Next
        End If
        If frmMain.m_cVars IsNot Nothing Then
            For Each oVar As cAsmVar In frmMain.m_cVars
                If String.Equals(oVar.GetVarname, szName, StringComparison.OrdinalIgnoreCase) Then
                    ' A separate parser instance keeps m_oParser's fields untouched while it is
                    ' still parsing the outer expression. This instance has no symbol lookup
                    ' attached.
                    Dim oValue As New ExpressionParser()
                    dValue = oValue.ParseExpression(oVar.Value)
                    ' The first variable whose name matches ends the search, and it yields True
                    ' only if its value parsed without error.
                    Return oValue.GetLastParserError = ExpressionParser.PARSER_ERROR.NoError
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the text left by the most recent ParseCommand. After an exception this may be the
    ''' text from an earlier command.
    ''' </summary>
    Public Function CmdResult() As String
        Return m_szCmdResult
    End Function

    ''' <summary>
    ''' Reports the error from m_oParser's latest parse, which is normally the last "?" command.
    ''' </summary>
    Public Function ParseError() As String
        Return m_oParser.GetExtendedError
    End Function

End Class
