' Converts a tokenized Commodore BASIC program file into listing text. ImportFromPrg loads the
' file into a shared byte buffer and maps its load address to a machine. GenerateSource then walks
' that buffer line by line. It expands keyword tokens through CBasic and renders bytes inside
' quotes as screen-code strings, compressing repeated runs. The text is stored in
' m_szImportedText, so ImportedPrg holds a result only after ImportFromPrg has run.
Imports System.IO
Public Class cImportEngine
#Region "Machine Basic Program Types"

    ''' <summary>
    ''' Values are the load addresses a program file starts with, such as 2049 (&amp;H801) for the
    ''' C64. The 8k, 16k and 24k VIC20 members share &amp;H1201, so they compare equal.
    ''' </summary>
    Public Enum TargetBasicAddress As Integer
        Unknown = 0
        VIC20ExpNone = &H1001%
        VIC20Exp3K = &H401%
        VIC20Exp8k = &H1201%
        VIC20Exp16k = &H1201%
        VIC20Exp24k = &H1201%
        C64Prg = 2049
        C128Prg = 7169
    End Enum

#End Region

    Public Enum ProgTypes
        TypeIsPrg = 0
        TypeIsT64
        TypeIsD64
        TypeUnknown
        TypeC64
    End Enum

    ''' <summary>
    ''' Holds the whole file: bytes 0-1 are the load address and the program starts at index 2. It
    ''' is resized on every import.
    ''' </summary>
    Private m_byPrgBuffer(132000) As Byte

    Public ReadOnly Property ImportedPrg As String
        Get
            Return (m_szImportedText)
        End Get
    End Property

    Private m_szImportedText As String = ""
    Private m_szFileName As String
    Private m_oBasic As New CBasic

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Reading stops only when ReadByte throws at end of file, or when the buffer runs out, and the
    ''' Catch absorbs that. The Finally then trims the buffer and parses, and the method returns
    ''' True either way. The FileStream is opened before the Try, so a missing file raises to the
    ''' caller.
    ''' </summary>
    Public Function ImportFromPrg(ByVal szFilename As String) As Boolean
        Dim bParsable As Boolean = True
        Dim nStartAddress As Integer = 0
        Dim oInput As FileStream
        Dim oReader As BinaryReader
        Dim nMemPtr As Integer

        oInput = New FileStream(szFilename, FileMode.Open, FileAccess.Read)
        oReader = New BinaryReader(oInput)

        nMemPtr = 2
        m_szFileName = szFilename
        ReDim m_byPrgBuffer(132000)

        Try
            m_byPrgBuffer(0) = oReader.ReadByte()
            m_byPrgBuffer(1) = oReader.ReadByte()

            ' The address is little-endian: bytes 01 08 give 1 + 8*256 = 2049, which maps to
            ' C64Prg.
            nStartAddress = m_byPrgBuffer(0) Or (m_byPrgBuffer(1) * 256)

            While bParsable
                m_byPrgBuffer(nMemPtr) = oReader.ReadByte()
                nMemPtr += 1
            End While
        Catch ex As Exception
            bParsable = False
        Finally
            oReader.Close()
            oInput.Close()

            ' Keeps the bytes read plus ten zero bytes, so the parser's look-ahead at nMemPtr+1
            ' and +2 and its end check read zeros rather than running off the array.
            ReDim Preserve m_byPrgBuffer(nMemPtr + 10)

            GenerateSource(ProgTypes.TypeIsPrg, GetTargetTypeFromAddress(nStartAddress))
        End Try

        Return (True)
    End Function

    ''' <summary>
    ''' Unmatched addresses leave nRet at 0 (Unknown), and the shared VIC20 expansion address comes
    ''' back as VIC20Exp8k.
    ''' </summary>
    Private Function GetTargetTypeFromAddress(ByVal nAddress As Integer) As TargetBasicAddress

        Dim nRet As Integer = 0

        Select Case nAddress
            Case TargetBasicAddress.VIC20ExpNone
                nRet = TargetBasicAddress.VIC20ExpNone
            Case TargetBasicAddress.VIC20Exp3K
                nRet = TargetBasicAddress.VIC20Exp3K
            Case TargetBasicAddress.VIC20Exp8k, TargetBasicAddress.VIC20Exp16k, TargetBasicAddress.VIC20Exp24k
                nRet = TargetBasicAddress.VIC20Exp8k
            Case TargetBasicAddress.C64Prg
                nRet = TargetBasicAddress.C64Prg
            Case TargetBasicAddress.C128Prg
                nRet = TargetBasicAddress.C128Prg
        End Select

        Return (nRet)
    End Function

    ''' <summary>
    ''' Each line is a two-byte link, a two-byte line number, content bytes and a zero terminator.
    ''' nCharTotal is 1 while inside a quoted string, which switches bytes from token decoding to
    ''' screen-code naming.
    ''' </summary>
    Private Sub GenerateSource(ByVal nProgType As ProgTypes, ByVal nTargetMachine As Integer)

        Dim sbOutput As New System.Text.StringBuilder
        Dim bParsable As Boolean = True
        Dim nMemPtr As Integer
        Dim szToken As String
        Dim i As Integer
        Dim nCharTotal As Integer = 0
        Dim nLastLine As Integer = 0
        Dim nKeep As Integer = 0
        Dim szSpc As String = New String(Chr(0), 4)
        Dim nPointerInc As Integer
        Dim nChk As Integer = 0

        nMemPtr = 2
        Try
            While bParsable
                ' The link is read only to step past it; lines are taken in buffer order.
                nLastLine = m_byPrgBuffer(nMemPtr)
                nMemPtr += 1
                nLastLine = nLastLine Or (m_byPrgBuffer(nMemPtr) * 256)
                nMemPtr += 1
                ' The line number is also little-endian: bytes 0A 00 give 10.
                Dim nLineNum As UInt32 = CUInt(m_byPrgBuffer(nMemPtr))
                nMemPtr += 1
                nLineNum = nLineNum Or (CUInt(m_byPrgBuffer(nMemPtr)) * 256)
                nMemPtr += 1

                nCharTotal = 0

                sbOutput.Append(nLineNum.ToString & " ")
                While m_byPrgBuffer(nMemPtr) <> 0
                    If m_byPrgBuffer(nMemPtr) = Asc("£") Then
                        Trace.WriteLine("debug")
                    End If

                    Dim szcode As String = m_oBasic.GetScreenCodeString(m_byPrgBuffer(nMemPtr), False)


                    If nCharTotal Then
                        ' Are we based within a quote?
                        If 34 = m_byPrgBuffer(nMemPtr) Then
                            sbOutput.Append("""")
                            nCharTotal = 0
                        Else
                            If 42 = m_byPrgBuffer(nMemPtr) Then
                                sbOutput.Append("*")
                            Else
                                ' Exception to the rule
                                Dim bExceptionCase As Integer = 1
                                ' bExceptionCase is fixed at 1, and Not nKeep is -1 while nKeep
                                ' stays 0. The inner guards therefore always pass, so any byte
                                ' equal to its successor starts run handling.
                                If m_byPrgBuffer(nMemPtr) = m_byPrgBuffer(nMemPtr + 1) Then
                                    If bExceptionCase <> 0 OrElse 32 = m_byPrgBuffer(nMemPtr) OrElse m_byPrgBuffer(nMemPtr) = m_byPrgBuffer(nMemPtr + 2) Then
                                        If (Not nKeep) <> 0 OrElse 32 = m_byPrgBuffer(nMemPtr) OrElse szcode.Length > 1 Then
                                            Dim nCount As Integer = nMemPtr
                                            Dim nShowCount As Integer = 0

                                            ' Counts from nMemPtr itself, so nShowCount is at
                                            ' least 2. The count stops at the first differing
                                            ' byte, at latest the zero terminator.
                                            While m_byPrgBuffer(nMemPtr) = m_byPrgBuffer(nCount)
                                                nCount += 1
                                                nShowCount += 1
                                            End While

                                            If 32 = m_byPrgBuffer(nMemPtr) Then
                                                Dim szSpace As String = Space(nShowCount)
                                                sbOutput.Append(szSpace)
                                            Else
                                                Dim bShowStandalone As Boolean = False

                                                Select Case m_byPrgBuffer(nMemPtr)
                                                    ' Control and graphic-range bytes are written once
                                                    ' as a counted name with braces stripped and
                                                    ' re-added, so a name {x} repeated three times
                                                    ' becomes {x*3}.
                                                    Case 0 To &H1F, &H61 To &HC0
                                                        If nShowCount > 1 Then
                                                            szcode = Replace(szcode, "{", "")
                                                            szcode = Replace(szcode, "}", "")
                                                            If m_byPrgBuffer(nMemPtr) = &H20 Then
                                                                sbOutput.Append("{" + String.Format("space*{0}", nShowCount.ToString) + "}")
                                                            Else
                                                                sbOutput.Append("{" + String.Format("{0}*{1}", szcode, nShowCount.ToString) + "}")
                                                            End If
                                                        End If
                                                    Case Else
                                                        ' Other characters are expanded, written once per
                                                        ' occurrence.
                                                        Select Case nShowCount
                                                            Case 1
                                                                sbOutput.Append(szcode)
                                                            Case 2
                                                                sbOutput.Append(szcode + szcode)
                                                            Case Else
                                                                For i = 1 To nShowCount
                                                                    sbOutput.Append(szcode)
                                                                Next
                                                        End Select

                                                End Select
                                            End If

                                            ' Skips the rest of the run, and the loop's final
                                            ' increment passes its last byte. For a run of 3 at
                                            ' index 10, nMemPtr becomes 12 here, then 13.
                                            nMemPtr += (nShowCount - 1)

                                        Else
                                            sbOutput.Append(m_oBasic.GetScreenCodeString(m_byPrgBuffer(nMemPtr), False))
                                        End If
                                    Else
                                        sbOutput.Append(m_oBasic.GetScreenCodeString(m_byPrgBuffer(nMemPtr), False))
                                    End If
                                Else
                                    sbOutput.Append(m_oBasic.GetScreenCodeString(m_byPrgBuffer(nMemPtr), False))
                                End If
                            End If
                        End If
                    Else
                        ' Outside quotes, &H80-&HFE are tokens; &HFF falls through to the
                        ' screen-code string.
                        If m_byPrgBuffer(nMemPtr) >= &H80 AndAlso m_byPrgBuffer(nMemPtr) <= &HFE Then
                            If m_byPrgBuffer(nMemPtr) <= &HCB Then
                                sbOutput.Append(m_oBasic.GetTokenString(m_byPrgBuffer(nMemPtr)))
                            ElseIf m_byPrgBuffer(nMemPtr) = &HCE And m_byPrgBuffer(nMemPtr + 1) >= &H2 And m_byPrgBuffer(nMemPtr + 1) <= &HA Then
                                ' BASIC 7 keywords under prefix &HCE, from POT (&H2) to POINTER (&HA).
                                nMemPtr += 1
                                ' The second byte indexes this list minus 2, so CE 02 gives POT
                                ' and CE 0A gives POINTER.
                                sbOutput.Append(Split("POT,BUMP,PEN,RSPPOS,RSPRITE,RSPCOLOR,XOR,RWINDOW,POINTER", ",")(m_byPrgBuffer(nMemPtr) - 2))
                            ElseIf m_byPrgBuffer(nMemPtr) = &HFE And m_byPrgBuffer(nMemPtr + 1) >= &H2 And m_byPrgBuffer(nMemPtr + 1) <= &H37 Then
                                ' Only the second byte reaches GetTokenString; the &HFE prefix
                                ' itself produces no output.
                                nMemPtr += 1
                                sbOutput.Append(m_oBasic.GetTokenString(m_byPrgBuffer(nMemPtr)))
                            Else
                                sbOutput.Append(m_oBasic.GetTokenString(m_byPrgBuffer(nMemPtr)))
                            End If
                        ElseIf (m_byPrgBuffer(nMemPtr) >= &H20 AndAlso m_byPrgBuffer(nMemPtr) <= &H40) OrElse &H5B = m_byPrgBuffer(nMemPtr) OrElse &H5D = m_byPrgBuffer(nMemPtr) Then
                            sbOutput.Append(Chr(m_byPrgBuffer(nMemPtr)))
                            If 34 = m_byPrgBuffer(nMemPtr) Then
                                nCharTotal = 1
                            End If
                        ElseIf m_byPrgBuffer(nMemPtr) >= &H41 AndAlso m_byPrgBuffer(nMemPtr) <= &H5A Then
                            sbOutput.Append(Chr(m_byPrgBuffer(nMemPtr)))
                        Else
                            sbOutput.Append(szcode)
                        End If
                    End If

                    nMemPtr += 1
                End While
                nMemPtr += 1

                sbOutput.Append(vbCrLf)
                ' Two zero bytes in the next link field end the program; otherwise the next pass
                ' reads that link.
                bParsable = Not ((m_byPrgBuffer(nMemPtr) = 0) And (m_byPrgBuffer(nMemPtr + 1) = 0))
            End While

            Dim szMachineName As String = ""

            Select Case nTargetMachine
                Case TargetBasicAddress.C64Prg
                    szMachineName = "Commodore 64"
                Case TargetBasicAddress.VIC20ExpNone
                    szMachineName = "Unexpanded VIC20 / C16 / Plus4"
                Case TargetBasicAddress.VIC20Exp3K
                    szMachineName = "VIC20 with 3K expansion"
                Case TargetBasicAddress.VIC20Exp8k
                    szMachineName = "VIC20 with 8K expansion"
                Case TargetBasicAddress.VIC20Exp16k
                    szMachineName = "VIC20 with 16K expansion"
                Case TargetBasicAddress.VIC20Exp24k
                    szMachineName = "VIC20 with 24K expansion"
                Case TargetBasicAddress.C128Prg
                    szMachineName = "Commodore 128 BASIC 7/7.1"
                Case Else
                    szMachineName = "Unknown Machine"
            End Select

            ' Set only when parsing completes, so after a caught exception ImportedPrg keeps its
            ' earlier text.
            m_szImportedText = sbOutput.ToString
        Catch ex As EndOfStreamException
            bParsable = False
        Catch ex As Exception
            bParsable = False
        End Try
    End Sub

    ''' <summary>
    ''' Removes Chr(&amp;HA0) from both ends only; inner occurrences stay.
    ''' </summary>
    Private Function StripCharsFromFilename(ByVal szFileName As String) As String

        Dim szPadding As String = Chr(&HA0)

        Return szFileName.Trim(szPadding.ToCharArray)
    End Function

End Class
