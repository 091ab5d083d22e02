' Moves character bitmaps between the m_oChars array and files or emulated RAM, and hands out
' per-character row bytes for display. The loaders take raw binary (set up by a skip dialog), a
' text format with "#" header lines, XML, or a block of frmMain's RAM. Each loader copies eight
' row bytes per character into a slot and flags that slot as modded. The XML savers write only the
' modded characters among codes 0 to 511, plus colour and mode settings. The binary saver writes a
' chosen range of characters with an optional two-byte load address. LoadCharSet and SetCharData
' set the edited flag, and both XML savers clear it.
Option Explicit On

Imports System.Xml
Imports System.IO
Imports CBMPrgGen.Constants

Partial Public Class CCharSet

    ''' <summary>
    ''' Wraps m_bEdited, which SetCharData and LoadCharSet set and the XML savers clear; the XML and
    ''' text loaders leave it untouched.
    ''' </summary>
    Public Property Edited As Boolean
        Get
            Edited = m_bEdited
        End Get
        Set(value As Boolean)
            m_bEdited = value
        End Set
    End Property

    ''' <summary>
    ''' Loads raw 8-byte character bitmaps from any file the user picks. The skip dialog supplies
    ''' the leading bytes to discard (m_nBytes), the first slot to fill (m_nStartIndex) and how many
    ''' characters to read (m_nChars). Cancelling the skip dialog falls through to the function's
    ''' default result, False.
    ''' </summary>
    Public Function LoadCharSet() As Boolean
        Dim nChar As Integer
        Dim [byVal] As Byte() = New Byte(8) {}
        Dim oInputStream As FileStream = Nothing
        Dim oBinReader As BinaryReader
        Dim nChars As Integer
        Dim nCurrentlyLoading As Integer
        Dim bLoading As Boolean = True
        Dim szFilename As String = ""
        Dim frmSkip As dlgSkipBytes

        Try
            frmSkip = New dlgSkipBytes

            If frmSkip.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim oFileDialog As OpenFileDialog = New OpenFileDialog

                oFileDialog.InitialDirectory = MiscFunctions.GetLastDirectory()
                oFileDialog.Filter = "Raw Character Data Files (*.*)|*.*"
                If oFileDialog.ShowDialog(frmMain) = System.Windows.Forms.DialogResult.OK Then
                    szFilename = oFileDialog.FileName
                    'Load the file header.
                    oInputStream = New FileStream(szFilename, FileMode.Open, FileAccess.Read)
                    oBinReader = New BinaryReader(oInputStream)
                    ' A count of zero means read until the file runs out: 1000 is only a ceiling,
                    ' and the loop then ends when ReadByte throws at end of file and the catch
                    ' below takes over.
                    If frmSkip.m_nChars = 0 Then
                        nChars = 1000
                    Else
                        nChars = frmSkip.m_nChars
                    End If
                    'Skip to the right place
                    For nChar = 0 To frmSkip.m_nBytes - 1
                        oBinReader.ReadByte()
                    Next
                    nChar = 0
                    ' Characters land in consecutive slots from m_nStartIndex. With start 64 and
                    ' three characters, slots 64, 65 and 66 get the file bytes 0-7, 8-15 and 16-23
                    ' that follow the skipped ones.
                    nCurrentlyLoading = frmSkip.m_nStartIndex
                    Do While (bLoading = True And nChar < nChars)
                        [byVal](0) = oBinReader.ReadByte()
                        [byVal](1) = oBinReader.ReadByte()
                        [byVal](2) = oBinReader.ReadByte()
                        [byVal](3) = oBinReader.ReadByte()
                        [byVal](4) = oBinReader.ReadByte()
                        [byVal](5) = oBinReader.ReadByte()
                        [byVal](6) = oBinReader.ReadByte()
                        [byVal](7) = oBinReader.ReadByte()
                        ' Fills one slot and flags it as modded so the XML savers will write it
                        ' out.
                        m_oChars(nCurrentlyLoading).SetCharData([byVal](0), [byVal](1), [byVal](2), [byVal](3), [byVal](4),
                                                                [byVal](5), [byVal](6), [byVal](7))
                        m_oChars(nCurrentlyLoading).SetModded(True)
                        nChar = nChar + 1
                        nCurrentlyLoading = nCurrentlyLoading + 1
                    Loop
                    ' Reached only when exactly nChars characters were read without an exception.
                    oBinReader.Close()
                    MiscFunctions.SaveLastDirectory(szFilename)
                    Edited = True
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ' An exception raised before the stream exists, such as a file that can't be opened,
            ' returns False. After that point, any failure, typically BinaryReader reaching end of
            ' file mid-loop, is treated as the end of loading: characters read so far stay, the
            ' set is marked edited and True is returned. A partly read last character is not
            ' stored, because SetCharData runs only after all eight bytes arrive.
            If oInputStream Is Nothing Then Return False
            oInputStream.Close()
            bLoading = False
            Edited = True
            MiscFunctions.SaveLastDirectory(szFilename)
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Counts modded characters across codes 0 to 511, the same range the XML savers walk, so the
    ''' result equals the number of character entries a save would write.
    ''' </summary>
    Public Function GetModdedCharCount() As Integer
        Dim nChars As Integer = 0

        For nChar = 0 To 511
            If m_oChars(nChar).GetModded() = True Then
                nChars = nChars + 1
            End If
        Next
        Return nChars
    End Function

    ''' <summary>
    ''' Asks for a .cst file and chooses the parser from its first line only. The text header
    ''' selects LoadTextFile, and the exact UTF-8 XML declaration selects LoadXMLFile. The
    ''' declaration must match character for character, including the double quotes and the
    ''' lowercase "utf-8" that the savers write. An empty file yields Nothing for that line, and the
    ''' method returns True with nothing loaded.
    ''' </summary>
    Public Function LoadCharSetFromXML() As Boolean
        Dim oFileDialog As OpenFileDialog = New OpenFileDialog()
        Dim szFilename As String

        oFileDialog.InitialDirectory = frmMain.m_project.Location
        oFileDialog.Filter = "Character Data Files (*.cst)|*.cst"
        If oFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            szFilename = oFileDialog.FileName
            Dim oReader As StreamReader = New StreamReader(szFilename)
            Dim szInputLine As String = ""

            szInputLine = oReader.ReadLine()
            ' The reader is closed before parsing because LoadTextFile and LoadXMLFile each open
            ' the file again themselves.
            oReader.Close()
            If Not szInputLine Is Nothing Then
                If szInputLine = "## VIC20PrgGen CHARACTER DATA FILE V1 ##" Then
                    LoadTextFile(szFilename)
                ElseIf szInputLine = "<?xml version=""1.0"" encoding=""utf-8""?>" Then
                    LoadXMLFile(szFilename)
                    ' Only an XML load records the path in m_szLoadedFile; a text-format load
                    ' leaves it as it was.
                    m_szLoadedFile = szFilename
                Else
                    MessageBox.Show("This isn''t a valid character data file.", My.Settings.cfgAppName,
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Loads a known path without a dialog, using the same first-line test as the dialog overload.
    ''' A missing file shows a message and returns False. A zero-length file returns True with no
    ''' characters changed. Unlike the dialog overload, this one never updates m_szLoadedFile.
    ''' </summary>
    Public Function LoadCharSetFromXML(ByVal szCharDataFile As String) As Boolean
        If Not File.Exists(szCharDataFile) Then
            MessageBox.Show("File not found:" & szCharDataFile, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Dim bLoad As Boolean = True
        Dim szFile As String = ""

        If Not File.Exists(szCharDataFile) Then
            MessageBox.Show("The file '" & szCharDataFile & "' does not exist or has been moved.", My.Settings.cfgAppName,
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Dim fileCheck As FileInfo = New FileInfo(szCharDataFile)
        If fileCheck.Length = 0 Then
            'Nothing to load
            Return True
        End If

        szFile = szCharDataFile

        If bLoad = True Then
            Dim oReader As StreamReader = New StreamReader(szFile)
            Dim szInputLine As String = ""

            szInputLine = oReader.ReadLine()
            oReader.Close()
            If Not szInputLine Is Nothing Then
                If szInputLine = "## VIC20PrgGen CHARACTER DATA FILE V1 ##" Then
                    LoadTextFile(szFile)
                ElseIf szInputLine = "<?xml version=""1.0"" encoding=""utf-8""?>" Then
                    LoadXMLFile(szFile)
                Else
                    MessageBox.Show("This isn''t a valid character data file.", My.Settings.cfgAppName,
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Copies nChars bitmaps of eight bytes each from frmMain.m_oMemory.m_byRAM into consecutive
    ''' slots starting at nStartChar. Character n reads addresses nStartAddress + 8n through
    ''' nStartAddress + 8n + 7, so with nStartAddress 7168 the third character (n = 2) comes from
    ''' 7184 to 7191. The address and slot ranges must fit both arrays. The return value is always
    ''' 1.
    ''' </summary>
    Public Function LoadCharSetFromMemory(ByVal nStartAddress As Integer, ByVal nChars As Integer, ByVal nStartChar As Integer) As Object

        Dim nChar As Integer
        Dim [byVal] As Byte() = New Byte(8) {}

        For nChar = 0 To nChars - 1
            [byVal](0) = frmMain.m_oMemory.m_byRAM(nStartAddress + (nChar * 8))
            [byVal](1) = frmMain.m_oMemory.m_byRAM(nStartAddress + (nChar * 8) + 1)
            [byVal](2) = frmMain.m_oMemory.m_byRAM(nStartAddress + (nChar * 8) + 2)
            [byVal](3) = frmMain.m_oMemory.m_byRAM(nStartAddress + (nChar * 8) + 3)
            [byVal](4) = frmMain.m_oMemory.m_byRAM(nStartAddress + (nChar * 8) + 4)
            [byVal](5) = frmMain.m_oMemory.m_byRAM(nStartAddress + (nChar * 8) + 5)
            [byVal](6) = frmMain.m_oMemory.m_byRAM(nStartAddress + (nChar * 8) + 6)
            [byVal](7) = frmMain.m_oMemory.m_byRAM(nStartAddress + (nChar * 8) + 7)
            m_oChars(nStartChar).SetCharData([byVal](0), [byVal](1), [byVal](2), [byVal](3), [byVal](4),
                                                    [byVal](5), [byVal](6), [byVal](7))
            m_oChars(nStartChar).SetModded(True)
            ' nStartChar is passed ByVal, so advancing it here leaves the caller's variable
            ' unchanged.
            nStartChar = nStartChar + 1
        Next

        Return 1
    End Function

    ''' <summary>
    ''' Reads the line-based text format. Leading lines starting with "#" are headers, and the first
    ''' other line is the character count. Each character then takes nine lines: its slot index
    ''' followed by its eight row values. Val reads the leading number of each line, so trailing
    ''' text is ignored and a non-numeric line gives 0.
    ''' </summary>
    Public Function LoadTextFile(ByVal szFilename As String) As Boolean
        Dim oReader As StreamReader = New StreamReader(szFilename)
        Dim szLine As String = ""

        Try

        Do
            ' Stops at the first non-header line, or at end of file, where szLine becomes Nothing.
            szLine = oReader.ReadLine
        Loop While szLine IsNot Nothing AndAlso szLine.StartsWith("#")

        Dim nChars As Integer = Val(szLine)
        Dim nChar As Integer = 0
        Dim nCharIndex As Integer = 0
        Dim [byVal] As Byte() = New Byte(8) {}

        ' With a count of 2, the count line is followed by 18 lines, e.g. "65" and eight rows,
        ' then "66" and eight rows. Each listed slot is overwritten and flagged modded, and every
        ' other slot keeps its data.
        For nChar = 0 To nChars - 1
            nCharIndex = Val(oReader.ReadLine)
            ' Val returns a Double that is converted implicitly to Byte, rounding any fraction. A
            ' value outside 0 to 255 throws OverflowException, which reaches the caller after the
            ' Finally closes the reader.
            [byVal](0) = Val(oReader.ReadLine)
            [byVal](1) = Val(oReader.ReadLine)
            [byVal](2) = Val(oReader.ReadLine)
            [byVal](3) = Val(oReader.ReadLine)
            [byVal](4) = Val(oReader.ReadLine)
            [byVal](5) = Val(oReader.ReadLine)
            [byVal](6) = Val(oReader.ReadLine)
            [byVal](7) = Val(oReader.ReadLine)
            m_oChars(nCharIndex).SetCharData([byVal](0), [byVal](1), [byVal](2), [byVal](3),
                                             [byVal](4), [byVal](5), [byVal](6), [byVal](7))
            m_oChars(nCharIndex).SetModded(True)
        Next

        Finally
            oReader.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Parses the XML format as a stream of nodes. Each element start stores its name in
    ''' szNodeName, and the text node that follows is dispatched on that name. Rows collect in
    ''' byRowData through nRow, and the closing chardata tag stores them in the slot named by the
    ''' most recent charcode, so charcode must come before its chardata. Only the characters present
    ''' in the file are changed.
    ''' </summary>
    Public Function LoadXMLFile(ByVal szFilename As String) As Boolean
        Dim oReader As XmlTextReader = New XmlTextReader(szFilename)
        Dim szNodeName As String = ""
        Dim nCharCode As Integer
        Dim nRow As Integer = 0
        Dim byRowData(8) As Byte

        ' Luminances default to 7 so that version-1 files, which carry no luminance, still get a
        ' value; version-2 colour elements overwrite these defaults.
        m_nBK1Luminance = 7
        m_nBK2Luminance = 7
        m_nMCol3Luminance = 7

        Try
        Do While oReader.Read()
            Select Case oReader.NodeType
                Case XmlNodeType.Element
                    szNodeName = oReader.Name
                Case XmlNodeType.Text
                    ' Text values are converted implicitly from String, so a non-numeric charcode
                    ' or data value throws; the Finally still closes the reader.
                    Select Case szNodeName
                        Case "charcode"
                            nCharCode = oReader.Value
                        Case "data"
                            ' nRow is reset only at the closing chardata tag, so each block must
                            ' hold the eight rows the savers write.
                            byRowData(nRow) = oReader.Value
                            nRow = nRow + 1
                        Case "BK1"
                            ' A version-2 colour is two characters: a hex digit for the colour,
                            ' then a decimal luminance, so "a7" gives colour 10 with luminance 7.
                            ' This relies on FileVersion having been read earlier, which the
                            ' savers ensure by writing it first. m_szFileVersion is not reset in
                            ' this method, so its value from an earlier load applies until a
                            ' FileVersion element is read.
                            If m_szFileVersion = "2" Then
                                Dim sCol As String = oReader.Value
                                m_nBK1 = Convert.ToInt32(Left(sCol, 1), 16)
                                m_nBK1Luminance = Convert.ToInt32(Right(sCol, 1))
                            Else
                                ' Files of other versions store colour names, which
                                ' TranslateColour maps to values.
                                m_nBK1 = TranslateColour(oReader.Value)
                            End If
                        Case "BK2"
                            If m_szFileVersion = "2" Then
                                Dim sCol As String = oReader.Value
                                m_nBK2 = Convert.ToInt32(Left(sCol, 1), 16)
                                m_nBK2Luminance = Convert.ToInt32(Right(sCol, 1))
                            Else
                                m_nBK2 = TranslateColour(oReader.Value)
                            End If
                        Case "Col3"
                            If m_szFileVersion = "2" Then
                                Dim sCol As String = oReader.Value
                                m_nMCol3 = Convert.ToInt32(Left(sCol, 1), 16)
                                m_nMCol3Luminance = Convert.ToInt32(Right(sCol, 1))
                            Else
                                m_nMCol3 = TranslateColour(oReader.Value)
                            End If
                        Case "FileVersion"
                            m_szFileVersion = oReader.Value
                        Case "Reversed"
                            ' Only the exact text "True", as Boolean.ToString writes it, turns the
                            ' flag on; anything else, including "true", turns it off.
                            If oReader.Value = "True" Then
                                m_bReversed = True
                            Else
                                m_bReversed = False
                            End If
                        Case "Multicolour"
                            If oReader.Value = "True" Then
                                m_bMulticolour = True
                            Else
                                m_bMulticolour = False
                            End If
                        Case "Uppercase"
                            If oReader.Value = "True" Then
                                m_bUppercase = True
                            Else
                                m_bUppercase = False
                            End If
                    End Select
                ' The closing chardata tag is the commit point for one character, and it also
                ' resets nRow for the next block.
                Case XmlNodeType.EndElement
                    If oReader.Name = "chardata" Then
                        m_oChars(nCharCode).SetCharData(byRowData(0), byRowData(1), byRowData(2), byRowData(3),
                                                byRowData(4), byRowData(5), byRowData(6), byRowData(7))
                        m_oChars(nCharCode).SetModded(True)
                        nRow = 0
                    End If
            End Select
        Loop

        Finally
            oReader.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Maps the colour names used by older files to SPColours values; an unrecognised name gives
    ''' black rather than an error. It has no declared return type, so it returns Object and callers
    ''' convert the result.
    ''' </summary>
    Private Function TranslateColour(ByVal szColour As String)
        Select Case szColour
            Case "SPColourBlack"
                Return Constants.SPColours.SPColourBlack
            Case "SPColourWhite"
                Return Constants.SPColours.SPColourWhite
            Case "SPColourRed"
                Return Constants.SPColours.SPColourRed
            Case "SPColourCyan"
                Return Constants.SPColours.SPColourCyan
            Case "SPColourPurple"
                Return Constants.SPColours.SPColourPurple
            Case "SPColourGreen"
                Return Constants.SPColours.SPColourGreen
            Case "SPColourBlue"
                Return Constants.SPColours.SPColourBlue
            Case "SPColourYellow"
                Return Constants.SPColours.SPColourYellow
            Case "SPColourOrange"
                Return Constants.SPColours.SPColourOrange
            Case "SPColourBrown"
                Return Constants.SPColours.SPColourBrown
            Case "SPColourOrangeRed"
                Return Constants.SPColours.SPColourOrangeRed
            Case "SPColourDarkGray"
                Return Constants.SPColours.SPColourDarkGray
            Case "SPColourGray"
                Return Constants.SPColours.SPColourGray
            Case "SPColourLightGreen"
                Return Constants.SPColours.SPColourLightGreen
            Case "SPColourLightBlue"
                Return Constants.SPColours.SPColourLightBlue
            Case "SPColourLightGray"
                Return Constants.SPColours.SPColourLightGray
            Case Else
                'Default to black!
                Return Constants.SPColours.SPColourBlack
        End Select

    End Function

    ''' <summary>
    ''' Asks for a file name, writes the whole set in the version-2 XML layout that LoadXMLFile
    ''' reads, then clears the edited flag. The same layout is written by hand in the path overload,
    ''' so any change here must be matched there and in the loader.
    ''' </summary>
    Public Function SaveCharSetAsXML() As Boolean
        Dim oFileDialog As SaveFileDialog = New SaveFileDialog()
        Dim szFilename As String
        Dim nChar As Integer
        Dim nRow As Integer

        oFileDialog.InitialDirectory = frmMain.m_project.Location
        oFileDialog.Filter = "Character Data Files (*.cst)|*.cst"
        If oFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            szFilename = oFileDialog.FileName
            Dim oWriter As StreamWriter = New StreamWriter(szFilename)
            Dim szOutputLine As String = ""

            oWriter.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
            oWriter.WriteLine("<charset>")
            ' FileVersion goes first so the loader already knows the version when it reaches the
            ' colour elements.
            szOutputLine = String.Format("  <FileVersion>2</FileVersion>")
            oWriter.WriteLine(szOutputLine)
            ' Each colour is written as its hex digit followed by its decimal luminance, e.g.
            ' colour 6 with luminance 3 becomes "63". The loader takes one character from each
            ' end, so the value round-trips only for colours 0 to 15 and luminances 0 to 9.
            szOutputLine = String.Format("  <BK1>{0}{1}</BK1>", Convert.ToString(m_nBK1, 16), Convert.ToString(m_nBK1Luminance))
            oWriter.WriteLine(szOutputLine)
            szOutputLine = String.Format("  <BK2>{0}{1}</BK2>", Convert.ToString(m_nBK2, 16), Convert.ToString(m_nBK2Luminance))
            oWriter.WriteLine(szOutputLine)
            szOutputLine = String.Format("  <Col3>{0}{1}</Col3>", Convert.ToString(m_nMCol3, 16), Convert.ToString(m_nMCol3Luminance))
            oWriter.WriteLine(szOutputLine)
            szOutputLine = String.Format("  <Reversed>{0}</Reversed>", m_bReversed.ToString())
            oWriter.WriteLine(szOutputLine)
            szOutputLine = String.Format("  <Multicolour>{0}</Multicolour>", m_bMulticolour.ToString())
            oWriter.WriteLine(szOutputLine)
            szOutputLine = String.Format("  <Uppercase>{0}</Uppercase>", m_bUppercase.ToString())
            oWriter.WriteLine(szOutputLine)
            ' Only modded characters are written, each as its code and eight decimal row values;
            ' unmodded slots are left out, so loading the file changes only these slots.
            For nChar = 0 To 511
                If m_oChars(nChar).GetModded() Then
                    oWriter.WriteLine("  <character>")
                    szOutputLine = String.Format("    <charcode>{0}</charcode>", nChar)
                    oWriter.WriteLine(szOutputLine)
                    oWriter.WriteLine("    <chardata>")
                    For nRow = 0 To 7
                        szOutputLine = String.Format("      <data>{0}</data>", m_oChars(nChar).GetCharData(nRow))
                        oWriter.WriteLine(szOutputLine)
                    Next
                    oWriter.WriteLine("    </chardata>")
                    oWriter.WriteLine("  </character>")
                End If
            Next
            oWriter.WriteLine("</charset>")
            oWriter.Close()
            m_bEdited = False
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes the same XML as the dialog overload to the given path without a prompt; exceptions
    ''' from creating or writing the file reach the caller.
    ''' </summary>
    Public Function SaveCharSetAsXML(ByVal szFileName As String) As Boolean
        Dim nChar As Integer
        Dim nRow As Integer

        Dim oWriter As StreamWriter = New StreamWriter(szFileName)
        Dim szOutputLine As String = ""

        oWriter.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
        oWriter.WriteLine("<charset>")
        szOutputLine = String.Format("  <FileVersion>2</FileVersion>")
        oWriter.WriteLine(szOutputLine)
        szOutputLine = String.Format("  <BK1>{0}{1}</BK1>", Convert.ToString(m_nBK1, 16), Convert.ToString(m_nBK1Luminance))
        oWriter.WriteLine(szOutputLine)
        szOutputLine = String.Format("  <BK2>{0}{1}</BK2>", Convert.ToString(m_nBK2, 16), Convert.ToString(m_nBK2Luminance))
        oWriter.WriteLine(szOutputLine)
        szOutputLine = String.Format("  <Col3>{0}{1}</Col3>", Convert.ToString(m_nMCol3, 16), Convert.ToString(m_nMCol3Luminance))
        oWriter.WriteLine(szOutputLine)
        szOutputLine = String.Format("  <Reversed>{0}</Reversed>", m_bReversed.ToString())
        oWriter.WriteLine(szOutputLine)
        szOutputLine = String.Format("  <Multicolour>{0}</Multicolour>", m_bMulticolour.ToString())
        oWriter.WriteLine(szOutputLine)
        szOutputLine = String.Format("  <Uppercase>{0}</Uppercase>", m_bUppercase.ToString())
        oWriter.WriteLine(szOutputLine)
        For nChar = 0 To 511
            If m_oChars(nChar).GetModded() Then
                oWriter.WriteLine("  <character>")
                szOutputLine = String.Format("    <charcode>{0}</charcode>", nChar)
                oWriter.WriteLine(szOutputLine)
                oWriter.WriteLine("    <chardata>")
                For nRow = 0 To 7
                    szOutputLine = String.Format("      <data>{0}</data>", m_oChars(nChar).GetCharData(nRow))
                    oWriter.WriteLine(szOutputLine)
                Next
                oWriter.WriteLine("    </chardata>")
                oWriter.WriteLine("  </character>")
            End If
        Next
        oWriter.WriteLine("</charset>")
        oWriter.Close()
        m_bEdited = False
        Return True

    End Function

    ''' <summary>
    ''' Writes raw bitmaps for nChars characters starting at nStartChar, eight bytes each,
    ''' optionally preceded by a two-byte load address; an address of -1 means no header. For 64
    ''' characters from slot 0 with address 7168 (&amp;H1C00), the file holds bytes 00 1C followed
    ''' by 512 bitmap bytes. Failures are reported in a message box rather than thrown, and the
    ''' edited flag is not changed.
    ''' </summary>
    Public Sub SaveCharSetAsBinary(ByVal FileName As String, ByVal nStartChar As Integer, ByVal nChars As Integer, ByVal nLoadAddress As Integer)
        Dim oOutputStream As FileStream = Nothing
        Dim oBinWriter As BinaryWriter
        Dim nChar As Integer
        Dim nRow As Integer

        Try
            oOutputStream = New FileStream(FileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            oBinWriter = New BinaryWriter(oOutputStream)

            If nLoadAddress <> -1 Then
                ' The address is written low byte first, and only its bits 0 to 15 are kept.
                oBinWriter.Write(CType(nLoadAddress And &HFFI, Byte))
                oBinWriter.Write(CType((nLoadAddress And &HFF00I) >> 8, Byte))
            End If

            ' With nChars of zero no bitmap bytes are written, and the file holds only the address
            ' header, if there is one.
            For nChar = nStartChar To (nStartChar + nChars - 1)
                For nRow = 0 To 7
                    oBinWriter.Write(m_oChars(nChar).GetCharData(nRow))
                Next
            Next

            oBinWriter.Close()
            oOutputStream.Close()
        Catch ex As Exception
            'Error Handling
            If oOutputStream IsNot Nothing Then oOutputStream.Close()
            MessageBox.Show("Unable to write the file '" & FileName & "': " & ex.Message, My.Settings.cfgAppName,
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row byte of one character from m_oChars.
    ''' </summary>
    Public Function GetCharData(ByVal nCharCode As Integer, ByVal nRow As Integer) As Byte
        Return m_oChars(nCharCode).GetCharData(nRow)
    End Function

    ''' <summary>
    ''' Copies a character's eight rows from its tCharData into a byte array, with row 0 at index 0.
    ''' </summary>
    Public Function GetCharData(ByVal nCharCode As Integer) As Byte()
        Dim byChar As Byte() = New Byte(8) {}
        Dim tChar As New Constants.tCharData

        tChar = m_oChars(nCharCode).GetCharData()
        byChar(0) = tChar.byRow0
        byChar(1) = tChar.byRow1
        byChar(2) = tChar.byRow2
        byChar(3) = tChar.byRow3
        byChar(4) = tChar.byRow4
        byChar(5) = tChar.byRow5
        byChar(6) = tChar.byRow6
        byChar(7) = tChar.byRow7
        Return byChar
    End Function

    ''' <summary>
    ''' Builds the bytes for one displayed character. When bLowerCase is set it reads the slot 256
    ''' above nCharCode, so code 1 reads slot 257. Underline replaces the bottom row, and bFlashOn
    ''' then inverts every row of the result.
    ''' </summary>
    Public Function GetCharData(ByVal nCharCode As Integer, ByVal bUnderline As Boolean, ByVal bLowerCase As Boolean, Optional ByVal bFlashOn As Boolean = False) As Byte()
        Dim byChar As Byte() = New Byte(8) {}
        Dim tChar As New Constants.tCharData

        'Get the original charcode
        If bLowerCase Then
            tChar = m_oChars(nCharCode + 256).GetCharData
        Else
            tChar = m_oChars(nCharCode).GetCharData
        End If
        'We need to do the underline now (we can only do the code we are working on, the REV version will happen later.
        If bUnderline Then
            ' Codes above 127 have their bottom row cleared instead of filled, so an underlined
            ' code 200 has an empty row 7 while an underlined code 65 has a solid one.
            If nCharCode > 127 Then
                tChar.byRow7 = 0
            Else
                tChar.byRow7 = 255
            End If
        End If
        byChar(0) = tChar.byRow0
        byChar(1) = tChar.byRow1
        byChar(2) = tChar.byRow2
        byChar(3) = tChar.byRow3
        byChar(4) = tChar.byRow4
        byChar(5) = tChar.byRow5
        byChar(6) = tChar.byRow6
        byChar(7) = tChar.byRow7
        ' Not on a Byte flips all eight bits, e.g. 0x3C becomes 0xC3, the same inversion
        ' GetRevCharData performs with Xor.
        If bFlashOn Then
            byChar(0) = Not byChar(0)
            byChar(1) = Not byChar(1)
            byChar(2) = Not byChar(2)
            byChar(3) = Not byChar(3)
            byChar(4) = Not byChar(4)
            byChar(5) = Not byChar(5)
            byChar(6) = Not byChar(6)
            byChar(7) = Not byChar(7)
        End If
        Return byChar
    End Function

    ''' <summary>
    ''' Returns the reversed image of a character: each row is XORed with &amp;HFF, so 0x18 becomes
    ''' 0xE7 and a blank character becomes solid.
    ''' </summary>
    Public Function GetRevCharData(ByVal nCharCode As Integer) As Byte()
        Dim byChar As Byte() = New Byte(8) {}
        Dim tChar As New Constants.tCharData

        tChar = m_oChars(nCharCode).GetCharData()
        byChar(0) = tChar.byRow0 Xor &HFF
        byChar(1) = tChar.byRow1 Xor &HFF
        byChar(2) = tChar.byRow2 Xor &HFF
        byChar(3) = tChar.byRow3 Xor &HFF
        byChar(4) = tChar.byRow4 Xor &HFF
        byChar(5) = tChar.byRow5 Xor &HFF
        byChar(6) = tChar.byRow6 Xor &HFF
        byChar(7) = tChar.byRow7 Xor &HFF
        Return byChar
    End Function

    ''' <summary>
    ''' Returns a blank character: a new array whose rows are all zero.
    ''' </summary>
    Public Function GetNullCharData() As Byte()
        Dim byChar As Byte() = New Byte(8) {}

        byChar(0) = 0
        byChar(1) = 0
        byChar(2) = 0
        byChar(3) = 0
        byChar(4) = 0
        byChar(5) = 0
        byChar(6) = 0
        byChar(7) = 0
        Return byChar
    End Function

    ''' <summary>
    ''' Reads a row from m_oOrigChars, not from the m_oChars array that the loaders and SetCharData
    ''' write.
    ''' </summary>
    Public Function GetOrigCharData(ByVal nCharCode As Integer, ByVal nRow As Integer) As Byte
        Return m_oOrigChars(nCharCode).GetCharData(nRow)
    End Function

    ''' <summary>
    ''' Changes one row of one character and marks the set as edited; unlike the loaders, it doesn't
    ''' call SetModded here.
    ''' </summary>
    Public Sub SetCharData(ByVal nCharCode As Integer, ByVal nRow As Integer, ByVal byData As Byte)
        m_oChars(nCharCode).SetCharData(nRow, byData)
        m_bEdited = True
    End Sub

    ''' <summary>
    ''' Reports the per-character flag that decides whether the XML savers and GetModdedCharCount
    ''' include this slot.
    ''' </summary>
    Public Function GetCharModded(ByVal nCharCode As Integer) As Boolean
        Return m_oChars(nCharCode).GetModded()
    End Function
End Class
