' Builds a project in batch mode, watches the project folder for edits and answers small project
' queries such as source details, reload and output folders. BuildBatchMode gathers the included
' assembly and BASIC sources and puts them in order, then preprocesses and generates PRG output
' for each file between the pre-build and post-build events. Assembly order comes from the saved
' build list or, when DetermineBuildOrder is 0, from each file's "*=" or "@=" start address. BASIC
' order comes from a table keyed either by a running count or by each file's first line number.
' The watcher sets ProjectNeedsRebuilding, which BuildBatchMode checks before it does any work.
Imports System.IO

Partial Public Class Project
    ''' <summary>
    ''' Sentinel for "no numbered line seen yet". GetFirstBASICLineNumber starts from it and returns
    ''' it unchanged for a file whose lines are all blank or ignored, and GetBASICSourceDetails uses
    ''' it to tell that no number was found.
    ''' </summary>
    Const MAX_LINE_NUMBER = 100000


    ''' <summary>
    ''' Counter used by GetFileBuildOrder only while m_cBuildList is empty, so each call there hands
    ''' out the next number.
    ''' </summary>
    Public m_nBuildOrder As Integer

    Private m_fsw As FileSystemWatcher
    ''' <summary>
    ''' Time of the last accepted change event; OnProjectFilesChanged ignores writes that are not
    ''' later than this.
    ''' </summary>
    Private m_fileReadTime As Date

    ''' <summary>
    ''' Runs a full build only when ProjectNeedsRebuilding is set; otherwise it only launches the
    ''' emulator when that destination is asked for. The steps are: save and run pre-build events,
    ''' filter the build list, resolve paths, order the assembly files, order the BASIC files,
    ''' generate, then run post-build events. Every exit path, including the early Exit Sub
    ''' statements and exceptions, passes through Finally, which hides the toolbar and clears
    ''' BuildingProject.
    ''' </summary>
    Private Sub BuildBatchMode(ByVal destination As Constants.BuildDestination)

        Dim szLastLineNumberFile As String = ""
        Dim bAbortBuild As Boolean

        frmMain.m_szGenerateTo = "" ' Need to clear this here otherwise the generation is messed up.

        Try

            ' Export list, watch list and cancel flag are reset so that state from an earlier
            ' build does not leak into this one.
            frmMain.m_cExportList.Clear()
            frmMain.m_lWatchList.Clear()
            frmMain.m_bCancelBuild = False

            ToolBarConstruction.ShowMainToolStrip(True)
            frmMain.Refresh()

            Dim cAssySourceFiles As List(Of String) = New List(Of String)

            Dim cBASICFiles As List(Of String) = New List(Of String)
            Dim ComparerLineNumberList As List(Of Integer)

            Dim cBASICLineNumberTable As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)

            ' Cleared again in Finally, so it is never left set after any exit from this method.
            BuildingProject = True

            If ProjectNeedsRebuilding = True Then


                If My.Settings.cfgClearOutput = True Then
                    frmMain.m_Logger.ClearOutputLog()
                End If

                frmMain.m_Logger.LogOutput("", False)
                frmMain.m_Logger.LogOutput("", False)
                frmMain.m_Logger.LogOutput("*** Build Started at " & Now.ToShortTimeString & " ***")
                frmMain.m_Logger.ClearErrorLog()

                ' The project is saved before the pre-build events run. A False result from those
                ' events ends the build here, before any source is read.
                SaveProject(True)
                If Not RunPreBuildEvents() Then Exit Sub

                cAssySourceFiles.Clear()
                cBASICFiles.Clear()
                cBASICLineNumberTable.Clear()

                ' With no saved build order, the list is rebuilt from every included file of type
                ' Assembly or KickAssembler. It is then sorted by start address further down.
                If frmMain.m_project.DetermineBuildOrder = 0 Then
                    m_cBuildList.Clear()

                    For Each src As SourceFile In m_Source

                        If src.IncludeInBuild = True And (src.FileType = Constants.sourceFileType.Assembly Or src.FileType = Constants.sourceFileType.KickAssembler) Then
                            m_cBuildList.Add(src.FullName)
                        End If
                    Next
                End If

                ' Keeps only build-list entries that still match an included source, by exact full
                ' name or by suffix. For example, "src\main.asm" matches "C:\proj\src\main.asm".
                ' Doubled backslashes are collapsed first, and entries for removed or excluded
                ' files are dropped.
                Dim cTemp As List(Of String) = New List(Of String)

                cTemp.Clear()
                For Each szFile As String In m_cBuildList
                    szFile = szFile.Replace("\\", "\")
                    For Each src As SourceFile In m_Source
                        If (src.FullName = szFile Or src.FullName.EndsWith(szFile)) And src.IncludeInBuild Then
                            cTemp.Add(szFile)
                            Exit For
                        End If
                    Next
                Next

                m_cBuildList.Clear()
                For Each szFile As String In cTemp
                    m_cBuildList.Add(szFile)
                Next

                ' An entry without a backslash is taken as relative to the project folder, so
                ' "main.asm" becomes m_Location & "\main.asm"; entries with a backslash are used
                ' as they are.
                For Each szFile As String In m_cBuildList
                    If InStr(szFile, "\") > 0 Then
                        cAssySourceFiles.Add(szFile)
                    Else
                        cAssySourceFiles.Add(m_Location & "\" & szFile)
                    End If
                Next

                If frmMain.m_project.DetermineBuildOrder = 0 Then

                    ' We want to determine the build order here using the $s start address 
                    ' of the source files and use that as the build configuration.

                    cAssySourceFiles = CreateBuildListFromSource(cAssySourceFiles)

                End If

                ' m_cBuildList now holds the ordered full paths used for generation.
                m_cBuildList = cAssySourceFiles

                ' Now we have a list of files to build and the order that has been calculated it there was no order in the project file.

                Dim nBASICLineCount = 1

                Dim s As SourceFile

                ' In batch mode, BASIC files are keyed 1, 2, 3 and so on in m_Source order.
                ' Otherwise each file is keyed by its first BASIC line number, so the sort below
                ' follows the numbering in the files.
                If BatchMode = True Then

                    For Each s In m_Source

                        If s.IncludeInBuild = True Then
                            Select Case s.FileType
                                Case Constants.sourceFileType.BASIC
                                    cBASICLineNumberTable.Add(nBASICLineCount, s.FullName)
                                    nBASICLineCount += 1
                            End Select
                        End If
                    Next

                Else

                    Dim nFirstLineNumber As Integer

                    For Each s In m_Source

                        If s.IncludeInBuild = True Then
                            Select Case s.FileType
                                Case Constants.sourceFileType.BASIC
                                    nFirstLineNumber = GetFirstBASICLineNumber(s)
                                    ' Files with no numbered line all return the sentinel, so the
                                    ' key is moved to the next free value. Two such files become
                                    ' 100000 and 100001 and sort after files whose first number is
                                    ' lower.
                                    If nFirstLineNumber = MAX_LINE_NUMBER Then
                                        While cBASICLineNumberTable.ContainsKey(nFirstLineNumber)
                                            nFirstLineNumber += 1
                                        End While
                                    End If
                                    ' -1 means the first counted line of the file does not start
                                    ' with a number, so no order can be derived and generation is
                                    ' skipped.
                                    If nFirstLineNumber <> -1 Then
                                        ' Add throws ArgumentException when two files share a
                                        ' first line number. The catch below reports it with
                                        ' szLastLineNumberFile, which names the last file added
                                        ' before the clash.
                                        cBASICLineNumberTable.Add(nFirstLineNumber, s.FullName)
                                        szLastLineNumberFile = "Line number " & nFirstLineNumber.ToString & " " & s.FileName
                                    Else
                                        frmMain.m_Logger.LogOutput("*** Cannot determine build order for BASIC files. Build aborted.")
                                        bAbortBuild = True
                                        Exit For
                                    End If
                            End Select
                        End If
                    Next
                End If

                ' Returns only when there is neither assembly nor BASIC work; Finally still
                ' restores the toolbar.
                If m_cBuildList.Count = 0 And cBASICLineNumberTable.Count = 0 Then
                    frmMain.m_Logger.LogOutput("*** Nothing to Build ***")
                    BuildingProject = False
                    Exit Sub
                End If

                ' An aborted BASIC ordering skips generation, but RunPostBuildEvents below still
                ' runs because it sits outside this block.
                If bAbortBuild = False Then

                    ComparerLineNumberList = cBASICLineNumberTable.Keys.ToList()
                    ComparerLineNumberList.Sort()

                    cBASICFiles.Clear()

                    For Each ComparerFileName As String In ComparerLineNumberList
                        cBASICFiles.Add(cBASICLineNumberTable(ComparerFileName))
                    Next

                    ' The mixed-build warning is shown only while the setting is on. The Nag
                    ' result is written back and saved at once, so the user's choice lasts beyond
                    ' this build.
                    If cAssySourceFiles.Count > 0 And cBASICFiles.Count > 0 Then

                        ' We are including both BASIC source and asm source in the build
                        ' Need to alert the user about valid symbol export.
                        If My.Settings.cfgNagMixedProject = True Then

                            If MiscFunctions.Nag("This project has BASIC and assembly in the build list. If you are exporting labels from the assembly source, the BASIC source must be after the assembly source.") = True Then
                                My.Settings.cfgNagMixedProject = True
                            Else
                                My.Settings.cfgNagMixedProject = False
                            End If

                            My.Settings.Save()

                        End If
                    End If

                    Dim PreProcessor As New cPreProcessor
                    Dim szTempFileName As String

                    ' pre process all of the files and put them in the correct build order.
                    ' this will allow any conditional build options to work.

                    If BatchMode Then

                        ' Generation happens only in batch mode. Each assembly file is
                        ' preprocessed on its own, as a one-item list, so conditional options
                        ' apply to that file. Its SuperCPU flag is then passed to the generator.
                        Dim cGenerator As New cPrgGenerator(cAssySourceFiles, cBASICFiles)

                        szTempFileName = String.Concat(Location, My.Settings.cfgTempAssyFile)
                        Dim cTempFilePreProcessList As New List(Of String)

                        ' 1-based position of the assembly file being generated, advanced after
                        ' each file that was not cancelled.
                        m_nCurrentFileNumber = 1
                        Dim bUserCanceled As Boolean = False

                        For Each szAssyFile As String In cAssySourceFiles
                            cTempFilePreProcessList.Clear()
                            cTempFilePreProcessList.Add(szAssyFile)

                            PreProcessor.PreProcessFiles(cTempFilePreProcessList)

                            bUserCanceled = cGenerator.GeneratePrgFromAssembly(True, szAssyFile, Constants.BuildDestination.ToFile, PreProcessor.m_bSuperCPU, False)

                            ' A cancel stops the remaining assembly files only; the BASIC loop
                            ' below still runs.
                            If bUserCanceled = True Then ' User canceled
                                Exit For
                            End If

                            m_nCurrentFileNumber += 1

                        Next

                        If GenToDisk = True Then
                        End If

                        For Each szFileName As String In cBASICFiles
                            ' Each BASIC file is generated to its own output file, named by
                            ' GetPrgName, in line-number or batch order.
                            cGenerator.GeneratePrgFromBASIC(BuildingProject, szFileName, Constants.BuildDestination.ToFile, GetPrgName(szFileName))
                        Next

                    End If

                End If 'bAbortBuild = False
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

            frmMain.m_Logger.LogOutput("*** Files start with same line numbers. ***")
            frmMain.m_Logger.LogOutput(szLastLineNumberFile)

        Catch ex As Exception

            frmMain.m_Logger.LogOutput("*** Build error: " & ex.Message & " ***")
            frmMain.m_Logger.LogOutput(szLastLineNumberFile)

        Finally
            ToolBarConstruction.ShowMainToolStrip(False)
            BuildingProject = False

        End Try

    End Sub

    ''' <summary>
    ''' Orders files by their first "*=" or "@=" start address using repeated selection. Each pass
    ''' re-reads every remaining file, picks the one with the lowest address, appends it and removes
    ''' it. For example, files at $C000 and $0801 come out as $0801 first, then $C000. A file with
    ''' no such line keeps address 0 and so is picked early. 70000 is above every valid address (0
    ''' to 65535), so the first file read in a pass is always a candidate.
    ''' </summary>
    Private Function CreateBuildListFromSource(ByVal cBuildList As List(Of String)) As List(Of String)

        Const MAX_START_ADDRESS = 70000

        Dim nStartAddress As Integer
        Dim nCurrentStartAddress As Integer = MAX_START_ADDRESS
        Dim cNewBuildList As New List(Of String)
        Dim szFileName As String = ""
        Dim nFileNameOffset As Integer = 1

        While cBuildList.Count > 0

            nFileNameOffset = 1

            For Each s As String In cBuildList

                Dim szLines() As String = File.ReadAllLines(s)

                nStartAddress = 0

                For Each line As String In szLines

                    ' Spaces and tabs are removed only for this test; GetStartAddress receives the
                    ' original line and strips them itself.
                    Dim szBare As String = line.Replace(" ", "").Replace(vbTab, "")
                    If szBare.StartsWith("*=") Or szBare.StartsWith("@=") Then
                        nStartAddress = GetStartAddress(line)
                        Exit For
                    End If
                Next

                ' An unreadable address (-1) makes this file the choice without lowering the
                ' threshold. A later file with any valid address can therefore still replace it in
                ' the same pass.
                If nStartAddress < 0 Then
                    szFileName = s
                ElseIf nStartAddress < nCurrentStartAddress Then
                    nCurrentStartAddress = nStartAddress
                    szFileName = s
                    nFileNameOffset -= 1
                End If

                nFileNameOffset += 1

            Next

            cNewBuildList.Add(szFileName)
            ' The threshold is reset for the next pass. Remove drops only the first equal path, so
            ' a path listed twice is picked in two passes.
            nCurrentStartAddress = MAX_START_ADDRESS
            cBuildList.Remove(szFileName)

        End While

        CreateBuildListFromSource = cNewBuildList

    End Function


    ''' <summary>
    ''' Joins the BASIC files into one temporary file in the project folder, replacing any old copy.
    ''' Each file is preceded by a "##" line holding its path, and every line ends in CRLF. Returns
    ''' the temporary file's path after collapsing doubled backslashes.
    ''' </summary>
    Private Function BuildTempBASICFile(ByVal cBASICBuildList As List(Of String)) As String

        Dim szTempBASICFile As String = m_Location & "\" & My.Settings.cfgTempBASICFile
        szTempBASICFile = Replace(szTempBASICFile, "\\", "\")

        If IO.File.Exists(szTempBASICFile) Then
            IO.File.Delete(szTempBASICFile)
        End If

        Dim cTempBuilder As New System.Text.StringBuilder

        For Each s As String In cBASICBuildList

            cTempBuilder.Append("##" & s & vbCrLf)

            Dim szLines() As String = File.ReadAllLines(s)
            For Each szLine As String In szLines
                cTempBuilder.Append(szLine & vbCrLf)
            Next
        Next

        Dim cStreamOut As New StreamWriter(szTempBASICFile)
        cStreamOut.Write(cTempBuilder)
        cStreamOut.Close()
        BuildTempBASICFile = szTempBASICFile

    End Function

    ''' <summary>
    ''' Same joining as BuildTempBASICFile, but for a Collection of assembly paths and without
    ''' collapsing doubled backslashes.
    ''' </summary>
    Private Function BuildTempAssyFile(ByVal cAssyBuildList As Collection) As String

        Dim szTempAssyFile As String = m_Location & "\" & My.Settings.cfgTempAssyFile

        If IO.File.Exists(szTempAssyFile) Then
            IO.File.Delete(szTempAssyFile)
        End If

        Dim cTempBuilder As New Text.StringBuilder

        For Each s As String In cAssyBuildList

            cTempBuilder.Append("##" & s & vbCrLf)

            Dim szLines() As String = File.ReadAllLines(s)
            For Each szLine As String In szLines
                cTempBuilder.Append(szLine & vbCrLf)
            Next
        Next

        Dim cStreamOut As New StreamWriter(szTempAssyFile)
        cStreamOut.Write(cTempBuilder)
        cStreamOut.Close()
        BuildTempAssyFile = szTempAssyFile

    End Function


    ''' <summary>
    ''' Returns six semicolon-separated fields: included flag, build order, full name, start
    ''' address, "---" and PRG name. Only the first "*=" or "@=" line counts. The address is shown
    ''' as "$" plus at least two hex digits, so 2049 gives "$801". Here only spaces are stripped for
    ''' the test, not tabs.
    ''' </summary>
    Private Function GetAssemblySourceDetails(ByVal oSource As SourceFile, ByVal szSource() As String) As String

        Dim nStartAddress As Integer = -1
        Dim szDetails As String = ""
        Dim szTempLine As String = ""

        For Each s As String In szSource

            szTempLine = s.Replace(" ", "")

            If szTempLine.StartsWith("*=") Or szTempLine.StartsWith("@=") Then
                nStartAddress = GetStartAddress(s)
                If nStartAddress >= 0 Then
                    szDetails = String.Format("{0};{1};{2};{3};{4};{5}", oSource.IncludeInBuild, GetFileBuildOrder(oSource.FileName), oSource.FullName, "$" & nStartAddress.ToString("X2"), "---", oSource.PrgName)
                Else
                    szDetails = String.Format("{0};{1};{2};{3};{4};{5}", oSource.IncludeInBuild, GetFileBuildOrder(oSource.FileName), oSource.FullName, "---", "---", oSource.PrgName)
                End If

                Exit For

            End If

        Next

        ' No directive line was found, so the address field is "---".
        If nStartAddress = -1 Then
            szDetails = String.Format("{0};{1};{2};{3};{4};{5}", oSource.IncludeInBuild, GetFileBuildOrder(oSource.FileName), oSource.FullName, "---", "---", oSource.PrgName)
        End If

        GetAssemblySourceDetails = szDetails

    End Function


    ''' <summary>
    ''' Returns the 1-based position of the file in m_cBuildList, comparing only file names and
    ''' ignoring case. With [a.asm, b.asm], "B.ASM" gives 2, and a name that is not listed gives
    ''' Count + 1, here 3. With an empty list, each call returns the next value of m_nBuildOrder.
    ''' </summary>
    Private Function GetFileBuildOrder(ByVal FileName As String) As Integer

        Dim nFileOrder As Integer = 1

        Dim szFileName As String = My.Computer.FileSystem.GetName(FileName).ToLower

        If m_cBuildList.Count = 0 Then
            m_nBuildOrder += 1
            GetFileBuildOrder = m_nBuildOrder
            Exit Function
        End If

        For Each sz As String In m_cBuildList

            Dim sz2 As String = My.Computer.FileSystem.GetName(sz).ToLower
            If szFileName = sz2 Then
                GetFileBuildOrder = nFileOrder
                Exit Function
            End If

            nFileOrder += 1
        Next

        GetFileBuildOrder = nFileOrder
    End Function


    ''' <summary>
    ''' SEQ files have no build order, address or line range, so only the included flag, full name
    ''' and PRG name are filled in.
    ''' </summary>
    Private Function GetSEQSourceDetails(ByVal oSource As SourceFile) As String

        Dim szDetails As String = String.Format("{0};{1};{2};{3};{4};{5}", oSource.IncludeInBuild, "---", oSource.FullName, "---", "---", oSource.PrgName)

        GetSEQSourceDetails = szDetails

    End Function


    Private Function GetBASICSourceDetails(ByVal oSource As SourceFile, ByVal szSource() As String) As String

        Dim nHighestLineNumber As Integer = -1
        Dim nTempLine As Integer = MAX_LINE_NUMBER

        frmMain.m_Logger.LogOutput("GetBASICSourceDetails:" & oSource.FullName)

        Dim szDetails As String

        For Each s As String In szSource

            If Trim(s) <> "" Then

                Dim szT As String = s.ToLower
                If szT.StartsWith("!-") Or szT.StartsWith("GenerateTo", StringComparison.CurrentCultureIgnoreCase) Or szT.StartsWith("loadaddress", StringComparison.CurrentCultureIgnoreCase) Or szT.StartsWith("todo", StringComparison.CurrentCultureIgnoreCase) Or szT.StartsWith("#region", StringComparison.CurrentCultureIgnoreCase) Or szT.StartsWith("#endregion", StringComparison.CurrentCultureIgnoreCase) Then
                    ' Ignore comments and contol strings.
                Else

                    Dim i As Integer = 0
                    Dim szRemText As String = Trim(s)

                    ' Counts the leading characters that IsNumeric accepts; for "120 GOTO 10", i
                    ' ends at 3 and the number read is 120.
                    While IsNumeric(szRemText(i))
                        i += 1
                        If i = szRemText.Length Then
                            Exit While
                        End If
                    End While

                    If i = 0 Then
                        Exit For
                    End If

                    Dim a As String = Left(szRemText, i)
                    Dim nLineNumber As Integer = Convert.ToUInt32(a)

                    If nLineNumber < nTempLine Then
                        nTempLine = nLineNumber
                    End If

                    If nLineNumber > nHighestLineNumber Then
                        nHighestLineNumber = nLineNumber
                    End If

                End If

            End If

        Next

        szDetails = ""
        If nHighestLineNumber = -1 And nTempLine = MAX_LINE_NUMBER Then
            szDetails = String.Format("{0};{1};{2};{3};{4};{5}", oSource.IncludeInBuild, "---", oSource.FullName, "---", "---", oSource.PrgName)
        Else
            szDetails = String.Format("{0};{1};{2};{3};{4};{5}", oSource.IncludeInBuild, "---", oSource.FullName, nTempLine.ToString, nHighestLineNumber.ToString, oSource.PrgName)
        End If

        GetBASICSourceDetails = szDetails

    End Function


    ''' <summary>
    ''' Reads the file from disk and returns the number of its first counted line, using the same
    ''' skip rules as GetBASICSourceDetails. Both branches below exit, so lines "20 X" then "10 Y"
    ''' give 20, not 10. It returns -1 if that first counted line lacks a leading number, and
    ''' MAX_LINE_NUMBER if there is no counted line at all.
    ''' </summary>
    Private Function GetFirstBASICLineNumber(ByVal oSource As SourceFile) As Integer

        Dim nLowestLineNumber As Integer = MAX_LINE_NUMBER
        Dim szSource() As String = File.ReadAllLines(oSource.FullName)

        For Each s As String In szSource

            If Trim(s) <> "" Then

                Dim szT As String = s.ToLower
                If szT.StartsWith("!-") Or szT.StartsWith("GenerateTo", StringComparison.CurrentCultureIgnoreCase) Or szT.StartsWith("loadaddress", StringComparison.CurrentCultureIgnoreCase) Or szT.StartsWith("todo", StringComparison.CurrentCultureIgnoreCase) Or szT.StartsWith("#region", StringComparison.CurrentCultureIgnoreCase) Or szT.StartsWith("#endregion", StringComparison.CurrentCultureIgnoreCase) Then
                    ' Ignore comments and contol strings.
                Else

                    Dim i As Integer = 0
                    Dim szRemText As String = Trim(s)

                    While IsNumeric(szRemText(i))
                        i += 1
                        If i = szRemText.Length Then
                            Exit While
                        End If
                    End While

                    If i = 0 Then
                        nLowestLineNumber = -1
                        Exit For
                    End If

                    Dim a As String = Left(szRemText, i)
                    Dim nLineNumber As Integer = Convert.ToUInt32(a)

                    If nLineNumber < nLowestLineNumber Then
                        nLowestLineNumber = nLineNumber
                        Exit For
                    Else
                        ' we have found the first file so exit for
                        Exit For
                    End If
                End If

            End If

        Next

        GetFirstBASICLineNumber = nLowestLineNumber

    End Function


    ''' <summary>
    ''' Parses "*=" or "@=" lines. Spaces and tabs are stripped and anything from ";" on is dropped.
    ''' The value after "=" is read as hex when it starts with "$" and as decimal otherwise. Any
    ''' value outside 0 to 65535, or any parse failure, returns -1.
    ''' </summary>
    Private Function GetStartAddress(ByVal szLine As String) As Integer

        Try

            Dim nStartAddress As Integer
            Dim szTemp As String = Trim(szLine)
            szTemp = Replace(szTemp, " ", "")
            szTemp = Replace(szTemp, vbTab, "")

            Dim i As Integer = InStr(szTemp, ";")
            If i > 0 Then
                szTemp = Trim(Left(szTemp, i - 1))
            End If

            i = InStr(szTemp, "*")
            If i = 0 Then
                i = InStr(szTemp, "@")
            End If

            ' InStr is 1-based while the indexer is 0-based, so szTemp(i + 1) is the character
            ' after "=". For "*=$0801", i is 1, szTemp(2) is "$", and Right takes 7 - 1 - 2 = 4
            ' characters, "0801", giving 2049. For "*=2049", Right takes 6 - 1 - 1 = 4 characters.
            If szTemp(i + 1) = "$" Then
                nStartAddress = Convert.ToInt32(Right(szTemp, Len(szTemp) - i - 2), 16)
            Else
                nStartAddress = Right(szTemp, Len(szTemp) - i - 1)
            End If

            If nStartAddress < 0 Or nStartAddress > 65535 Then
                GetStartAddress = -1
            Else
                GetStartAddress = nStartAddress
            End If

        Catch ex As Exception
            GetStartAddress = -1
        End Try

    End Function

    Public Function CheckForAsmAndBasicSource()

        Dim bResult As Boolean = False
        Dim bAsmSourceIncluded = False
        Dim bBasicSourceIncluded = False

        For Each s As SourceFile In m_Source
            If s.IncludeInBuild = True Then
                ' Assembly, KickAssembler and Assembly65816 count as assembly, and BASIC and PBASIC
                ' as BASIC. The result is True, with an error shown, only when both kinds are included.
                If s.FileType = Constants.sourceFileType.Assembly Or s.FileType = Constants.sourceFileType.KickAssembler Or s.FileType = Constants.sourceFileType.Assembly65816 Then
                    bAsmSourceIncluded = True
                End If

                If s.FileType = Constants.sourceFileType.BASIC Or s.FileType = Constants.sourceFileType.PBASIC Then
                    bBasicSourceIncluded = True
                End If

            End If
        Next

        If bAsmSourceIncluded = True And bBasicSourceIncluded = True Then

            MessageBox.Show("A project cannot have Assembly and BASIC source included in the build.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bResult = True

        End If

        CheckForAsmAndBasicSource = bResult

    End Function

    ''' <summary>
    ''' Watches the project folder for last-write changes to any file in it. Errors while creating
    ''' the watcher are swallowed, so in that case no change events arrive and the rebuild flags are
    ''' not set by edits.
    ''' </summary>
    Private Sub CreateProjectWatcher()

        Try
            m_fsw = New FileSystemWatcher(m_Location & "\")

            m_fsw.NotifyFilter = IO.NotifyFilters.LastWrite

            AddHandler m_fsw.Changed, AddressOf OnProjectFilesChanged
            AddHandler m_fsw.Error, AddressOf OnProjectFilesChangedError

            m_fsw.EnableRaisingEvents = True

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A change counts only when the file's last write time is later than m_fileReadTime. That time
    ''' is then set to now, so a second event for the same write is ignored. Project files and
    ''' generated outputs (.TMP, .DMP, .DBG, .CRT, .EXE) advance the time but never mark the project
    ''' for rebuilding.
    ''' </summary>
    Private Sub OnProjectFilesChanged(ByVal source As Object, ByVal e As IO.FileSystemEventArgs)


        Dim szFileExt As String = IO.Path.GetExtension(e.FullPath).ToUpper()
        Dim nFileTicks As Long = IO.File.GetLastWriteTime(e.FullPath).Subtract(m_fileReadTime).Ticks

        If nFileTicks > 0 Then

            ' This is a wierd bug but changes are written twice to the system (OS bug?)
            ' We just filter it out here and can mask the secondary hit. (may not work for all cases!)

            If szFileExt <> ".CBMPRJ" And szFileExt <> ".TMP" And szFileExt <> ".DMP" And szFileExt <> ".DBG" And szFileExt <> ".CRT" And szFileExt <> ".EXE" Then
                ProjectNeedsRebuilding = True
                m_bForceRebuild = True
            End If

            m_fileReadTime = Date.Now
        End If

    End Sub


    ''' <summary>
    ''' Reports the error and stops further events; nothing here turns the watcher back on.
    ''' </summary>
    Private Sub OnProjectFilesChangedError(ByVal source As Object, ByVal e As IO.ErrorEventArgs)

        MessageBox.Show("The file system watcher has detected an error")
        m_fsw.EnableRaisingEvents = False

    End Sub

    Private Function GetAppVersion() As String

        Dim szTitle As String

        ' Will run within iland or in released product
        If My.Application.Info.Title <> "" Then
            szTitle = My.Settings.cfgAppTitle
        Else
            szTitle = Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Dim szAppVersion As String = szTitle & " " & My.Settings.cfgAppVersion
        If My.Settings.cfgAppBeta = True Then
            Dim ver As String() = Application.ProductVersion.Split(".")
            szAppVersion += " BETA " & ver(3)
        End If

        GetAppVersion = szAppVersion

    End Function

    ''' <summary>
    ''' The project file path joins Location and Name with no separator added. The tree, IDE and
    ''' toolbar are refreshed only when Load succeeds, after CloseProject has already run.
    ''' </summary>
    Public Sub Reload()
        Dim szPrjFileName As String = Me.Location & Me.Name & ".cbmprj"
        CloseProject(False)
        If Load(szPrjFileName) Then
            ShowInProjectTree()
            ShowInMainIDE()
            LoadingProject = False
            ToolBarConstruction.ShowMainToolStrip(False)
            MiscFunctions.UpdateGUI(True)
            MiscFunctions.UpdateGUIBasedOnActiveFile()
        End If
    End Sub

    ''' <summary>
    ''' Updates only the first source whose full name matches. FileName becomes the new path with
    ''' the first m_Location.Length characters removed, so with location "C:\p" and new path
    ''' "C:\p\src\a.asm" it becomes "\src\a.asm".
    ''' </summary>
    Public Sub UpdateSourceFileLocation(ByVal szOldFile As String, ByVal szNewFile As String)

        For Each s As SourceFile In m_Source
            If s.FullName = szOldFile Then
                s.FullName = szNewFile
                ' Now we have updated full path we need to update the 
                ' local file path.
                Dim szRelativeFolder As String = szNewFile.Remove(0, m_Location.Length)
                s.FileName = szRelativeFolder
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Resolves the output folder and also stores it in OutputBinDir. An empty or relative value
    ''' becomes Location. A drive path under Location becomes relative, so "C:\proj\bin" with
    ''' Location "C:\proj\" gives "bin". Any other drive path is kept as it is.
    ''' </summary>
    Public Function GetProjectOutputDirectory(ByVal szOutputDir As String) As String

        Dim szRelativeOutput As String = ""

        If szOutputDir = "" Then
            szRelativeOutput = Me.Location
        Else

            ' An absolute path under Location loses the Location prefix, and any other absolute
            ' path is kept. A non-empty relative path is replaced by Location.
            If szOutputDir.Contains(":\") = True Then
                ' This project was last built on a different machine
                If szOutputDir.StartsWith(Me.Location, StringComparison.OrdinalIgnoreCase) Then
                    szRelativeOutput = szOutputDir.Remove(0, Me.Location.Length)
                Else
                    szRelativeOutput = szOutputDir
                End If
            Else
                szRelativeOutput = Me.Location
            End If

        End If

        OutputBinDir = szRelativeOutput

        GetProjectOutputDirectory = szRelativeOutput

    End Function

End Class
