Imports System.IO
Imports System.Text

''' <summary>
''' Exports the screens of the screen designer as source: BASIC (or pBASIC) DATA lines with a short
''' program that pokes the first screen into screen and colour memory, assembler BYTE lines, or raw
''' binary files. The character codes and the colour memory bytes come from the screens as the
''' target keeps them (CBMScreen.GetCharCode and GetColourByte).
''' </summary>
Public Class cGenerator

    ''' <summary>
    ''' How screen data is packed: as it is, or run-length packed with the run lengths grouped before
    ''' the values (GroupData) or each length followed by its value (InterleaveData).
    ''' </summary>
    Public Enum GenOptions
        None
        GroupData
        InterleaveData
    End Enum

    Private m_oScreens As cScreens

    Public Sub New(ByVal oScreens As cScreens)
        m_oScreens = oScreens
    End Sub

#Region "BASIC"

    ''' <summary>
    ''' BASIC 2.0 (C64, VIC-20, C128 in 40 columns) with line numbers, or pBASIC without them:
    ''' characters and colours.
    ''' </summary>
    Public Sub CreateBASICOutput(ByVal bPBASIC As Boolean)
        WriteBASIC(bPBASIC, True, Constants.ScreenDesignerColumnMode.Mode40Columns, True)
    End Sub

    ''' <summary>
    ''' BASIC 3.5 (C16, Plus/4): the colour bytes hold the luminance and flash as well.
    ''' </summary>
    Public Sub CreateExtBASICOutput()
        WriteBASIC(False, True, Constants.ScreenDesignerColumnMode.ModeDontCare, True)
    End Sub

    ''' <summary>
    ''' C128 in 80 columns: the VDC's memory cannot be poked from BASIC, so only the DATA lines of
    ''' the characters and attributes are written.
    ''' </summary>
    Public Sub CreateBASICVDCOutput()
        WriteBASIC(False, True, Constants.ScreenDesignerColumnMode.Mode80Columns, False)
    End Sub

    ''' <summary>
    ''' PET: characters only, in 40 or 80 columns.
    ''' </summary>
    Public Sub CreatePETBASICOutput(ByVal b40Columns As Boolean)
        WriteBASIC(False, False, If(b40Columns, Constants.ScreenDesignerColumnMode.Mode40Columns, Constants.ScreenDesignerColumnMode.Mode80Columns), True)
    End Sub

    Private Sub WriteBASIC(ByVal bPBASIC As Boolean, ByVal bColours As Boolean, ByVal eColumnMode As Constants.ScreenDesignerColumnMode, ByVal bLoader As Boolean)
        Dim lLines As New List(Of String)
        Dim szData As String = If(My.Settings.cfgUpperCaseOutput, "DATA ", "data ")
        Dim nPerLine As Integer = Math.Max(1, My.Settings.cfgDATAValsPerLine)

        If bLoader AndAlso m_oScreens.Count > 0 Then
            ' Pokes the first screen: its characters, then its colours
            Dim nCells As Integer = m_oScreens.screens(1).ColCount * m_oScreens.screens(1).RowCount
            lLines.Add("for i=0 to " & (nCells - 1).ToString & ":read a:poke " & GetScreenAddress().ToString & "+i,a:next")
            If bColours Then lLines.Add("for i=0 to " & (nCells - 1).ToString & ":read a:poke " & GetColourAddress().ToString & "+i,a:next")
            lLines.Add("end")
            If My.Settings.cfgUpperCaseOutput Then
                For nLine As Integer = 0 To lLines.Count - 1
                    lLines(nLine) = lLines(nLine).ToUpper
                Next
            End If
        End If

        For nScreen As Integer = 1 To m_oScreens.Count
            Dim oScreen As CBMScreen = m_oScreens.screens(nScreen)
            Dim nValues As Integer = If(My.Settings.cfgGenBASICWholeRow, oScreen.ColCount, nPerLine)

            If My.Settings.cfgGenerateREMs Then lLines.Add(If(My.Settings.cfgUpperCaseOutput, "REM ", "rem ") & "screen " & nScreen.ToString & " " & oScreen.Name)
            AddLines(lLines, szData, GetCharacters(oScreen), nValues, False)
            If bColours Then
                If My.Settings.cfgGenerateREMs Then lLines.Add(If(My.Settings.cfgUpperCaseOutput, "REM ", "rem ") & "colours " & nScreen.ToString)
                AddLines(lLines, szData, GetColours(oScreen, eColumnMode), nValues, False)
            End If
        Next

        If bPBASIC Then
            FileEventHandler.NewAssemblySource("screendata.pbas", String.Join(vbCrLf, lLines) & vbCrLf, My.Settings.cfgAutoAddFilesToProject)
        Else
            Dim nLineNumber As Integer = CInt(Val(My.Settings.cfgGenBasicLineStart))
            Dim nIncrement As Integer = Math.Max(1, CInt(Val(My.Settings.cfgGenBasicLineInc)))
            Dim sbText As New StringBuilder
            For Each szLine As String In lLines
                sbText.AppendLine(nLineNumber.ToString & " " & szLine)
                nLineNumber += nIncrement
            Next
            FileEventHandler.NewBASICSource("screendata.bas", sbText.ToString, My.Settings.cfgAutoAddFilesToProject)
        End If
    End Sub

