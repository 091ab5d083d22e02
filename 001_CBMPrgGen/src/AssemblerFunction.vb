' Helpers that turn assembler source text into values and bytes. They cut a trailing ; comment
' while keeping a ; inside quoted text, find data directive words, read numbers written in $, %, @
' or decimal form, and encode fltp floats and bit patterns. The byte encoders append to the
' caller's list and return False on failure. GetErrorText turns the assembler's numeric codes into
' messages. Option Compare Text makes the module's text comparisons case-insensitive.
Option Compare Text
Option Explicit On
Option Infer Off

Module AssemblerFunction
    ''' <summary>
    ''' Returns the line up to, but not including, the ; that starts its comment, without trimming.
    ''' A line with no such ; comes back unchanged. A first pass counts quotes of both kinds and ;
    ''' so the scan strategy can be chosen.
    ''' </summary>
    Public Function StripComments(szLine As String, Optional ByRef szComment As String = "") As String
        Dim i As Integer
        Dim bInText As Boolean = False
        Dim szTextDelimiter As Char = """"
        Dim iTextDelimiterDouble As Integer = 0
        Dim iTextDelimiterSingle As Integer = 0
        Dim iCommentDelimiter As Integer = 0
        Dim szNewLine As String = szLine

        For i = 0 To szLine.Length - 1
            If szLine.Chars(i) = """" Then
                iTextDelimiterDouble += 1
            ElseIf szLine.Chars(i) = "'" Then
                iTextDelimiterSingle += 1
            ElseIf szLine.Chars(i) = ";" Then
                iCommentDelimiter += 1
            End If
        Next
        ' Two or more double quotes mark text; failing that, two or more apostrophes do. With at
        ' most one of each, the default double quote stays, so a lone apostrophe in a comment
        ' cannot open text.
        If iTextDelimiterDouble > 1 Then
            szTextDelimiter = """"
        ElseIf iTextDelimiterSingle > 1 Then
            szTextDelimiter = "'"
        End If
        If iTextDelimiterDouble = 0 And iTextDelimiterSingle = 0 Then
            For i = 0 To szLine.Length - 1
                If szLine.Chars(i) = ";" Then
                    szNewLine = Left(szLine, i)
                    Exit For
                End If
            Next
        Else
            ' With several ; the line is read forward, and the first ; outside text cuts it. In
            ' lda #";" ; note the first ; lies between the quotes, so the result is lda #";" with
            ' its trailing space.
            If iCommentDelimiter > 1 Then
                For i = 0 To szLine.Length - 1
                    If szLine.Chars(i) = szTextDelimiter Then
                        bInText = Not bInText
                    End If
                    If szLine.Chars(i) = ";" And bInText = False Then
                        szNewLine = Left(szLine, i)
                        Exit For
                    End If
                Next
            Else
                ' With one or no ; the line is read from its end, toggling at each quote. For a
                ' line ending in "a;b" the closing quote is met first, so the ; counts as inside
                ' text and the line is returned whole.
                For i = szLine.Length - 1 To 0 Step -1
                    If szLine.Chars(i) = szTextDelimiter Then
                        bInText = Not bInText
                    End If
                    If szLine.Chars(i) = ";" And bInText = False Then
                        szNewLine = Left(szLine, i)
                        Exit For
                    End If
                Next
            End If
        End If
        Return szNewLine
    End Function

    ''' <summary>
    ''' Uses a simpler rule than StripComments. A line with no double quote and an even or single
    ''' count of apostrophes is cut at its first ; and trimmed. Any other line is read from the end,
    ''' with either quote kind toggling text. Both scans start at index 1, so a ; in the first
    ''' column is not found.
    ''' </summary>
    Public Function StripCommentsBAK(szLine As String, Optional ByRef szComment As String = "") As String
        Dim i As Integer
        Dim bInText As Boolean = False
        Dim iCountApostrophes As Integer = 0
        Dim szNewLine As String = szLine

        For Each c As Char In szLine
            If c = "'" Then
                iCountApostrophes += 1
            End If
        Next
        ' Folding an even count into 1 lets the test below treat it like a single apostrophe. Only
        ' an odd count above one sends a line without double quotes to the backward scan.
        If iCountApostrophes Mod 2 = 0 Then
            iCountApostrophes = 1
        End If
        If Not ((szLine.Contains("""")) Or iCountApostrophes <> 1) Then
            For i = 1 To szLine.Length - 1
                If szLine.Chars(i) = ";" Then
                    szNewLine = Trim(Left(szLine, i))
                    Exit For
                End If
            Next
        Else
            For i = szLine.Length - 1 To 1 Step -1
                If szLine.Chars(i) = """" Or szLine.Chars(i) = "'" Then
                    bInText = Not bInText
                ElseIf szLine.Chars(i) = ";" And bInText = False Then
                    szNewLine = Left(szLine, i)
                    Exit For
                End If
            Next
        End If
        Return szNewLine
    End Function
    ''' <summary>
    ''' Searches anywhere in the line for a directive word followed by a space, ignoring case, and
    ''' passes the first match in this order to ProcessDirective. Otherwise it returns the marker
    ''' ##NODIRECTIVES##. Because "byte " needs the space, a bytes line skips the byte branch, but a
    ''' name such as mybyte followed by a space also matches.
    ''' </summary>
    Public Function ContainsDirective(szLine As String) As String
        If InStr(szLine, "byte ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "byte")
        ElseIf InStr(szLine, "bytes ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "bytes")
        ElseIf InStr(szLine, "word ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "word")
        ElseIf InStr(szLine, "words ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "word")
        ElseIf InStr(szLine, "long ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "long")
        ElseIf InStr(szLine, "longs ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "longs")
        ElseIf InStr(szLine, "text ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "text")
        ElseIf InStr(szLine, "fltp ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "fltp")
        ElseIf InStr(szLine, "null ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "null")
        ElseIf InStr(szLine, "ptext ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "ptext")
        ElseIf InStr(szLine, "bits ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "bits")
        ElseIf InStr(szLine, "dcb ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "DCB")
        ElseIf InStr(szLine, "dcw ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(szLine, "DCW")
        Else
            Return "##NODIRECTIVES##"
        End If

    End Function
    ''' <summary>
    ''' Returns the line unchanged. An empty line makes Chars(0) throw, and the Catch returns it
    ''' too.
    ''' </summary>
    Public Function ProcessDirective(szLine As String, szDirective As String) As String
        Try
            If Asc(szLine.Chars(0)) >= 65 And Asc(szLine.Chars(0)) <= 90 Then
                szDirective = szDirective.ToUpper
            End If
            Return szLine
        Catch ex As Exception
            Return szLine
        End Try

    End Function

    ''' <summary>
    ''' The text is trimmed, then a $ prefix reads the rest as hex, so $D020 gives 53280. Any other
    ''' text goes through the implicit String to Integer conversion, which throws on a non-number.
    ''' </summary>
    Public Function StringToNum(szString As String) As Integer
        szString = Trim(szString)
        If szString.StartsWith("$") Then
            szString = szString.Remove(0, 1)
            Return Convert.ToInt32(szString, 16)
        Else
            Return szString
        End If
    End Function

    ''' <summary>
    ''' Reads a number written with the $ hex, % binary or @ octal prefix, or in decimal. Throws
    ''' when the text is none of these.
    ''' </summary>
    Public Function ValueWithBase(ByVal szValue As String) As Integer
        ' The first character picks the base, so an empty string throws here. For example, %1010
        ' gives 10 and @17 gives 15.
        Select Case szValue(0)
            Case "$"c : Return Convert.ToInt32(szValue.Substring(1), 16)
            Case "%"c : Return Convert.ToInt32(szValue.Substring(1), 2)
            Case "@"c : Return Convert.ToInt32(szValue.Substring(1), 8)
            Case Else : Return CInt(szValue)
        End Select
    End Function


    ''' <summary>
    ''' The text of an assembler error code for the error list: the AssemblyError values, the
    ''' numeric codes of the operand, directive and macro parsers, and FindInstruction's -1 and -2.
    ''' </summary>
    Public Function GetErrorText(ByVal nError As Integer) As String
        ' Cases are tried in order and the first match wins. A code that is not listed, such as
        ' -99, comes back as Assembly error -99.
        Select Case nError
            Case AssemblyError.DuplicateLabel : Return "Label already defined"
            Case AssemblyError.InvalidVarLabel : Return "Name already used by a label, variable or instruction"
            Case AssemblyError.InvalidStartAddress, -4 : Return "Invalid start address"
            Case AssemblyError.StartAddressError, -6 : Return "No start address (*=) before this line"
            Case AssemblyError.UndocumentedOpcode : Return "Invalid instruction or addressing mode"
            Case AssemblyError.PCOverflow : Return "Program counter past $FFFF"
            Case AssemblyError.ImmediateOpBoundsError : Return "Immediate value out of range"
            Case AssemblyError.FuncArgCountError : Return "Wrong number of arguments"
            Case AssemblyError.ArgumentError : Return "Invalid argument"
            Case AssemblyError.OutOfMemory : Return "Line could not be assembled"
            Case -1 : Return "Unknown instruction or macro"
            Case -2 : Return "Addressing mode not available for this instruction"
            Case ErrNo.UnknownLabelOrSymbol : Return "Undefined label or variable"
            Case ErrNo.BranchOutOfRange : Return "Branch out of range"
            Case ErrNo.InvalidNumber : Return "Invalid number"
            Case ErrNo.SyntaxError : Return "Syntax error"
            Case ErrNo.BoundaryError : Return "Value out of range or not valid"
            Case -24 : Return "incbin file not found"
            Case -25 : Return "Invalid incbin arguments"
            Case -26 : Return "Program runs past the end of memory"
            Case -31 : Return "Invalid operand"
            Case -32 : Return "No Matching Start Definition"
            Case -33 : Return "No Matching End Definition"
            Case -34 : Return "Macro already defined"
            Case -35 : Return "Too many macro parameters"
            Case -41 : Return "Invalid align value"
            Case -42 : Return "Build cancelled"
            Case -43 : Return "incasm file not found"
            Case -44 : Return "incasm needs a file name"
            Case -45 : Return "Circular incasm"
            Case -46 : Return "A file cannot incasm itself"
            Case -48 : Return "zpopt takes on or off"
            Case -50 : Return "Warning takes on or off"
            Case -51 : Return "Invalid checksum"
            Case -52 : Return "Too few macro parameters"
            Case -54 : Return "Variable without a name"
            Case -55 : Return "Operator takes calc, hilo or lohi"
            Case -56 : Return "longa and longi take on or off"
            Case -62 : Return "export needs a label"
            Case -66 : Return "watch needs an expression"
            Case -67 : Return "Invalid charmap"
            Case -69 : Return "Invalid saveblock range"
            Case -76 : Return "debugstartaddress needs an address"
            Case -77 : Return "Macro parameters count from 1"
            Case -78 : Return "Invalid padbyte"
            Case Else : Return "Assembly error " & nError.ToString
        End Select
    End Function

    ''' <summary>
    ''' A number as the five bytes of a Commodore floating point value (fltp): the exponent + 128,
    ''' then four mantissa bytes with the sign in the top bit of the first, as the BASIC ROM keeps
    ''' them. 0 gives five zero bytes. Returns False when the value does not fit the format.
    ''' </summary>
    Public Function GetCBMFloatBytes(ByVal dValue As Double, ByVal lBytes As List(Of Byte)) As Boolean
        ' Zero has no normalised mantissa, so all five bytes are 0, the exponent byte included.
        If dValue = 0 Then
            lBytes.AddRange(New Byte() {0, 0, 0, 0, 0})
            Return True
        End If

        Dim bNegative As Boolean = dValue < 0
        ' The exponent puts the magnitude in [0.5, 1) times 2^exponent, and the mantissa scales
        ' that fraction to 32 bits. For 10 the exponent is 4 and 10/16 = 0.625, giving mantissa
        ' $A0000000 and bytes $84 $20 00 00 00.
        Dim nExponent As Integer = CInt(Math.Floor(Math.Log(Math.Abs(dValue), 2))) + 1
        Dim lMantissa As Long = CLng(Math.Round(Math.Abs(dValue) / Math.Pow(2, nExponent) * 4294967296.0))

        ' Rounding may carry into a 33rd bit: the mantissa is then halved.
        If lMantissa >= 4294967296L Then
            lMantissa = lMantissa >> 1
            nExponent += 1
        End If
        ' Exponent byte 0 means zero, so only magnitudes from 2^-128 up to below 2^127 fit. The
        ' check comes before any Add, so a False result leaves lBytes untouched.
        If nExponent + 128 < 1 Or nExponent + 128 > 255 Then Return False

        lBytes.Add(CByte(nExponent + 128))
        ' The mantissa lies in $80000000..$FFFFFFFF, so its top bit is always set and can be
        ' replaced by the sign. For example, -1 gives $81 $80 00 00 00.
        lBytes.Add(CByte(((lMantissa >> 24) And &H7F) Or If(bNegative, &H80, 0)))
        lBytes.Add(CByte((lMantissa >> 16) And &HFF))
        lBytes.Add(CByte((lMantissa >> 8) And &HFF))
        lBytes.Add(CByte(lMantissa And &HFF))
        Return True
    End Function

    ''' <summary>
    ''' A bit pattern (bits), highest bit first: 1, *, # and X set a bit, 0, . and - clear it, so
    ''' "..####.." gives $3C. Every 8 characters make a byte; a shorter last group is filled with
    ''' clear bits. Returns False for an empty pattern or any other character.
    ''' </summary>
    Public Function GetBitPatternBytes(ByVal szPattern As String, ByVal lBytes As List(Of Byte)) As Boolean
        ' Spaces are removed first, so groups may be written apart, as in ..## ##..
        szPattern = szPattern.Replace(" ", "")
        If szPattern = "" Then Return False

        ' Padding with 0 to the next multiple of 8 fills the last byte, so 101 becomes 10100000,
        ' giving $A0.
        szPattern = szPattern.PadRight(((szPattern.Length + 7) \ 8) * 8, "0"c)
        For nStart As Integer = 0 To szPattern.Length - 1 Step 8
            Dim nByte As Integer = 0
            ' Each character shifts the byte left before setting bit 0, so the first character
            ' lands in bit 7.
            For Each ch As Char In szPattern.Substring(nStart, 8)
                nByte = nByte << 1
                Select Case ch
                    Case "1"c, "*"c, "#"c, "X"c : nByte = nByte Or 1
                    Case "0"c, "."c, "-"c
                    ' A wrong character returns at once, and the bytes of groups already finished
                    ' stay in lBytes.
                    Case Else : Return False
                End Select
            Next
            lBytes.Add(CByte(nByte))
        Next

        Return True
    End Function

End Module
