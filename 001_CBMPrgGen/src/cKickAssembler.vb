''' <summary>
''' Runs the external Kick Assembler jar through Java and turns its asminfo.txt error report into
''' logged errors.
''' </summary>
Public Class cKickAssembler

    Private m_szJavaExe As String = ""
    Private m_szKickass As String = ""
    Private m_szConfigFile As String = ""
    Private m_szOutputLogFile As String = ""
    Private m_bAssemblySuccess As Boolean

    Public Function AssemblySuccess() As Boolean
        Return m_bAssemblySuccess
    End Function
    Public Function GetOutputFile() As String
        Return m_szOutputLogFile
    End Function

    ''' <summary>
    ''' Both locations are checked so every missing setting is reported at once. The config and log
    ''' paths are set even when False is returned.
    ''' </summary>
    Public Function Initialise() As Boolean
        Dim bReturnValue As Boolean = True

        m_szJavaExe = My.Settings.cfgKickJavaBinLocation
        m_szKickass = My.Settings.cfgKickJarLocation
        ' The Java setting is a folder, and Assemble launches java.exe inside it.
        If Not System.IO.Directory.Exists(m_szJavaExe) Then
            MessageBox.Show("Please set the Java Path location.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            bReturnValue = False
        End If
        If Not System.IO.File.Exists(m_szKickass) Then
            MessageBox.Show("Please set the Kick Assembler jar file.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            bReturnValue = False
        End If


        m_szConfigFile = frmMain.m_project.Location + frmMain.m_project.KickConfigFile
        m_szOutputLogFile = frmMain.m_project.Location + frmMain.m_project.KickOutputFile
        Return bReturnValue
    End Function

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns True whenever the assembler was run and its output logged, even if assembly failed,
    ''' so callers check AssemblySuccess for the result. Returns False only when an exception
    ''' occurs.
    ''' </summary>
    Public Function Assemble(ByVal szFile As String) As Boolean
        Dim szAssemblyCmd As String

        Try
            'We need to do a pre-parse of the source to expose the members
            Dim cpp As New cKickPreProcessor(szFile)
            ' The preprocessor returns the name of the file to assemble, and that name replaces
            ' the original from here on.
            szFile = cpp.ProcessFile
            '***********************************************************
            'CREATE VDBG FILE
            '***********************************************************
            'If we're generating a debugging info, then add the necessary params to the command line assembly

            ' -cfgFile goes on the line only when the project names a config file: the project
            ' folder alone, with its closing backslash, would escape the quote after it.
            Dim szConfig As String = If(IO.File.Exists(m_szConfigFile), "-cfgFile """ & m_szConfigFile & """ ", "")
            If frmMain.m_project.KickGenDebugInfo Then
                ' -asminfo "errors|files" requests the error and file lists read back from
                ' asminfo.txt below. -debugdump is added only when debug info is enabled.
                szAssemblyCmd = String.Format("-jar ""{1}"" -asminfo ""errors|files"" -debugdump {2}""{3}""", m_szJavaExe, m_szKickass, szConfig, szFile)
            Else
                szAssemblyCmd = String.Format("-jar ""{1}"" -asminfo ""errors|files"" {2}""{3}""", m_szJavaExe, m_szKickass, szConfig, szFile)
            End If
            ' java.exe in the Java folder is started with the command as its arguments.
            Dim p = Process.Start(New ProcessStartInfo(IO.Path.Combine(m_szJavaExe, "java.exe"), szAssemblyCmd) With {.CreateNoWindow = True, .UseShellExecute = False, .RedirectStandardOutput = True})
            ' Standard output is read to the end before the exit code is examined, so the
            ' assembler cannot stall on a full pipe.
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            m_bAssemblySuccess = True

            If p.ExitCode <> 0 Then
                Console.WriteLine("Errors are detected")
                m_bAssemblySuccess = False
                'Read in asmInfo.txt
                If (IO.File.Exists(frmMain.m_project.Location + "asminfo.txt") = True) Then
                    ' Without asminfo.txt the build is still marked failed, but no individual
                    ' errors are logged.
                    Dim strReader As IO.StreamReader = IO.File.OpenText(frmMain.m_project.Location + "asminfo.txt")
                    ' Lines are split on CR LF only.
                    Dim specMembers As List(Of String) = Split(strReader.ReadToEnd, vbNewLine).ToList
                    Dim szHeader As String = ""
                    Dim lstErrors As New List(Of String)
                    Dim lstFiles As New List(Of String)

                    For Each spec In specMembers
                        ' A line starting with "[" names the section that the following lines
                        ' belong to.
                        If Left(spec, 1) = "[" Then
                            szHeader = spec
                        Else
                            If spec <> "" Then
                                If szHeader = "[errors]" Then
                                    lstErrors.Add(spec)
                                ElseIf szHeader = "[files]" Then
                                    ' The "_tmp" suffix is removed so reported files carry the
                                    ' name without it.
                                    If spec.EndsWith("_tmp") Then
                                        spec = spec.Replace("_tmp", "")
                                    End If
                                    Dim splitStr() As String = Split(spec, ";")
                                    ' File entries look like "index;path". Only the path is kept,
                                    ' and its position in the list stands for the index, so the
                                    ' entries must be numbered 0, 1, 2 in order.
                                    lstFiles.Add(splitStr(1))
                                End If
                            End If
                        End If
                    Next


                    For Each szErrorLine In lstErrors
                        Dim splitStr() As String = Split(szErrorLine, ";")
                        Dim szLine As String = ""
                        Dim szFilename As String = ""
                        If splitStr(0).ToUpper = "ERROR" Then
                            If splitStr(1) <> "" Then
                                Dim splitstrLineFile() As String = Split(splitStr(1), ",")

                                szLine = splitstrLineFile(0)
                                szFilename = lstFiles(CLng(splitstrLineFile(4)))
                            Else
                                szLine = "-1"
                                szFilename = frmMain.m_project.Location + szFile
                            End If

                            ' A non-numeric line value throws here and ends in the Catch below.
                            frmMain.m_Logger.LogError(splitStr(2), szFilename, CInt(szLine))
                        End If
                    Next

                    lstErrors = Nothing
                    lstFiles = Nothing
                    specMembers = Nothing

                End If
            End If


            ' The assembler's console output is logged on both success and failure.
            frmMain.m_Logger.LogOutput("", False)
            frmMain.m_Logger.LogOutput("===========================", False)
            output = vbNewLine + output
            frmMain.m_Logger.LogOutput(output, False)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' When a whole project is built the breakpoint list is left as it is; only single-file builds
    ''' rebuild it.
    ''' </summary>
    Public Sub TidyBreakpointList()
        Dim cbrk As New Collection
        If frmMain.m_project.BuildingProject Then
            'cManage the list of breakpoints, only current ones required for selected code only here.
            'So each time we assemble we will only show the breakpoints for the current code.
            '===========================================================================================
            Trace.WriteLine("building project")
        Else
            'Get breakpoints after processing the project in case we have some includes that have breakpoints added
            '=================================================================================================================
            Trace.WriteLine("building file")
            cbrk = frmMain.m_project.GetBreakPoints
            cbrk.Add(New cBreakpoint)
            'Also need to add all breakpoints for include files.

            For Each szFilename In frmMain.m_szFileBuildList
                cbrk = frmMain.m_project.GetBreakPoints(szFilename)
            Next
            ' frmMain.m_cBreakpoints is replaced only when the collected list is non-empty.
            If cbrk.Count > 0 Then
                For Each showBrk As cBreakpoint In frmMain.m_cBreakpoints
                    For Each brk As cBreakpoint In cbrk
                        If showBrk.nValue <> brk.nValue Then
                            cbrk.Add(showBrk)
                            Exit For
                        End If
                    Next
                Next
                'Now we need to find the difference between this list and the project/project file list of breakpoints
                'and add any new ones. If the new file breakpoints already exist in the project/project files
                'then they should be ignored.
                '============================================================================================================
                frmMain.m_cBreakpoints = cbrk
            End If
        End If
    End Sub
    ''' <summary>
    ''' Converts the breakpoint block of the current source's .dbg file into VICE monitor "break"
    ''' commands in a .vdbg file beside it. A missing .dbg file throws to the caller.
    ''' </summary>
    Public Sub DumpVICEDebugInfo()
        Dim frm As frmProgram = frmMain.m_project.CurrentSource
        Dim szFileName As String = frmMain.m_project.Location + "Assembly files\" + frm.Text.Replace(".asm", ".dbg")
        ' This logic will take the .dbg file and convert it to vice commands with the extension
        ' .vdbg, which you can use with "-moncommands <file>" command-line option.
        Dim lines() As String = System.IO.File.ReadAllLines(szFileName)
        Dim newLines As New Text.StringBuilder
        Dim BHFound As Boolean = False
        For Each line As String In lines
            ' The opening tag line is skipped, and the closing tag clears the flag before the
            ' check, so only lines between them are converted.
            If Trim(line).StartsWith("<Breakpoints") Then
                BHFound = True
            Else
                If Trim(line).StartsWith("</Breakpoints") Then
                    BHFound = False
                End If

                If BHFound Then
                    ' For example, "$0810, Default" becomes "break $0810".
                    line = line.Replace(",", "")
                    line = line.Replace("Default", "")
                    line = "break " + Trim(line)
                    newLines.AppendLine(line)
                End If
            End If
        Next

        szFileName = szFileName.Replace(".dbg", ".vdbg")
        System.IO.File.WriteAllText(szFileName, newLines.ToString)
        Return
    End Sub
    ''' <summary>
    ''' Writes one file per option found in the C64 Debugger parameters. Any exception is caught and
    ''' ignored, so a failed write shows no message.
    ''' </summary>
    Public Sub DumpC64DebuggerInfo()
        Try
            Dim sbDebugInfo As New System.Text.StringBuilder
            Dim szParams As String = My.Settings.cfgC64DebuggerParams
            Dim szFileName As String = ""

            'Add breakpoints-file C64Debugger-add-breakpoints.txt
            szFileName = frmMain.m_project.Location + "C64Debuggerbrk.dbg"
            'Say we want to update the file all the time. Lets delete the file
            If szParams.Contains("-breakpoints") Then
                ' The old file is deleted first, so stale breakpoints disappear even when no new
                ' file is written because the list is empty. This option is matched
                ' case-sensitively; the two below are not.
                If System.IO.File.Exists(szFileName) Then
                    System.IO.File.Delete(szFileName)
                End If
                Try
                    Dim brk As cBreakpoint

                    If Not frmMain.m_cBreakpoints Is Nothing Then
                        If frmMain.m_cBreakpoints.Count > 0 Then

                            For Each brk In frmMain.m_cBreakpoints
                                ' Disabled breakpoints and those with value 0 are left out.
                                If brk.bEnabled And brk.nValue <> 0 Then
                                    sbDebugInfo.AppendLine(brk.ToC64DebuggerString)
                                End If
                            Next brk
                            sbDebugInfo.AppendLine("")
                            System.IO.File.WriteAllText(szFileName, sbDebugInfo.ToString)
                        End If
                        '=======================================================================
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            End If
            'Add breakpoints-file C64Debugger-add-breakpoints_symbolic.txt

            If szParams.ToLower.Contains("-vicesymbols") Then
                'Create a new file
                sbDebugInfo.Length = 0
                ' This file is written empty, because the builder was just cleared and no
                ' breakpoint text is carried into it.
                szFileName = frmMain.m_project.Location + "C64DebuggerSmbls.dbg"
                System.IO.File.WriteAllText(szFileName, sbDebugInfo.ToString)
            End If

            If szParams.ToLower.Contains("-watch") Then
                sbDebugInfo.Length = 0
                If frmMain.m_lWatchList.Count > 0 Then
                    For Each watch As cWatch In frmMain.m_lWatchList
                        ' Addresses are written as at least four hex digits, so 1024 gives "0400".
                        sbDebugInfo.AppendLine(watch.m_nAddress.ToString("X4") + " " + watch.m_szLabel)
                    Next
                End If
                szFileName = frmMain.m_project.Location + "C64DebuggerWatches.dbg"
                System.IO.File.WriteAllText(szFileName, sbDebugInfo.ToString)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