#End Region

#Region "Assembler"

    ''' <summary>
    ''' C64, VIC-20 and C128 in 40 columns: per screen a label and its characters, then its colours
    ''' when cfgGenAssyGenColourData is set. Multicolour screens also give the two background
    ''' colours ($D022, $D023), extended colour screens the four ($D021-$D024).
    ''' </summary>
    Public Sub CreateAssyOutputEx(ByVal eScreenMode As Constants.ScreenMode, ByVal bExtendedColour As Boolean, ByVal eColumnMode As Constants.ScreenDesignerColumnMode)
        WriteAssembler(My.Settings.cfgGenAssyGenColourData, eColumnMode, eScreenMode, bExtendedColour)
    End Sub

    ''' <summary>
    ''' C16 and Plus/4: the colour bytes hold the luminance and flash as well.
    ''' </summary>
    Public Sub CreateExtAssyOutput()
        WriteAssembler(My.Settings.cfgGenAssyGenColourData, Constants.ScreenDesignerColumnMode.ModeDontCare, Constants.ScreenMode.SingleColour, False)
    End Sub

    ''' <summary>
    ''' C128 in 80 columns: characters and VDC attributes.
    ''' </summary>
    Public Sub CreateAssyVDCOutput()
        WriteAssembler(My.Settings.cfgGenAssyGenColourData, Constants.ScreenDesignerColumnMode.Mode80Columns, Constants.ScreenMode.SingleColour, False)
    End Sub

    ''' <summary>
    ''' PET: characters only, in 40 or 80 columns.
    ''' </summary>
    Public Sub CreatePETAssyOutput(ByVal b40Columns As Boolean)
        WriteAssembler(False, If(b40Columns, Constants.ScreenDesignerColumnMode.Mode40Columns, Constants.ScreenDesignerColumnMode.Mode80Columns), Constants.ScreenMode.SingleColour, False)
    End Sub

    Private Sub WriteAssembler(ByVal bColours As Boolean, ByVal eColumnMode As Constants.ScreenDesignerColumnMode, ByVal eScreenMode As Constants.ScreenMode, ByVal bExtendedColour As Boolean)
        Dim lLines As New List(Of String)
        Dim szByte As String = If(My.Settings.cfgUpperCaseOutput, "        BYTE ", "        byte ")

        For nScreen As Integer = 1 To m_oScreens.Count
            Dim oScreen As CBMScreen = m_oScreens.screens(nScreen)

            lLines.Add("; screen " & nScreen.ToString & " " & oScreen.Name)
            If bExtendedColour Then
                lLines.Add("screen" & nScreen.ToString & "ecm")
                AddLines(lLines, szByte, New List(Of Byte) From {CByte(oScreen.D021Colour), CByte(oScreen.D022Colour), CByte(oScreen.D023Colour), CByte(oScreen.D024Colour)}, 4, True)
            ElseIf eScreenMode = Constants.ScreenMode.Multicolour Or eScreenMode = Constants.ScreenMode.MixedMode Then
                lLines.Add("screen" & nScreen.ToString & "mc")
                AddLines(lLines, szByte, New List(Of Byte) From {CByte(oScreen.BK1Colour), CByte(oScreen.BK2Colour)}, 2, True)
            End If

            lLines.Add("screen" & nScreen.ToString & "chars")
            AddLines(lLines, szByte, GetCharacters(oScreen), oScreen.ColCount, True)
            If bColours Then
                lLines.Add("screen" & nScreen.ToString & "colours")
                AddLines(lLines, szByte, GetColours(oScreen, eColumnMode), oScreen.ColCount, True)
            End If
        Next

        FileEventHandler.NewAssemblySource("screendata.asm", String.Join(vbCrLf, lLines) & vbCrLf, My.Settings.cfgAutoAddFilesToProject)
    End Sub

#End Region

