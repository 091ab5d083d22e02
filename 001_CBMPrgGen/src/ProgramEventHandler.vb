Option Explicit On

Imports System.IO

''' <summary>
''' Builds the file being edited (the Build, Program menu and its tool strip buttons, and the
''' MAKE and LAUNCH console commands), and the tools that work on the program it builds.
''' </summary>
Module ProgramEventHandler

    Public Sub GeneratePrgToFile()
        GenerateCurrentFile(Constants.BuildDestination.ToFile)
    End Sub

    Public Sub GenerateAndLoad()
        GenerateCurrentFile(Constants.BuildDestination.ToEmulator)
    End Sub

    Public Sub GenerateToMemory()
        GenerateCurrentFile(Constants.BuildDestination.ToMemory)
    End Sub

    Public Sub GenerateP00()
        GenerateCurrentFile(Constants.BuildDestination.ToP00)
    End Sub

    Public Sub GenerateToDebugger()
        GenerateCurrentFile(Constants.BuildDestination.ToDebugger)
    End Sub

    ''' <summary>
    ''' Saves the file being edited and builds it alone: BASIC is tokenised (pBASIC once made into
    ''' BASIC), assembly is pre-processed and assembled. Other kinds of file are not built.
    ''' </summary>
    Private Sub GenerateCurrentFile(ByVal destination As Constants.BuildDestination)

        Dim frm As frmProgram = frmMain.m_project.CurrentSource
        If frm Is Nothing Then Exit Sub

        FileEventHandler.SaveFile(frm)
        Dim szFile As String = frm.Fullname
        If szFile = "" Then Exit Sub

        ' Nothing from an earlier build carries over.
        frmMain.m_szGenerateTo = ""
        frmMain.m_cExportList.Clear()
        frmMain.m_lWatchList.Clear()
        frmMain.m_szFileBuildList.Clear()
        frmMain.m_bCancelBuild = False
        frmMain.m_project.BuildingProject = False

        If My.Settings.cfgClearOutput = True Then
            frmMain.m_Logger.ClearOutputLog()
        End If
        frmMain.m_Logger.LogOutput("", False)
        frmMain.m_Logger.LogOutput("*** Build of " & Path.GetFileName(szFile) & " started at " & Now.ToShortTimeString & " ***", False)
        frmMain.m_Logger.ClearErrorLog()

        ToolBarConstruction.ShowMainToolStrip(True)
        frmMain.Refresh()

        Dim cFiles As New List(Of String)
        cFiles.Add(szFile)
        frmMain.m_szFileBuildList.Add(szFile)

        Try
            Select Case frm.SourceType
                Case Constants.sourceFileType.BASIC, Constants.sourceFileType.PBASIC
                    ' pBASIC is built from the numbered BASIC made from it.
                    Dim szBASIC As String = If(frm.SourceType = Constants.sourceFileType.PBASIC, PBasicEventHandler.GenerateBASIC(frm), szFile)
                    Dim cPrgGen As New cPrgGenerator(New List(Of String), cFiles)
                    If szBASIC <> "" Then cPrgGen.GeneratePrgFromBASIC(False, szBASIC, destination, frmMain.m_project.GetPrgName(szFile))

                Case Constants.sourceFileType.Assembly, Constants.sourceFileType.Assembly65816, Constants.sourceFileType.KickAssembler
                    Dim clsPreProcess As New cPreProcessor
                    ' 0 goes on to assemble, 4 means cancelled, 5 nothing to build, anything else is
                    ' a pre-processor error (as in the project build).
                    Select Case clsPreProcess.PreProcessFiles(cFiles)
                        Case 0
                            Dim cPrgGen As New cPrgGenerator(cFiles, New List(Of String))
                            cPrgGen.GeneratePrgFromAssembly(False, frmMain.m_project.Location & My.Settings.cfgTempAssyFile, destination, clsPreProcess.m_bSuperCPU, False)
                        Case 4
                            frmMain.m_Logger.LogOutput("*** Build Cancelled ***", True)
                        Case 5
                            frmMain.m_Logger.LogOutput("*** Nothing to build ***", True)
                        Case Else
                            frmMain.m_Logger.LogOutput("*** Pre-processor error(s) ***", False)
                    End Select

                Case Else
                    frmMain.m_Logger.LogOutput("*** Only BASIC and assembly files can be built ***", False)
            End Select
        Catch ex As Exception
            frmMain.m_Logger.LogOutput("*** Build error: " & ex.Message & " ***", False)
        End Try

        frmMain.ToolStripProgressBar1.Visible = False
        ToolBarConstruction.ShowMainToolStrip(False)
        frmMain.Refresh()

    End Sub

    ''' <summary>
    ''' Removes what the builds left in the project folder (the temporary sources and object files,
    ''' the project's program), so the next build starts afresh.
    ''' </summary>
    Public Sub Clean()
        With frmMain.m_project
            Dim aszFiles As New List(Of String) From {
                .Location & My.Settings.cfgTempAssyFile,
                .Location & My.Settings.cfgTempBASICFile,
                .Location & My.Settings.cfgAsmObjName,
                .Location & My.Settings.cfgBASICObjName,
                .Location & "asminfo.txt"}
            If .ExeName <> "" Then
                aszFiles.Add(.Location & .ExeName)
                aszFiles.Add(MiscFunctions.GetOutputPrgName(.ExeName))
            End If
            frmMain.m_Logger.LogOutput("", False)
            For Each szFile As String In aszFiles.Distinct
                If File.Exists(szFile) Then
                    Try
                        File.Delete(szFile)
                        frmMain.m_Logger.LogOutput("Deleted " & szFile, False)
                    Catch ex As Exception
                        frmMain.m_Logger.LogOutput("Can't delete " & szFile & ": " & ex.Message, False)
                    End Try
                End If
            Next
            .ProjectNeedsRebuilding = True
            frmMain.m_Logger.LogOutput("*** Clean finished ***", False)
        End With
    End Sub

    ''' <summary>
    ''' The program last built from the file being edited, read back from its .prg: the load
    ''' address from the first two bytes, then the code. Nothing when there is no such file.
    ''' </summary>
    Public Function LoadBuiltPrg() As cPrg
        Dim szPrg As String = MiscFunctions.GetAutoPrgName
        If Not File.Exists(szPrg) Then
            MessageBox.Show("Build the program first.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End If
        Dim abyPrg() As Byte = File.ReadAllBytes(szPrg)
        If abyPrg.Length < 2 Then Return Nothing
        Dim oPrg As New cPrg(abyPrg(0) + abyPrg(1) * 256)
        oPrg.m_szFilename = szPrg
        For nIdx As Integer = 2 To abyPrg.Length - 1
            oPrg.AddByte(abyPrg(nIdx))
        Next
        Return oPrg
    End Function

    ''' <summary>
    ''' Shows where the built program lies in memory.
    ''' </summary>
    Public Sub ShowProgramStats()
        Dim oPrg As cPrg = LoadBuiltPrg()
        If oPrg Is Nothing Then Exit Sub
        Dim dlg As New dlgProgStats
        dlg.m_nStartAddress = oPrg.m_nStartAddress
        dlg.m_nEndAddress = oPrg.m_nStartAddress + oPrg.m_nSize
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' A BASIC program that loads the built machine code: the loader preview, then the loader
    ''' dialog for the program.
    ''' </summary>
    Public Sub GenerateBASICLoader()
        GeneratePrgToFile()
        Dim oPrg As cPrg = LoadBuiltPrg()
        If oPrg Is Nothing Then Exit Sub
        Dim cPrograms As New Collection
        cPrograms.Add(oPrg)
        Dim frm As New dlgBASICLoaderPreview
        If frm.ShowDialog = DialogResult.OK Then
            Dim frmB As New dlgBASICLoader(cPrograms)
            frmB.Show()
        End If
    End Sub

    ''' <summary>
    ''' Puts a one line BASIC program, "SYS (address)", in front of the assembly source being
    ''' edited, so the assembled program starts with RUN. The machine code follows the line.
    ''' </summary>
    Public Sub GenerateSYSCall()
        Dim frm As frmProgram = frmMain.m_project.CurrentSource
        If frm Is Nothing Then Exit Sub

        Dim nStart As Integer = frmMain.m_project.StartAddress
        Dim nLine As Integer = My.Settings.cfgSysLineNumber
        ' The code starts after the line and the two zero bytes that end the program; the number
        ' of digits of its address is part of the line's length.
        Dim nDigits As Integer = 1
        Dim nSys As Integer = nStart + 11 + nDigits
        Do While nSys.ToString.Length <> nDigits
            nDigits = nSys.ToString.Length
            nSys = nStart + 11 + nDigits
        Loop
        Dim nLink As Integer = nSys - 2

        Dim lBytes As New List(Of Integer) From {nLink And &HFF, nLink >> 8, nLine And &HFF, nLine >> 8, &H9E, &H20, &H28}
        For Each c As Char In nSys.ToString
            lBytes.Add(AscW(c))
        Next
        lBytes.AddRange({&H29, 0, 0, 0})

        Dim bKick As Boolean = frm.SourceType = Constants.sourceFileType.KickAssembler
        Dim szComment As String = If(bKick, "// ", "; ")
        Dim szByte As String = If(bKick, ".byte", "BYTE")
        Dim sb As New System.Text.StringBuilder
        If My.Settings.cfgSysComment <> "" Then sb.AppendLine(szComment & My.Settings.cfgSysComment)
        sb.AppendLine(szComment & nLine.ToString & " SYS (" & nSys.ToString & ")")
        sb.AppendLine("*=$" & nStart.ToString("X4"))
        sb.AppendLine(vbTab & szByte & vbTab & String.Join(", ", lBytes.Select(Function(n) "$" & n.ToString("X2"))))
        sb.AppendLine("*=$" & nSys.ToString("X4"))

        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = frm.FastColoredTextBox1
        fctb.Selection.Start = New FastColoredTextBoxNS.Place(0, 0)
        fctb.InsertText(sb.ToString)
    End Sub

End Module
