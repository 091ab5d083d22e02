' Holds a project's target machine and build list, and drives a build from the source files to
' program images. The public build entry points call Build with a destination. Build saves the
' project and runs the pre-build lines. It orders the assembly files and the BASIC files,
' preprocesses and assembles the assembly, and generates the BASIC program. In a mixed project it
' joins the two binaries into one image, then runs the post-build lines. m_Source and m_cBuildList
' are shared by Build and both GetBreakPoints overloads, so breakpoint line offsets follow the
' order Build last left in m_cBuildList. Progress, errors and build state go through frmMain and
' its logger.
Option Explicit On

Imports System.IO
Partial Public Class Project
    Private m_Target As Constants.targetMachine
    Private m_Location As String
    Private m_szExeName As String
    Private m_szD64Name As String
    Private m_nStartAddress As Integer
    Public m_Source As Collection
    ''' <summary>
    ''' Ordered list of assembly files to build. Build clears it, refills it and finally replaces it
    ''' with its own resolved list of full paths, so it holds the order of the last build.
    ''' </summary>
    Private m_cBuildList As List(Of String)
    ''' <summary>
    ''' One-based index of the assembly file being processed in a batch build. It advances once per
    ''' file that does not end the loop.
    ''' </summary>
    Private m_nCurrentFileNumber As Integer
    ''' <summary>
    ''' Declared without a type, so it holds an Object. BuildAndLoad resets it after each build.
    ''' </summary>
    Private m_bForceRebuild
    ''' <summary>
    ''' Maps a target name to the machine constant and the address a BASIC program starts at on that
    ''' machine. A name matching no case leaves both the previous target and the previous start
    ''' address unchanged, though the status label is still rewritten.
    ''' </summary>
    Public Sub SetTarget(szTarget As String)


        Select Case szTarget
            Case "C64"
                m_Target = Constants.targetMachine.C64
                m_nStartAddress = &H801
            Case "VIC 20"
                m_Target = Constants.targetMachine.VIC20
                m_nStartAddress = &H1001
            Case "VIC 20 (3K Exp.)"
                m_Target = Constants.targetMachine.VIC20_3K
                m_nStartAddress = &H401
            Case "VIC 20 (8K+ Exp.)"
                m_Target = Constants.targetMachine.VIC20_8K
                m_nStartAddress = &H1201
            Case "C128"
                m_Target = Constants.targetMachine.C128
                ' Written in decimal here; 7169 equals $1C01.
                m_nStartAddress = 7169
            Case "PET 2001"
                m_Target = Constants.targetMachine.PETBV2
                m_nStartAddress = &H401
            Case "PET 4000/9000"
                m_Target = Constants.targetMachine.PETBV4
                m_nStartAddress = &H401
            Case "C16"
                m_Target = Constants.targetMachine.C16
                m_nStartAddress = &H1001
            Case "Plus/4"
                m_Target = Constants.targetMachine.Plus4
                m_nStartAddress = &H1001
            Case "Mega65"
                m_Target = Constants.targetMachine.Mega65
                m_nStartAddress = &H2001
            Case "Commander X16"
                m_Target = Constants.targetMachine.X16
                m_nStartAddress = &H1000
        End Select

        frmMain.ToolStripStatusLabelTarget.Text = "Target : " & TargetMachineName

    End Sub