#Region "Raw"

    ''' <summary>
    ''' Writes the characters of the listed screens (or of their listed rows) one after another to
    ''' szScreenFile and their colour bytes to szColourFile, each file led by the address it loads
    ''' at. An empty file name, or a target without colour memory (address 0), skips that file.
    ''' </summary>
    Public Sub CreateRawOutput(ByVal nScreenAddress As Integer, ByVal nColourAddress As Integer, ByVal szScreenFile As String,
                               ByVal szColourFile As String, ByVal lScreens As List(Of cScreenExport))
        Dim lChars As New List(Of Byte) From {CByte(nScreenAddress And &HFF), CByte((nScreenAddress >> 8) And &HFF)}
        Dim lColours As New List(Of Byte) From {CByte(nColourAddress And &HFF), CByte((nColourAddress >> 8) And &HFF)}

        For Each oExport As cScreenExport In lScreens
            Dim oScreen As CBMScreen = m_oScreens.screens(oExport.m_nScreenNumber)
            For nY As Integer = 0 To oScreen.RowCount - 1
                If oExport.m_bAll Or oExport.m_lRows.Contains(CByte(nY)) Then
                    For nX As Integer = 0 To oScreen.ColCount - 1
                        lChars.Add(CByte(oScreen.GetCharCode(nX, nY) And &HFF))
                        lColours.Add(oScreen.GetColourByte(nX, nY, GetColumnMode(oScreen)))
                    Next
                End If
            Next
        Next

        If szScreenFile <> "" Then File.WriteAllBytes(szScreenFile, lChars.ToArray)
        If szColourFile <> "" And nColourAddress <> 0 Then File.WriteAllBytes(szColourFile, lColours.ToArray)
    End Sub

#End Region

#Region "Data"

    Friend Shared Function GetColumnMode(ByVal oScreen As CBMScreen) As Constants.ScreenDesignerColumnMode
        Return If(oScreen.ColCount = 80, Constants.ScreenDesignerColumnMode.Mode80Columns, Constants.ScreenDesignerColumnMode.Mode40Columns)
    End Function

    Friend Shared Function GetCharacters(ByVal oScreen As CBMScreen) As List(Of Byte)
        Dim lData As New List(Of Byte)
        For nY As Integer = 0 To oScreen.RowCount - 1
            For nX As Integer = 0 To oScreen.ColCount - 1
                lData.Add(CByte(oScreen.GetCharCode(nX, nY) And &HFF))
            Next
        Next
        Return lData
    End Function

    Friend Shared Function GetColours(ByVal oScreen As CBMScreen, ByVal eColumnMode As Constants.ScreenDesignerColumnMode) As List(Of Byte)
        Dim lData As New List(Of Byte)
        For nY As Integer = 0 To oScreen.RowCount - 1
            For nX As Integer = 0 To oScreen.ColCount - 1
                lData.Add(oScreen.GetColourByte(nX, nY, If(eColumnMode = Constants.ScreenDesignerColumnMode.ModeDontCare, GetColumnMode(oScreen), eColumnMode)))
            Next
        Next
        Return lData
    End Function

    ''' <summary>
    ''' The values as lines of nPerLine each after szPrefix, in $hex (bHex) or decimal.
    ''' </summary>
    Private Sub AddLines(ByVal lLines As List(Of String), ByVal szPrefix As String, ByVal lData As List(Of Byte), ByVal nPerLine As Integer, ByVal bHex As Boolean)
        For nIndex As Integer = 0 To lData.Count - 1 Step nPerLine
            lLines.Add(szPrefix & String.Join(",", lData.Skip(nIndex).Take(nPerLine).Select(Function(by) If(bHex, "$" & by.ToString("X2"), by.ToString))))
        Next
    End Sub

    ''' <summary>
    ''' Screen memory of the target as the settings give it.
    ''' </summary>
    Public Shared Function GetScreenAddress() As Integer
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                Return My.Settings.cfgVideoV20ScreenAddress
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                Return My.Settings.cfgVideoC16Plus4ScreenAddress
            Case Constants.targetMachine.PETBV2
                Return My.Settings.cfgVideoPETBV2ScreenAddress
            Case Constants.targetMachine.PETBV4
                Return My.Settings.cfgVideoPETBV4ScreenAddress
            Case Else
                Return My.Settings.cfgVideoC64ScreenAddress
        End Select
    End Function

    ''' <summary>
    ''' Colour memory: $D800 on the C64 and C128, $9600 on the VIC-20, the 1K below screen memory
    ''' on the C16 and Plus/4.
    ''' </summary>
    Private Function GetColourAddress() As Integer
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                Return &H9600
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                Return My.Settings.cfgVideoC16Plus4ScreenAddress - 1024
            Case Else
                Return &HD800
        End Select
    End Function

#End Region

End Class
