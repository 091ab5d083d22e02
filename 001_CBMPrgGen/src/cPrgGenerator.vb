Imports System.IO
Imports System.Xml

''' <summary>
''' Makes programs from the sources of a build: BASIC is tokenised for the project's target,
''' assembly is assembled by the 6502/6510 or the 65816 assembler (or Kick Assembler in a Kick
''' project), and the result is written as a .prg with its load address and taken on to the
''' emulator, the debugger, memory or the disk image as the build asks.
''' </summary>
Public Class cPrgGenerator

    ' The assembly and BASIC files of the build, in build order
    Private m_cAsmFiles As List(Of String)
    Private m_cBASICFiles As List(Of String)

    Public Sub New(ByVal cAsmFiles As List(Of String), ByVal cBASICFiles As List(Of String))
        m_cAsmFiles = cAsmFiles
        m_cBASICFiles = cBASICFiles
    End Sub

#Region "Assembly"

    ''' <summary>
    ''' Assembles szFile, or the pre-processor's temporary file made from it when there is one, with
    ''' the 65816 assembler when bSuperCPU is set and the 6502/6510 one otherwise. bFragment marks
    ''' the assembly of part of a file, whose error lines count from the part's first line. Returns
    ''' True when the build was cancelled.
    ''' </summary>
    Public Function GeneratePrgFromAssembly(ByVal bBuildingProject As Boolean, ByVal szFile As String, ByVal destination As Constants.BuildDestination,
                                            ByVal bSuperCPU As Boolean, ByVal bFragment As Boolean) As Boolean
        Dim szSource As String = frmMain.m_project.Location & My.Settings.cfgTempAssyFile
        Dim nErrors As Integer
        Dim cPrograms As Collection
        Dim bIncludeStartAddress As Boolean
        Dim nOverrideStart As Integer
        Dim nOverrideEnd As Integer
        Dim lLabels As List(Of cLabel)
        Dim lTransitions As List(Of cLongAITrans) = Nothing
        Dim szPrgName As String

        If frmMain.m_project.UsingKick Then
            Return AssembleWithKick(bBuildingProject, szFile)
        End If

        If Not File.Exists(szSource) Then szSource = szFile

        frmMain.m_bAssemblingFragment = bFragment
        frmMain.m_szGenerateTo = ""
        ' A batch build assembles each file alone, so it takes that file's breakpoints.
        If bBuildingProject And Not frmMain.m_project.BatchMode Then
            frmMain.m_cBreakpoints = frmMain.m_project.GetBreakPoints()
        ElseIf m_cAsmFiles.Count > 0 Then
            frmMain.m_cBreakpoints = frmMain.m_project.GetBreakPoints(If(bBuildingProject, szFile, m_cAsmFiles(0)))
        End If

        ' The temporary file is named by the sources it was made from.
        Dim szName As String = Path.GetFileName(szFile)
        If String.Equals(szFile, frmMain.m_project.Location & My.Settings.cfgTempAssyFile, StringComparison.OrdinalIgnoreCase) AndAlso m_cAsmFiles.Count > 0 Then
            szName = String.Join(", ", m_cAsmFiles.Select(Function(s) Path.GetFileName(s)))
        End If

        frmMain.m_Logger.LogOutput("Assembling " & szName & If(bSuperCPU, " (65816)", ""), False)

        If bSuperCPU Then
            Dim oAssembler As New Assembler65816
            nErrors = oAssembler.Assemble(szSource, bBuildingProject)
            cPrograms = oAssembler.Programs
            bIncludeStartAddress = oAssembler.IncludeStartAddress
            nOverrideStart = oAssembler.m_nOverrideStartAddress
            nOverrideEnd = oAssembler.m_nOverrideEndAddress
            lLabels = oAssembler.Labels
            lTransitions = oAssembler.LongAITransitions
            szPrgName = oAssembler.PrgName
        Else
            Dim oAssembler As New cAssembler
            nErrors = oAssembler.Assemble(szSource, bBuildingProject)
            cPrograms = oAssembler.Programs
            bIncludeStartAddress = oAssembler.IncludeStartAddress
            nOverrideStart = oAssembler.m_nOverrideStartAddress
            nOverrideEnd = oAssembler.m_nOverrideEndAddress
            lLabels = oAssembler.Labels
            szPrgName = oAssembler.PrgName
        End If

        frmMain.m_bAssemblingFragment = False

        ' A failed build leaves no object file behind, so a mixed project cannot join an old one.
        If nErrors <> 0 Then
            If bBuildingProject And File.Exists(frmMain.m_project.Location & My.Settings.cfgAsmObjName) Then
                File.Delete(frmMain.m_project.Location & My.Settings.cfgAsmObjName)
            End If
            If nErrors = -1 Then
                frmMain.m_Logger.LogOutput("*** Build Cancelled ***", True)
                Return True
            End If
            frmMain.m_Logger.LogOutput("*** " & nErrors.ToString & " error(s) in " & szName & " ***", True)
            Return False
        End If

        If cPrograms.Count = 0 Then
            frmMain.m_Logger.LogOutput("*** Nothing to build ***", True)
            Return False
        End If

        For Each oPrg As cPrg In cPrograms
            frmMain.m_Logger.LogOutput("$" & oPrg.m_nStartAddress.ToString("X4") & " - $" & (oPrg.m_nStartAddress + oPrg.m_nSize - 1).ToString("X4") &
                                       " (" & oPrg.m_nSize.ToString & " bytes)", False)
        Next

        Dim nLoadAddress As Integer
        Dim byImage() As Byte = GetProgramImage(cPrograms, nOverrideStart, nOverrideEnd, nLoadAddress)

        ' The program's name: the GenerateTo directive's, else the one the build gives it.
        Dim szPrg As String
        If frmMain.m_szGenerateTo <> "" Then
            szPrg = MiscFunctions.GetProjectPath(frmMain.m_szGenerateTo)
        Else
            szPrg = GetBuildPrgName(bBuildingProject, szFile, szPrgName, My.Settings.cfgAsmObjName)
        End If

        SaveProgram(byImage, nLoadAddress, bIncludeStartAddress, szPrg, destination, bBuildingProject, bSuperCPU, lLabels, lTransitions)

        Return False
    End Function

    ''' <summary>
    ''' A Kick Assembler project assembles its sources with Kick Assembler, which writes the program
    ''' where its configuration says.
    ''' </summary>
    Private Function AssembleWithKick(ByVal bBuildingProject As Boolean, ByVal szFile As String) As Boolean
        Dim oKick As New cKickAssembler

        If Not oKick.Initialise() Then Return False

        For Each szAsmFile As String In If(bBuildingProject And Not frmMain.m_project.BatchMode, m_cAsmFiles, New List(Of String) From {If(bBuildingProject, szFile, m_cAsmFiles(0))})
            If frmMain.m_bCancelBuild Then
                frmMain.m_Logger.LogOutput("*** Build Cancelled ***", True)
                Return True
            End If
            frmMain.m_Logger.LogOutput("Assembling " & Path.GetFileName(szAsmFile) & " (Kick Assembler)", False)
            oKick.Assemble(szAsmFile)
            If Not oKick.AssemblySuccess Then
                frmMain.m_Logger.LogOutput("*** Errors in " & Path.GetFileName(szAsmFile) & " ***", True)
                Return False
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' The programs of an assembly as one block of memory, from the lowest start address to the
    ''' highest end; gaps hold the project's padding byte. A saveblock range (nOverrideStart to
    ''' nOverrideEnd, both included) limits the block. nLoadAddress gets the block's address.
    ''' </summary>
    Private Function GetProgramImage(ByVal cPrograms As Collection, ByVal nOverrideStart As Integer, ByVal nOverrideEnd As Integer, ByRef nLoadAddress As Integer) As Byte()
        Dim nStart As Integer = Integer.MaxValue
        Dim nEnd As Integer = 0

        For Each oPrg As cPrg In cPrograms
            nStart = Math.Min(nStart, oPrg.m_nStartAddress)
            nEnd = Math.Max(nEnd, oPrg.m_nStartAddress + oPrg.m_nSize)
        Next

        If nOverrideEnd > nOverrideStart Then
            nStart = nOverrideStart
            nEnd = nOverrideEnd + 1
        End If

        Dim byImage(Math.Max(nEnd - nStart, 0) - 1) As Byte
        For nIndex As Integer = 0 To byImage.Length - 1
            byImage(nIndex) = CByte(frmMain.m_project.PaddingByte And &HFF)
        Next

        For Each oPrg As cPrg In cPrograms
            For nIndex As Integer = 0 To oPrg.m_nSize - 1
                Dim nAddress As Integer = oPrg.m_nStartAddress + nIndex
                If nAddress >= nStart And nAddress < nEnd Then byImage(nAddress - nStart) = oPrg.m_byBuffer(nIndex)
            Next
        Next

        nLoadAddress = nStart
        Return byImage
    End Function

#End Region

#Region "BASIC"

    ''' <summary>
    ''' Tokenises a BASIC source for the project's target: each line becomes its link to the next
    ''' line, its line number and its text with the keywords as tokens (with their prefix byte where
    ''' the BASIC has one) and the rest in PETSCII; {name} codes give their PETSCII code, and
    ''' outside quotes a user constant or an exported label gives its value. The program starts at
    ''' the target's BASIC start and ends with two zero bytes. Lines "##file" of a joined build
    ''' file name the file the following lines come from.
    ''' </summary>
    Public Sub GeneratePrgFromBASIC(ByVal bBuildingProject As Boolean, ByVal szFile As String, ByVal destination As Constants.BuildDestination, ByVal szPrgName As String)
        Dim oBasic As New CBasic(frmMain.m_project.TargetMachineType)
        Dim oCharTrans As New cCharTrans(frmMain.m_project.TargetMachineType)
        Dim nLoadAddress As Integer = frmMain.m_project.StartAddress
        Dim lProgram As New List(Of Byte)
        Dim szCurrentFile As String = szFile
        Dim nFileLine As Integer = 0
        Dim nLastLineNumber As Integer = -1
        Dim nErrors As Integer = 0

        frmMain.m_Logger.LogOutput("Generating " & Path.GetFileName(szFile), False)

        For Each szLine As String In File.ReadAllLines(szFile)
            nFileLine += 1

            If szLine.StartsWith("##") Then
                szCurrentFile = szLine.Substring(2)
                nFileLine = 0
                Continue For
            End If
            If Trim(szLine) = "" Then Continue For

            Dim szText As String = LTrim(szLine)
            Dim nDigits As Integer = 0
            Do While nDigits < szText.Length AndAlso Char.IsDigit(szText(nDigits))
                nDigits += 1
            Loop

            Dim szError As String = ""
            Dim nLineNumber As Integer = If(nDigits > 0 And nDigits < 6, CInt(szText.Substring(0, nDigits)), -1)
            Dim lLine As New List(Of Byte)

            If nDigits = 0 Then
                szError = "Line number missing"
            ElseIf nLineNumber < 0 Or nLineNumber > 63999 Then
                szError = "Line number out of range (0 - 63999)"
            ElseIf nLineNumber <= nLastLineNumber Then
                szError = "Line number " & nLineNumber.ToString & " does not follow " & nLastLineNumber.ToString
            Else
                szError = TokeniseLine(oBasic, oCharTrans, szText.Substring(nDigits).TrimStart(" "c), lLine)
            End If

            If szError <> "" Then
                frmMain.m_Logger.LogError(szError & ": " & Trim(szLine), szCurrentFile, nFileLine)
                nErrors += 1
                Continue For
            End If

            ' Link to the next line, line number, text, end of line
            Dim nNextLine As Integer = nLoadAddress + lProgram.Count + 4 + lLine.Count + 1
            lProgram.Add(CByte(nNextLine And &HFF))
            lProgram.Add(CByte((nNextLine >> 8) And &HFF))
            lProgram.Add(CByte(nLineNumber And &HFF))
            lProgram.Add(CByte(nLineNumber >> 8))
            lProgram.AddRange(lLine)
            lProgram.Add(0)
            nLastLineNumber = nLineNumber
        Next

        ' The end of the program: a link of zero
        lProgram.Add(0)
        lProgram.Add(0)

        If nErrors > 0 Then
            If bBuildingProject And File.Exists(frmMain.m_project.Location & My.Settings.cfgBASICObjName) Then
                File.Delete(frmMain.m_project.Location & My.Settings.cfgBASICObjName)
            End If
            frmMain.m_Logger.LogOutput("*** " & nErrors.ToString & " error(s) in " & Path.GetFileName(szFile) & " ***", True)
            Exit Sub
        End If

        frmMain.m_Logger.LogOutput("$" & nLoadAddress.ToString("X4") & " - $" & (nLoadAddress + lProgram.Count - 1).ToString("X4") &
                                   " (" & lProgram.Count.ToString & " bytes)", False)

        Dim szPrg As String = GetBuildPrgName(bBuildingProject, szFile, szPrgName, My.Settings.cfgBASICObjName)

        SaveProgram(lProgram.ToArray, nLoadAddress, True, szPrg, destination, bBuildingProject, False, New List(Of cLabel), Nothing)
    End Sub

    ''' <summary>
    ''' The text of a line after its number. Outside quotes the keywords become tokens wherever they
    ''' stand, as the BASIC editor crunches them; after REM the rest of the line, after DATA the rest
    ''' of the statement, and text in quotes is stored as it is. Blanks outside quotes stay only
    ''' with cfgIncludeBASICSpaces. Returns "" or the error.
    ''' </summary>
    Private Function TokeniseLine(ByVal oBasic As CBasic, ByVal oCharTrans As cCharTrans, ByVal szText As String, ByVal lLine As List(Of Byte)) As String
        Const TOKEN_DATA As Integer = &H83
        Const TOKEN_REM As Integer = &H8F

        Dim bQuote As Boolean = False
        Dim bRem As Boolean = False
        Dim bData As Boolean = False
        Dim nPos As Integer = 0

        Do While nPos < szText.Length
            Dim ch As Char = szText(nPos)

            If ch = "{"c Then
                Dim nEnd As Integer = szText.IndexOf("}"c, nPos)
                If nEnd = -1 Then Return "Missing } after {"
                Dim szCode As String = szText.Substring(nPos + 1, nEnd - nPos - 1)
                Dim szValue As String = ""

                If Not bQuote And Not bRem AndAlso GetConstantValue(oBasic, szCode, szValue) Then
                    For Each chDigit As Char In szValue
                        lLine.Add(oCharTrans.ASCII(chDigit))
                    Next
                Else
                    Dim szError As String = AddControlCode(oBasic, szCode, lLine)
                    If szError <> "" Then Return szError
                End If
                nPos = nEnd + 1
                Continue Do
            End If

            If bQuote Or bRem Or bData Then
                If ch = """"c Then bQuote = Not bQuote
                If ch = ":"c And bData And Not bQuote Then bData = False
                lLine.Add(oCharTrans.ASCII(ch))
                nPos += 1
                Continue Do
            End If

            If ch = """"c Then
                bQuote = True
                lLine.Add(34)
                nPos += 1
                Continue Do
            End If

            If ch = " "c Then
                If My.Settings.cfgIncludeBASICSpaces Then lLine.Add(32)
                nPos += 1
                Continue Do
            End If

            ' The keyword tables list the long keywords first, so PRINT# is tried before PRINT.
            Dim bToken As Boolean = False
            For Each oKeyWord As cKeyWord In oBasic.m_cKeywords
                If oKeyWord.m_szKeyword <> "" AndAlso String.CompareOrdinal(szText, nPos, oKeyWord.m_szKeyword, 0, oKeyWord.m_szKeyword.Length) = 0 Then
                    If oKeyWord.m_byPrefix <> 0 Then lLine.Add(oKeyWord.m_byPrefix)
                    lLine.Add(CByte(oKeyWord.m_nToken And &HFF))
                    nPos += oKeyWord.m_szKeyword.Length
                    bRem = oKeyWord.m_byPrefix = 0 And oKeyWord.m_nToken = TOKEN_REM
                    bData = oKeyWord.m_byPrefix = 0 And oKeyWord.m_nToken = TOKEN_DATA
                    bToken = True
                    Exit For
                End If
            Next

            If Not bToken Then
                lLine.Add(oCharTrans.ASCII(ch))
                nPos += 1
            End If
        Loop

        Return ""
    End Function

    ''' <summary>
    ''' The PETSCII code of a {name} or {name*count} control code, or of a number {n} from 0 to 255,
    ''' added count times. Returns "" or the error.
    ''' </summary>
    Public Shared Function AddControlCode(ByVal oBasic As CBasic, ByVal szCode As String, ByVal lBytes As List(Of Byte)) As String
        Dim nCount As Integer = 1
        Dim nStar As Integer = szCode.LastIndexOf("*"c)

        If nStar > 0 AndAlso IsNumeric(szCode.Substring(nStar + 1)) Then
            nCount = CInt(szCode.Substring(nStar + 1))
            szCode = szCode.Substring(0, nStar)
        End If

        Dim nCode As Integer = oBasic.ValidScreenCode(szCode)
        If nCode < 0 AndAlso IsNumeric(szCode) AndAlso CInt(szCode) >= 0 AndAlso CInt(szCode) <= 255 Then nCode = CInt(szCode)
        If nCode < 0 Then Return "Unknown code {" & szCode & "}"

        For n As Integer = 1 To nCount
            lBytes.Add(CByte(nCode))
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The value of a user constant (Options) or of a label the assembly exported, as decimal text.
    ''' </summary>
    Private Function GetConstantValue(ByVal oBasic As CBasic, ByVal szName As String, ByRef szValue As String) As Boolean
        If oBasic.IsConstant(szName, szValue) Then Return True

        If frmMain.m_cLabels IsNot Nothing Then
            For Each oLabel As cLabel In frmMain.m_cLabels
                If oLabel.Export AndAlso String.Equals(oLabel.GetLabel, szName, StringComparison.OrdinalIgnoreCase) Then
                    szValue = oLabel.GetAddress.ToString
                    Return True
                End If
            Next
        End If

        Return False
    End Function

#End Region

#Region "Output"

    ''' <summary>
    ''' The file a build writes its program to. A project build in batch mode: the program name
    ''' given, else the file's, in the output folder; a mixed project: the object file szObjName in
    ''' the project folder; else the project's program. A build of the file being edited: its
    ''' auto-launch program.
    ''' </summary>
    Private Function GetBuildPrgName(ByVal bBuildingProject As Boolean, ByVal szFile As String, ByVal szPrgName As String, ByVal szObjName As String) As String
        If Not bBuildingProject Then
            Return MiscFunctions.GetAutoPrgName
        ElseIf frmMain.m_project.BatchMode Then
            Return MiscFunctions.GetOutputPrgName(If(szPrgName <> "", szPrgName, frmMain.m_project.GetPrgName(szFile)))
        ElseIf frmMain.m_project.MixedProject Then
            Return frmMain.m_project.Location & szObjName
        Else
            Return MiscFunctions.GetOutputPrgName(frmMain.m_project.ExeName)
        End If
    End Function

    ''' <summary>
    ''' Writes a program (with its two load address bytes unless bIncludeStartAddress is off) and
    ''' takes it where the build asks: into memory, a PC64 .P00 file, the disk image, the debugger
    ''' (with a .dbg file of its labels, breakpoints and watches) or the emulator. A project with
    ''' a disk image gets the program on the disk too. A mixed project joins its BASIC and assembly
    ''' programs itself, so their object files go nowhere else.
    ''' </summary>
    Private Sub SaveProgram(ByVal byImage() As Byte, ByVal nLoadAddress As Integer, ByVal bIncludeStartAddress As Boolean, ByVal szPrg As String,
                            ByVal destination As Constants.BuildDestination, ByVal bBuildingProject As Boolean, ByVal bSuperCPU As Boolean,
                            ByVal lLabels As List(Of cLabel), ByVal lTransitions As List(Of cLongAITrans))
        Dim lFile As New List(Of Byte)
        Dim bObjectFile As Boolean = bBuildingProject And frmMain.m_project.MixedProject And Not frmMain.m_project.BatchMode

        If bIncludeStartAddress Then
            lFile.Add(CByte(nLoadAddress And &HFF))
            lFile.Add(CByte((nLoadAddress >> 8) And &HFF))
        End If
        lFile.AddRange(byImage)

        If destination = Constants.BuildDestination.ToNull Then Exit Sub

        If Path.GetDirectoryName(szPrg) <> "" AndAlso Not Directory.Exists(Path.GetDirectoryName(szPrg)) Then
            Directory.CreateDirectory(Path.GetDirectoryName(szPrg))
        End If
        File.WriteAllBytes(szPrg, lFile.ToArray)
        frmMain.m_Logger.LogOutput("Written " & szPrg, False)

        If bObjectFile Then Exit Sub

        If bBuildingProject And frmMain.m_project.GenToDisk And frmMain.m_project.D64Name <> "" Then CopyToDiskImage(szPrg)

        Select Case destination
            Case Constants.BuildDestination.ToMemory
                For nIndex As Integer = 0 To byImage.Length - 1
                    If nLoadAddress + nIndex <= 65535 Then frmMain.m_oMemory.m_byRAM(nLoadAddress + nIndex) = byImage(nIndex)
                Next
                frmMain.m_oMemory.Updated = True
                frmMain.m_Logger.LogOutput("Copied to memory at $" & nLoadAddress.ToString("X4"), False)

            Case Constants.BuildDestination.ToP00
                ' PC64 file: "C64File", a zero, the 16-character name padded with zeros, two zeros,
                ' then the program.
                Dim lP00 As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("C64File"))
                lP00.Add(0)
                Dim szName As String = Path.GetFileNameWithoutExtension(szPrg).ToUpper.PadRight(16, Chr(0)).Substring(0, 16)
                lP00.AddRange(Text.Encoding.ASCII.GetBytes(szName))
                lP00.Add(0)
                lP00.Add(0)
                lP00.AddRange(lFile)
                File.WriteAllBytes(Path.ChangeExtension(szPrg, ".P00"), lP00.ToArray)
                frmMain.m_Logger.LogOutput("Written " & Path.ChangeExtension(szPrg, ".P00"), False)

            Case Constants.BuildDestination.ToDiskImage
                CopyToDiskImage(szPrg)

            Case Constants.BuildDestination.ToDebugger
                Dim szDebugFile As String = Path.ChangeExtension(szPrg, ".dbg")
                WriteDebugFile(szDebugFile, byImage, nLoadAddress, lLabels, lTransitions)
                Dim frmDbg As New frmDebugger(szDebugFile, bSuperCPU)
                frmDbg.Show()

            Case Constants.BuildDestination.ToEmulator
                MiscFunctions.GenerateAndLaunch(szPrg, False)
        End Select
    End Sub

    ''' <summary>
    ''' Puts the program on the project's disk image, which is made when it does not exist yet.
    ''' </summary>
    Private Sub CopyToDiskImage(ByVal szPrg As String)
        MiscFunctions.OpenOrCreateDisk(frmMain.m_project.Location & frmMain.m_project.D64Name)
        DiskModule.DiskImage.CopyToDisk(Path.GetFileName(szPrg), szPrg)
        frmMain.m_Logger.LogOutput("Copied " & Path.GetFileName(szPrg) & " to disk image " & frmMain.m_project.D64Name, False)
    End Sub

    ''' <summary>
    ''' The debugger's .dbg file (XML): the program's start address and bytes, the address the
    ''' debugger starts at (debugstartaddress), the breakpoints, the labels, the watches and, for
    ''' the 65816, where the register widths change.
    ''' </summary>
    Private Sub WriteDebugFile(ByVal szDebugFile As String, ByVal byImage() As Byte, ByVal nLoadAddress As Integer,
                               ByVal lLabels As List(Of cLabel), ByVal lTransitions As List(Of cLongAITrans))
        Dim xmlOut As New XmlTextWriter(szDebugFile, Text.Encoding.UTF8)

        xmlOut.Formatting = Formatting.Indented
        xmlOut.Indentation = 4
        xmlOut.WriteStartDocument(True)
        xmlOut.WriteComment(" DO NOT EDIT THIS FILE! ")
        xmlOut.WriteStartElement("Debug")

        xmlOut.WriteElementString("StartAddress", nLoadAddress.ToString)
        xmlOut.WriteElementString("Binary", Convert.ToBase64String(byImage))
        If frmMain.m_nDebuggerStartAddress <> -1 Then
            xmlOut.WriteElementString("DebuggerStartAddress", frmMain.m_nDebuggerStartAddress.ToString)
        End If

        If frmMain.m_cBreakpoints IsNot Nothing Then
            For Each bp As cBreakpoint In frmMain.m_cBreakpoints
                xmlOut.WriteElementString("BreakpointDetails", bp.Encode)
            Next
        End If

        For Each oLabel As cLabel In lLabels
            xmlOut.WriteElementString("LabelText", oLabel.GetLabel)
            xmlOut.WriteElementString("LabelValue", oLabel.GetAddress.ToString)
        Next

        If frmMain.m_lWatchList IsNot Nothing Then
            For Each oWatch As cWatch In frmMain.m_lWatchList
                xmlOut.WriteElementString("Watch", oWatch.m_nAddress.ToString)
                xmlOut.WriteElementString("WatchLabel", oWatch.m_szLabel)
                xmlOut.WriteElementString("WatchComment", oWatch.m_szComment)
            Next
        End If

        If lTransitions IsNot Nothing Then
            For Each oTransition As cLongAITrans In lTransitions
                xmlOut.WriteElementString("TransAddress", oTransition.m_nAddress.ToString)
                xmlOut.WriteElementString("TransType", CInt(oTransition.m_Type).ToString)
                xmlOut.WriteElementString("TransState", CInt(oTransition.m_Status).ToString)
            Next
        End If

        xmlOut.WriteEndElement()
        xmlOut.WriteEndDocument()
        xmlOut.Close()
    End Sub

#End Region

End Class

''' <summary>
''' The build orders of Project.DetermineBuildOrder: Normal (0) orders the assembly files by their
''' start addresses, each starting its own program; ExactOrder (1) keeps the order the user set and
''' assembles the files one after another from the first start address.
''' </summary>
Public Class cProject
    Public Class Defines
        Public Enum BuildOrder
            Normal = 0
            ExactOrder = 1
        End Enum
    End Class
End Class