#Region "build functions"

    ''' <summary>
    ''' Each entry point only logs and passes its destination to Build, which decides what to do
    ''' with the output.
    ''' </summary>
    Public Sub BuildToFile()
        Trace.WriteLine("Build to File")
        Build(Constants.BuildDestination.ToFile)
    End Sub


    Public Sub BuildToMemory()
        Trace.WriteLine("Build To Memory")
        Build(Constants.BuildDestination.ToMemory)
    End Sub

    Public Sub BuildToDebugger()
        Trace.WriteLine("Build To Debugger")
        Build(Constants.BuildDestination.ToDebugger)
    End Sub

    ''' <summary>
    ''' In batch mode the build is done by BuildBatchMode, and this method itself launches the start
    ''' program, from a disk image when GenToDisk is set. Otherwise Build launches the emulator when
    ''' the destination is ToEmulator.
    ''' </summary>
    Public Sub BuildAndLoad()
        Dim szPrg As String
        Trace.WriteLine("Build To Emulator")
        If frmMain.m_project.BatchMode Then
            BuildBatchMode(Constants.BuildDestination.ToEmulator)
            szPrg = frmMain.m_project.StartPrg
            If frmMain.m_project.GenToDisk Then
                MiscFunctions.GenerateAndLaunchFromDiskImage(szPrg, False)
            Else
                MiscFunctions.GenerateAndLaunch(szPrg, False)
            End If
        Else
            Build(Constants.BuildDestination.ToEmulator)
        End If
        m_bForceRebuild = False
    End Sub


#End Region
#Region "Build List"
    Public Sub ClearBuildList()
        m_cBuildList.Clear()
    End Sub

    Public Sub AddFileToBuildList(szFile As String)
        m_cBuildList.Add(szFile)
    End Sub

#End Region

    ''' <summary>
    ''' Copies the dialog's choices into the project only when the dialog closes with OK; on any
    ''' other result the settings stay as they were.
    ''' </summary>
    Public Sub BuildEvents()
        Dim myBuildEvents As New dlgBuildEvents()
        If myBuildEvents.ShowDialog() = DialogResult.OK Then
            PreBuildEventsEnabled = myBuildEvents.m_bPreBuildEventsEnabled
            PostBuildEventsEnabled = myBuildEvents.m_bPostBuildEventsEnabled
            PostBuildAlways = myBuildEvents.optAlways.Checked
        End If
    End Sub

    ''' <summary>
    ''' The macros a build event line can name, with their values for this project.
    ''' </summary>
    Public Function BuildEventMacros() As Dictionary(Of String, String)
        ' Built fresh on each call, so the values reflect the project's current name, folder and
        ' output names. OutputDir is Location joined to OutputBinDir with no separator added here.
        Return New Dictionary(Of String, String) From {
            {"$(ProjectName)", Name}, {"$(ProjectDir)", Location}, {"$(OutputDir)", Location & OutputBinDir},
            {"$(OutputFile)", ExeName}, {"$(DiskImage)", D64Name}, {"$(TargetMachine)", TargetMachineName}}
    End Function

    ''' <summary>
    ''' Runs each line of a build event, its macros expanded, through the system's command shell
    ''' (cmd on Windows, sh elsewhere) in the project folder, with its output in the Output panel.
    ''' Returns False at the first line that fails.
    ''' </summary>
    Private Function RunBuildEvents(ByVal szEvents As String) As Boolean
        ' The platform is detected from the path separator: a backslash means Windows, so lines go
        ' to cmd.exe /c; anything else goes to /bin/sh -c.
        Dim bWindows As Boolean = Path.DirectorySeparatorChar = "\"c
        ' Splitting on both CR and LF with empty entries removed means CRLF line endings and blank
        ' lines produce no empty commands.
        For Each szLine As String In szEvents.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            For Each kvp As KeyValuePair(Of String, String) In BuildEventMacros()
                ' Every macro is replaced in turn, with each value passed through HostPath first.
                ' A line naming no macro passes through unchanged.
                szLine = szLine.Replace(kvp.Key, HostPath(kvp.Value))
            Next
            frmMain.m_Logger.LogOutput("> " & szLine, False)
            ' For sh the whole line becomes one double-quoted argument, so backslashes and double
            ' quotes inside it are escaped first. For example, echo "a" becomes -c "echo \"a\"".
            Dim szArgs As String = If(bWindows, "/c " & szLine, "-c """ & szLine.Replace("\", "\\").Replace("""", "\""") & """")
            Dim p As Process = Process.Start(New ProcessStartInfo(If(bWindows, "cmd.exe", "/bin/sh"), szArgs) With {
                .WorkingDirectory = HostPath(Location), .UseShellExecute = False, .CreateNoWindow = True,
                .RedirectStandardOutput = True, .RedirectStandardError = True})
            ' Stderr is read asynchronously while stdout is read to the end. This keeps the child
            ' from blocking on a full stderr pipe while the parent waits on stdout.
            Dim tError As Threading.Tasks.Task(Of String) = p.StandardError.ReadToEndAsync()
            Dim szOutput As String = p.StandardOutput.ReadToEnd() & tError.Result
            p.WaitForExit()
            If szOutput <> "" Then frmMain.m_Logger.LogOutput(szOutput.TrimEnd(), False)
            ' A non-zero exit code stops the loop, so later lines of the same event do not run.
            If p.ExitCode <> 0 Then
                frmMain.m_Logger.LogOutput("*** Build event failed with exit code " & p.ExitCode & " ***", True)
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Runs the pre-build lines when they are enabled. False when one fails: the build stops.
    ''' </summary>
    Private Function RunPreBuildEvents() As Boolean
        ' OrElse short-circuits. When pre-build events are disabled, nothing runs and the result
        ' is True.
        If Not PreBuildEventsEnabled OrElse RunBuildEvents(PreBuildEvents) Then Return True
        frmMain.m_Logger.LogOutput("*** Pre-build event failed. Build stopped. ***", True)
        ' Undoes the build-in-progress state here because Build exits straight after a False
        ' result.
        ToolBarConstruction.ShowMainToolStrip(False)
        BuildingProject = False
        Return False
    End Function

    ''' <summary>
    ''' Runs the post-build lines at the end of a build when they are enabled: always, or only when
    ''' the build logged no error.
    ''' </summary>
    Private Sub RunPostBuildEvents()
        ' Uses And/Or, not AndAlso/OrElse, so the logger's entries are scanned even when the
        ' events are disabled. The lines run when enabled and either PostBuildAlways is set or no
        ' entry has kind "Error".
        If PostBuildEventsEnabled And (PostBuildAlways Or Not frmMain.m_Logger.Entries.Any(Function(e) e.szKind = "Error")) Then RunBuildEvents(PostBuildEvents)
    End Sub


    ''' <summary>
    ''' Finds the source file whose full name equals the argument, after doubled backslashes are
    ''' collapsed. It returns its breakpoints in their enumeration order, or an empty Collection
    ''' when no file matches or the match has no breakpoint collection.
    ''' </summary>
    Public Function GetBreakPoints(szSourceFile As String) As Collection


        Dim cTemp As New Collection
        'Return the breakpoints for a single file
        For Each sf As SourceFile In m_Source
            ' Collapsing "\\" to "\" is repeated on each pass, but after the first pass the string
            ' no longer changes.
            szSourceFile = szSourceFile.Replace("\\", "\")
            If sf.FullName = szSourceFile Then
                If sf.m_cBreakpoints Is Nothing = False Then
                    Dim dTemp As New Dictionary(Of Integer, cBreakpoint)
                    Dim n As Integer = 1
                    For Each bp As cBreakpoint In sf.m_cBreakpoints
                        dTemp.Add(n, bp)
                        n += 1
                    Next
                    For Each kvp As KeyValuePair(Of Integer, cBreakpoint) In dTemp
                        cTemp.Add(kvp.Value)
                    Next
                    Return cTemp
                End If
            End If
        Next
        Return cTemp

    End Function

    Public Function GetBreakPoints() As Collection
        Dim cBPTemp As New Collection
        Dim nOffset As Integer = 0
        Dim bFirstPass As Boolean = True
        Dim bp As cBreakpoint
        Dim nCount As Integer = 0
        For Each sFile In m_cBuildList
            sFile = sFile.Replace("\\", "\")
            For Each sf As SourceFile In m_Source
                ' Only the first source file with a matching name is used, because of the Exit For
                ' below. A build-list entry with no matching source file adds no lines to the
                ' offset.
                If sFile = sf.FullName Then
                    For Each bpSource As cBreakpoint In sf.m_cBreakpoints

                        bp = New cBreakpoint
                        bp.eSource = cBreakpoint.BreakPointSource.BPPC
                        bp.eType = cBreakpoint.BreakPointType.EqualTo
                        bp.bEnabled = True


                        If bFirstPass Then
                            bp.nSourceLine = bpSource.nSourceLine + nCount
                        Else
                            bp.nSourceLine = bpSource.nSourceLine + nOffset + nCount
                        End If

                        cBPTemp.Add(bp)
                    Next
                    ' The offset is taken from the file on disk, not from the editor, so unsaved
                    ' edits can shift it.
                    nOffset = nOffset + GetNumLinesInFile(sFile)
                    bFirstPass = False
                    nCount += 1
                    Exit For
                End If
            Next
        Next
        Return cBPTemp
    End Function


    Private Function GetNumLinesInFile(szFile As String)
        ' Reads the whole file on each call. A missing file throws from ReadAllLines.
        Return System.IO.File.ReadAllLines(szFile).Count
    End Function

    ''' <summary>
    ''' Runs one build toward the given destination. When the project does not need rebuilding, it
    ''' only relaunches the emulator for ToEmulator. Any exception is logged with szCurrentFile, and
    ''' the Finally block always hides the build toolbar and clears BuildingProject, including after
    ''' the Exit Sub paths inside the Try.
    ''' </summary>
    Private Sub Build(destination As Constants.BuildDestination)

        Dim cBuildOrder As List(Of String) 'For the build order
        ' Describes the last BASIC file added to the line-number order. The exception handlers log
        ' it to point at the file involved.
        Dim szCurrentFile As String = ""
        frmMain.m_szGenerateTo = ""
        Try
            'Build the project
            frmMain.m_cExportList.Clear()
            frmMain.m_lWatchList.Clear()
            frmMain.m_bCancelBuild = False

            ToolBarConstruction.ShowMainToolStrip(True)
            frmMain.Refresh()


            'Categorize the files - basic/ASM/SEQ
            Dim cASMFiles As New List(Of String)
            Dim cSEQFiles As New List(Of String)

            cBuildOrder = New List(Of String)

            ' Keyed by first BASIC line number, or by position in batch mode. A duplicate key
            ' makes Add throw ArgumentException, which the first Catch reports.
            Dim cBuildOrderBasic As New Dictionary(Of Integer, String)
            Dim bErrorBuildingList As Boolean = False

            BuildingProject = True

            If ProjectNeedsRebuilding Then
                If My.Settings.cfgClearOutput = True Then
                    Call frmMain.m_Logger.ClearOutputLog()
                End If
                Call frmMain.m_Logger.LogOutput("", False)
                Call frmMain.m_Logger.LogOutput("", False)
                Call frmMain.m_Logger.LogOutput("*** Build Started at " & Now.ToShortTimeString & " ***", False)
                Call frmMain.m_Logger.ClearErrorLog()
                ' The project is saved before the pre-build lines run, so those lines see the
                ' current files on disk.
                SaveProject(True)
                If Not RunPreBuildEvents() Then Exit Sub

                'Clear the file lists.
                cSEQFiles.Clear()
                cASMFiles.Clear()
                cBuildOrder.Clear()

                cBuildOrderBasic.Clear()
                ' With DetermineBuildOrder = 0 the list is rebuilt from every included assembly and Kick
                ' Assembler file, as in the batch build. It is then reordered by CreateBuildListFromSource.
                If frmMain.m_project.DetermineBuildOrder = 0 Then
                    m_cBuildList.Clear()
                    For Each sf As SourceFile In m_Source
                        If sf.IncludeInBuild = True And (sf.FileType = Constants.eFileType.AssyFile Or sf.FileType =
                                                        Constants.eFileType.SuperAssembler Or sf.FileType = Constants.sourceFileType.KickAssembler) Then
                            m_cBuildList.Add(sf.FullName)
                        End If
                    Next

                End If
                Dim cBuildListRemaining As New List(Of String)
                cBuildListRemaining.Clear()

                ' Keeps only listed files that are still in the project and included in the build.
                ' A file matches when its full name equals the entry or ends with it, which lets a
                ' bare file name match its full path.
                For Each sFile As String In m_cBuildList
                    sFile = sFile.Replace("\\", "\")
                    For Each sf As SourceFile In m_Source
                        If (sf.FullName = sFile Or sf.FullName.EndsWith(sFile)) And sf.IncludeInBuild = True Then
                            cBuildListRemaining.Add(sFile)
                            Exit For
                        End If
                    Next
                Next
                m_cBuildList.Clear()
                For Each sFile As String In cBuildListRemaining
                    m_cBuildList.Add(sFile)
                Next

                For Each sFile As String In m_cBuildList
                    ' An entry containing a backslash is taken as a full path. Otherwise it is
                    ' treated as a name relative to the project folder.
                    If InStr(sFile, "\") > 0 Then
                        cASMFiles.Add(sFile)
                        'Add the complete file path.
                    Else
                        cASMFiles.Add(m_Location & "\" & sFile)
                    End If
                Next
                If frmMain.m_project.DetermineBuildOrder = 0 Then
                    cASMFiles = CreateBuildListFromSource(cASMFiles)
                End If
                ' The build list is replaced by the resolved and possibly reordered full paths, so
                ' later callers such as GetBreakPoints see this order.
                m_cBuildList = cASMFiles


                Dim nLine As Integer = 1
                ' In batch mode BASIC files are simply numbered 1, 2, 3 in project order.
                ' Otherwise each is keyed by the first line number in its source.
                If BatchMode Then
                    'Build a list of BASIC files.
                    For Each sf As SourceFile In m_Source
                        If sf.IncludeInBuild = True Then
                            Select Case sf.FileType
                                Case Constants.eFileType.BasicFile
                                    cBuildOrderBasic.Add(nLine, sf.FullName)
                                    nLine += 1
                            End Select
                        End If
                    Next
                Else
                    'Open the files, get the first line number and order by line number
                    'BASIC files only.
                    For Each sf As SourceFile In m_Source
                        If sf.IncludeInBuild = True Then
                            Select Case sf.FileType
                                Case Constants.eFileType.BasicFile
                                    nLine = GetFirstBASICLineNumber(sf)
                                    ' Files keyed at MAX_LINE_NUMBER are moved to the next free
                                    ' key, so several of them can coexist in their project order.
                                    ' Any other repeated number still collides on Add.
                                    If nLine = MAX_LINE_NUMBER Then
                                        While cBuildOrderBasic.ContainsKey(nLine)
                                            nLine += 1
                                        End While
                                    End If
                                    ' A result of -1 ends the scan and sets bErrorBuildingList.
                                    ' The rest of the build is then skipped, but post-build events
                                    ' still run.
                                    If nLine <> -1 Then
                                        cBuildOrderBasic.Add(nLine, sf.FullName)
                                        szCurrentFile = "Line number " & nLine.ToString & " " & sf.FileName
                                    Else
                                        frmMain.m_Logger.LogOutput("*** Cannot determine build order for BASIC files. Build aborted.", False)
                                        bErrorBuildingList = True
                                        Exit For
                                    End If
                            End Select
                        End If
                    Next
                End If

                ' Sequential files alone do not count as something to build.
                If m_cBuildList.Count = 0 And cBuildOrderBasic.Count = 0 Then
                    'Nothing to build!
                    Call frmMain.m_Logger.LogOutput("*** Nothing to Build ***", False)
                    BuildingProject = False
                    Exit Sub
                End If

                For Each f As SourceFile In m_Source
                    If f.IncludeInBuild = True Then
                        Select Case f.FileType
                            Case Constants.eFileType.SequentialFile
                                'Save SEQUENTIAL data
                                cSEQFiles.Add(f.FullName)
                                Call frmMain.m_Logger.LogOutput("Copied file """ & Path.GetFileName(f.FullName) & """ to disk image """ & m_szD64Name & """", False)
                        End Select
                    End If
                Next

                If bErrorBuildingList = False Then
                    'If things got this far
                    Dim cLineNumbers As List(Of Integer) = cBuildOrderBasic.Keys.ToList
                    cLineNumbers.Sort()
                    cBuildOrder.Clear()
                    For Each szLineNumber As String In cLineNumbers
                        cBuildOrder.Add(cBuildOrderBasic(CInt(szLineNumber)))
                    Next
                    'How we build depends on what we have.
                    'BASIC is only after ASM if we export and there is something
                    'in the list - the label may actually exist elsewhere.

                    If cASMFiles.Count > 0 And cBuildOrder.Count > 0 Then
                        'This is a Mixed project. Let's nag about build order, but once
                        If My.Settings.cfgNagMixedProject = True Then
                            ' When Nag returns False, the setting is cleared and saved, so the
                            ' reminder is not shown again. When it returns True, the setting is
                            ' kept.
                            If MiscFunctions.Nag("This project has BASIC and assembly in the build list. If you are exporting labels from the assembly source, the BASIC source must be after the assembly source.") = True Then
                                My.Settings.cfgNagMixedProject = True
                            Else 'DialogResult.Abort
                                My.Settings.cfgNagMixedProject = False
                            End If
                            My.Settings.Save()

                        End If
                    End If

                    Dim clsPreProcess As cPreProcessor
                    clsPreProcess = New cPreProcessor
                    Dim nCPU As Integer = 0
                    If BatchMode Then
                        'For each file, preprocess, copy and assemble and export labels as appropriate
                        Dim cPrgGen As New cPrgGenerator(cASMFiles, cBuildOrder)
                        Dim szTempAssyFile As String = Location & My.Settings.cfgTempAssyFile

                        Dim cTempBuildFile As New List(Of String)
                        m_nCurrentFileNumber = 1
                        ' Each assembly file is preprocessed and assembled on its own. A True
                        ' result from GeneratePrgFromAssembly ends the loop, so later files are
                        ' not processed.
                        For Each assyFile As String In cASMFiles
                            'We preprocess each file
                            cTempBuildFile.Clear()
                            cTempBuildFile.Add(assyFile)
                            nCPU = clsPreProcess.PreProcessFiles(cTempBuildFile)
                            If cPrgGen.GeneratePrgFromAssembly(True, assyFile, Constants.BuildDestination.ToFile, clsPreProcess.m_bSuperCPU, False) Then
                                Exit For
                            Else
                                m_nCurrentFileNumber += 1
                            End If
                        Next

                        If GenToDisk Then
                            'Copy each file. We don't know what to copy until we know
                            'if a file is "imported" from the assembly source.

                        End If

                        ' Each BASIC file is generated separately, under the program name
                        ' GetPrgName gives it.
                        For Each basicFile As String In cBuildOrder
                            'Copy each file and generate
                            Dim szPrgFileName As String = GetPrgName(basicFile)
                            cPrgGen.GeneratePrgFromBASIC(BuildingProject, basicFile, destination, szPrgFileName)
                        Next

                        'Save SEQUENTIAL files
                        If cSEQFiles.Count > 0 Then
                            Dim prgExist As New CTargetPrg("")
                            For Each szSeq As String In cSEQFiles
                                prgExist.SaveSEQuential(szSeq, frmMain.m_project.D64Name)
                            Next
                        End If

                    Else
                        'Try to figure out which files to assemble/copy/generate.
                        MixedProject = False
                        ' MixedProject is set only when there are both BASIC and assembly files.
                        ' The binary join further down depends on it.
                        If cBuildOrder.Count > 0 And cASMFiles.Count > 0 Then
                            'Build in the order specified, but only if there's BASIC
                            'code in the build list - not if we don't want to export
                            MixedProject = True
                        End If


                        'Save SEQUENTIAL files
                        If cSEQFiles.Count > 0 Then
                            Dim prgExist As New CTargetPrg("")
                            For Each szSeq As String In cSEQFiles
                                prgExist.SaveSEQuential(szSeq, frmMain.m_project.D64Name)
                            Next

                        End If
                        Dim szDestFile As String
                        'Preprocess all files, build from last to first, write the prg.
                        If cASMFiles.Count > 0 Then
                            'preprocess and Generate or just assemble each file.
                            If GlobalProjectFiles = True Then
                                nCPU = clsPreProcess.PreProcessFilesAllGlobal(cASMFiles)
                                Select Case nCPU
                                    Case 0
                                        szDestFile = Location & My.Settings.cfgTempAssyFile
                                        Dim cPrgGen As New cPrgGenerator(cASMFiles, cBuildOrder)
                                        cPrgGen.GeneratePrgFromAssembly(True, szDestFile, destination, clsPreProcess.m_bSuperCPU, False)
                                    Case 4
                                        Call frmMain.m_Logger.LogOutput("*** Build Cancelled ***", True)
                                    Case 5
                                        Call frmMain.m_Logger.LogOutput("*** Nothing to build ***", True)
                                    Case Else
                                        Call frmMain.m_Logger.LogOutput("*** Pre-processor error(s) ***", False)
                                End Select
                                frmMain.ToolStripProgressBar1.Visible = False


                            Else
                                nCPU = clsPreProcess.PreProcessFiles(cASMFiles)
                                Select Case nCPU
                                    Case 0
                                        szDestFile = Location & My.Settings.cfgTempAssyFile
                                        Dim cPrgGen As New cPrgGenerator(cASMFiles, cBuildOrder)
                                        cPrgGen.GeneratePrgFromAssembly(True, szDestFile, destination, clsPreProcess.m_bSuperCPU, False)
                                    Case 4
                                        Call frmMain.m_Logger.LogOutput("*** Build Cancelled ***", True)
                                    Case 5
                                        Call frmMain.m_Logger.LogOutput("*** Nothing to build ***", True)
                                    Case Else
                                        Call frmMain.m_Logger.LogOutput("*** Pre-processor error(s) ***", False)
                                End Select
                                frmMain.ToolStripProgressBar1.Visible = False
                            End If
                        End If

                        If cBuildOrder.Count > 0 Then
                            'Generate the BASIC file
                            'We pass this a fully qualified file name
                            Dim szSrcFile As String = BuildTempBASICFile(cBuildOrder)
                            szSrcFile = Replace(szSrcFile, "\\", "\") 'Delimit the directory to be safe.

                            Dim cPRGGenerator As New cPrgGenerator(cASMFiles, cBuildOrder)

                            cPRGGenerator.GeneratePrgFromBASIC(True, szSrcFile, destination, "")

                            If MixedProject Then
                                'The assembly program is placed immediately AFTER the BASIC program
                                'Join the two binaries

                                'We required back from the assembly at the correct address
                                Dim bytePrg(66000) As Byte
                                Dim bAsm As Byte()
                                Dim bBasic As Byte()

                                Dim bBasicSuccess As Boolean = True
                                Dim bAssemblySuccess As Boolean = True

                                'Do we have both binaries?
                                If File.Exists(Location & My.Settings.cfgBASICObjName) Then
                                    bBasic = File.ReadAllBytes(Location & My.Settings.cfgBASICObjName)
                                Else
                                    bBasicSuccess = False
                                End If

                                If File.Exists(Location & My.Settings.cfgAsmObjName) Then
                                    bAsm = File.ReadAllBytes(Location & My.Settings.cfgAsmObjName)
                                Else
                                    bAssemblySuccess = False
                                End If

                                If (cBuildOrder.Count > 0 And bBasicSuccess = False) Or
                                    (cASMFiles.Count > 0 And bAssemblySuccess = False) Then
                                    'There was a compile error. Tell the user and 
                                    'don't go any further.
                                    frmMain.m_Logger.LogOutput("*** Project build error, can't continue. ***", False)

                                Else
                                    Dim q As Integer = 0


                                    ' The first two bytes of each object are its load address, low
                                    ' byte first. Buffer index i therefore holds address
                                    ' nBasicProgramStart + i - 2.
                                    Dim nBasicProgramStart As Integer = bBasic(0) + (bBasic(1) * 256)

                                    For q = 0 To bBasic.Count - 1
                                        bytePrg(q) = bBasic(q)
                                    Next
                                    Dim nAsmProgramStart As Integer = bAsm(0) + bAsm(1) * 256
                                    For q = 2 To bAsm.Count - 1
                                        ' Assembly byte q (q ≥ 2) goes to index nAsmProgramStart -
                                        ' nBasicProgramStart + q, which maps to its own address
                                        ' nAsmProgramStart + q - 2. For example, BASIC at $0801
                                        ' and assembly at $0900 give an offset of 255, so the
                                        ' first code byte lands at index 257. Any gap between the
                                        ' two programs is left as zeros.
                                        bytePrg(nAsmProgramStart - nBasicProgramStart + q - 0) = bAsm(q)
                                    Next
                                    ' This only warns and does not stop the build. For example,
                                    ' 2049 + 300 = 2349 is past $0900 (2304), so it warns, and the
                                    ' overlapping BASIC bytes have already been overwritten by the
                                    ' assembly above.
                                    If nBasicProgramStart + bBasic.Count > nAsmProgramStart Then
                                        'Program overflow. The BASIC program is too large to not
                                        'overwrite the assembly language.
                                        'Probably an error
                                        frmMain.m_Logger.LogWarning("The end of the BASIC program ($" & (nBasicProgramStart + bBasic.Count).ToString("X4") & ") is after the start of the assembly program ($" & nAsmProgramStart.ToString("X4") & ")", "", -1)
                                    End If

                                    ' The new upper bound is the offset of the assembly plus its
                                    ' length minus one. With an offset of 255 and a 100-byte
                                    ' assembly file, the upper bound is 354 and 355 bytes are
                                    ' written.
                                    ReDim Preserve bytePrg(nAsmProgramStart - nBasicProgramStart + bAsm.Count - 1)

                                    ' The joined image goes to the output folder. The emulator
                                    ' launch below is given the path in the project folder
                                    ' instead.
                                    File.WriteAllBytes(Location & OutputBinDir & "\" & m_szExeName, bytePrg)

                                    If destination = Constants.BuildDestination.ToEmulator Then
                                        MiscFunctions.GenerateAndLaunch(Location & m_szExeName, True)
                                    End If
                                End If

                            End If

                        End If
                    End If

                End If
                ' Post-build events run after every rebuild that reaches this point, including one
                ' where the BASIC build-order scan failed. Whether they run is decided in
                ' RunPostBuildEvents.
                RunPostBuildEvents()

            Else

                If destination = Constants.BuildDestination.ToEmulator Then
                    MiscFunctions.GenerateAndLaunch("", True)
                End If
            End If

            ToolBarConstruction.ShowMainToolStrip(False)
            frmMain.Refresh()
            BuildingProject = False

        Catch ex As ArgumentException
            'Identical key, so line number is appears more than once
            frmMain.m_Logger.LogOutput("*** Files start with same line numbers. ***", False)
            frmMain.m_Logger.LogOutput(szCurrentFile, False)
        Catch ex As Exception
            frmMain.m_Logger.LogOutput("*** Build error: " & ex.Message & " ***", False)
            frmMain.m_Logger.LogOutput(szCurrentFile, False)
        Finally
            ToolBarConstruction.ShowMainToolStrip(False)
            BuildingProject = False
        End Try

    End Sub

End Class
