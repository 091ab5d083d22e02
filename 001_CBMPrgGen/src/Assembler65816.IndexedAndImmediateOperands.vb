' Turns 65816 operand text into operand bytes for indexed and indirect-indexed addresses, quoted
' character immediates with one optional arithmetic step, the low or high byte of an immediate,
' and the 16-bit relative offset of PER. Each parser strips the surrounding syntax and then
' resolves what is left as a $ hex number, a decimal number, a label through FindLabel or a
' variable through FindVariable, writing the bytes into the ByRef tOperand24. The immediate-byte
' and PER parsers resolve symbols only when m_nPass is 2 or more and store placeholders before
' that. Conversion exceptions are returned as ErrNo.BoundaryError. Option Compare Text makes the
' InStr searches and the = and <> string comparisons case-insensitive.
Option Compare Text
Partial Public Class Assembler65816

    ''' <summary>
    ''' Parses an index-suffixed address such as $12,X or LABEL,Y and returns the resolved value, or
    ''' an ErrNo code when it is out of range or unknown. An nBytes of 1 allows 0 to 255 and stores
    ''' only byLOByte; any other nBytes allows 0 to 65535 and stores both bytes.
    ''' </summary>
    Private Function ValidIndirectXorYOperand65816(ByVal szOperand As String, ByVal nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer
        Dim nTmp As Integer
        Dim nValue As Integer
        Dim szContent As String
        Dim szVar As String

        Try

            ' Drops the two-character index suffix, so "$12,X" becomes "$12".
            szOperand = Left(szOperand, szOperand.Length - 2)
            If szOperand.StartsWith("$") Then
                'Hex-Zahl 
                szContent = szOperand.Remove(0, 1)
                nValue = Convert.ToInt32(szContent, 16)
            Else
                szContent = szOperand
                If IsNumeric(szContent) Then
                    'Dezimal-Zahl 
                    nValue = CInt(szContent)
                Else
                    ' A label takes precedence over a variable of the same name. A FindLabel
                    ' result of zero or more counts as found.
                    nTmp = FindLabel(szContent)
                    If nTmp >= 0 Then
                        nValue = nTmp
                    Else
                        ' A name that is neither a label nor a variable falls through as 0, not as
                        ' an error. Only a negative variable value yields UnknownLabelOrSymbol.
                        szVar = FindVariable(szContent, False)
                        If szVar <> "VARNOTFOUND" Then
                            nTmp = CInt(Val(szVar))
                        Else
                            nTmp = 0
                        End If
                        If nTmp >= 0 Then
                            nValue = nTmp
                        Else
                            Return ErrNo.UnknownLabelOrSymbol
                        End If
                    End If
                End If
            End If

            ' Example: "$1234,X" resolves to 4660. With nBytes 1 it fails the 0 to 255 check and
            ' returns BoundaryError. With nBytes 2 it passes and stores hi 18 ($12) and lo 52
            ' ($34).
            If nBytes = 1 Then
                If nValue < 0 Or nValue > 255 Then
                    Return ErrNo.BoundaryError
                End If
                sOperand.byLOByte = nValue
                Return nValue

            Else
                If (nValue < 0 Or nValue > 65535) Then
                    Return ErrNo.BoundaryError
                End If
                ' The shift keeps bits 8 to 15, which is the whole high byte because the value has
                ' already been limited to 65535.
                sOperand.byHIByte = nValue >> 8
                sOperand.byLOByte = nValue And 255
                Return nValue
            End If

        Catch exICE As System.InvalidCastException
            ' Every parse failure is returned as BoundaryError instead of being propagated,
            ' including a hex string that Convert.ToInt32 rejects and a decimal that is too large
            ' for CInt.
            Return ErrNo.BoundaryError
        Catch exIOE As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exAOE As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exFE As FormatException
            Return ErrNo.BoundaryError
        Catch exOE As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Uses the same resolution and byte storage as ValidIndirectXorYOperand65816, but for
    ''' parenthesised forms.
    ''' </summary>
    Private Function ValidIndirectXorYOperand(ByVal szOperand As String, ByVal nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer
        Dim nTmp As Integer
        Dim nValue As Integer
        Dim szContent As String
        Dim szVar As String

        Try

            ' Removes every "(" and then the last three characters, so both "($20),Y" and
            ' "($20,X)" reduce to "$20".
            szOperand = szOperand.Replace("(", "")
            szOperand = Left(szOperand, szOperand.Length - 3)

            If szOperand.StartsWith("$") Then
                'Hex-Zahl 
                szContent = szOperand.Remove(0, 1)
                nValue = Convert.ToInt32(szContent, 16)
            Else
                szContent = szOperand
                If IsNumeric(szContent) Then
                    'Dezimal-Zahl 
                    nValue = CInt(szContent)
                Else
                    nTmp = FindLabel(szContent)
                    If nTmp >= 0 Then
                        nValue = nTmp
                    Else
                        szVar = FindVariable(szContent, False)
                        If szVar <> "VARNOTFOUND" Then
                            nTmp = CInt(Val(szVar))
                        Else
                            nTmp = 0
                        End If
                        If nTmp >= 0 Then
                            nValue = nTmp
                        Else
                            Return ErrNo.UnknownLabelOrSymbol
                        End If
                    End If
                End If
            End If

            If nBytes = 1 Then
                If nValue < 0 Or nValue > 255 Then
                    Return ErrNo.BoundaryError
                End If
                sOperand.byLOByte = nValue
                Return nValue

            Else
                If (nValue < 0 Or nValue > 65535) Then
                    Return ErrNo.BoundaryError
                End If
                sOperand.byHIByte = nValue >> 8
                sOperand.byLOByte = nValue And 255
                Return nValue
            End If

        Catch exICE As System.InvalidCastException
            Return ErrNo.BoundaryError
        Catch exIOE As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exAOE As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exFE As FormatException
            Return ErrNo.BoundaryError
        Catch exOE As OverflowException
            Return ErrNo.BoundaryError
        End Try


    End Function

    ''' <summary>
    ''' Encodes an immediate character literal such as #"A" or #'A into byLOByte, optionally
    ''' followed by one operator and a right-hand operand. It returns ErrNo codes, never the
    ''' resulting value.
    ''' </summary>
    Private Function ValidImmediateTextOperand(ByVal szOperand As String, ByVal bTranslate As Boolean, ByRef sOperand As Constants.tOperand24) As Integer

        Dim szOp As String

        Try
            ' Index 2 is the character after the "#" and the opening quote. bTranslate selects the
            ' CBM-converted code instead of the plain ASCII code.
            szOp = szOperand.Chars(2)
            If bTranslate Then
                sOperand.byLOByte = oCharTrans.ASCIItoCBM(szOp, False)
            Else
                sOperand.byLOByte = oCharTrans.ASCII(szOp)
            End If

            ' Checks whether the character is enclosed in quotes:
            ' szOperand.Chars(1) = " and szOperand.Chars(3) = "
            ' or
            ' szOperand.Chars(1) = ' and szOperand.Chars(3) = '
            If szOperand.Length = 4 Then
                ' A literal closed by a matching quote at index 3, with nothing after it, returns
                ' here with the plain character code. The arithmetic below therefore runs only
                ' when more text follows, as in #"A"+1 or #'A+1.
                If szOperand.Chars(1) = """" And szOperand.Chars(3) = """" Or szOperand.Chars(1) = "'" And szOperand.Chars(3) = "'" Then
                    Return ErrNo.NoError
                End If
            End If

            ' With no operator anywhere, the literal stands alone, as in the unclosed form #'A.
            If szOperand.IndexOf("-") = -1 And szOperand.IndexOf("+") = -1 And szOperand.IndexOf("/") = -1 And szOperand.IndexOf("*") = -1 Then
                Return ErrNo.NoError
            End If

            Dim szValue As String
            Dim szTmp As String = ""
            Dim bIsWord As Boolean = False
            Dim bIsByte As Boolean = False

            ' Apply the arithmetic to the converted character.
            If InStr(szOperand, "*") <> 0 Then

                ' Only the first operator found, in the order *, -, +, /, is applied, and only
                ' once. The left side is the character code already stored and the right side is
                ' szParts(1). A split into more than two parts is rejected as SyntaxError, as in
                ' #"-"-1, where the quoted character is itself the operator.
                Dim szParts As String() = szOperand.Split("*")
                If szParts.Count > 2 Then
                    Return ErrNo.SyntaxError
                End If
                szValue = GetOperandValue(szParts(1), bIsWord, bIsByte, szTmp)
                ' GetOperandValue resolves the right side. Its "~~INVALID__VAR~~" result is
                ' returned as BoundaryError, and any other non-numeric result as InvalidNumber.
                If szValue = "~~INVALID__VAR~~" Then
                    Return ErrNo.BoundaryError
                End If
                If Not IsNumeric(szValue) Then
                    Return ErrNo.InvalidNumber
                End If
                ' Example: with a character code of 65, #"A"*2 stores 130.
                sOperand.byLOByte *= Val(szValue)

            ElseIf InStr(szOperand, "-") <> 0 Then

                Dim szParts As String() = szOperand.Split("-")
                If szParts.Count > 2 Then
                    Return ErrNo.SyntaxError
                End If
                szValue = GetOperandValue(szParts(1), bIsWord, bIsByte, szTmp)
                If szValue = "~~INVALID__VAR~~" Then
                    Return ErrNo.BoundaryError
                End If
                If Not IsNumeric(szValue) Then
                    Return ErrNo.InvalidNumber
                End If
                ' Example: with a character code of 65, #"A"-1 stores 64.
                sOperand.byLOByte -= Val(szValue)

            ElseIf InStr(szOperand, "+") <> 0 Then

                Dim szParts As String() = szOperand.Split("+")
                If szParts.Count > 2 Then
                    Return ErrNo.SyntaxError
                End If
                szValue = GetOperandValue(szParts(1), bIsWord, bIsByte, szTmp)
                If szValue = "~~INVALID__VAR~~" Then
                    Return ErrNo.BoundaryError
                End If
                If Not IsNumeric(szValue) Then
                    Return ErrNo.InvalidNumber
                End If
                sOperand.byLOByte += Val(szValue)

            ElseIf InStr(szOperand, "/") <> 0 Then

                Dim szParts As String() = szOperand.Split("/")
                If szParts.Count > 2 Then
                    Return ErrNo.SyntaxError
                End If
                szValue = GetOperandValue(szParts(1), bIsWord, bIsByte, szTmp)
                If szValue = "~~INVALID__VAR~~" Then
                    Return ErrNo.BoundaryError
                End If
                If Not IsNumeric(szValue) Then
                    Return ErrNo.InvalidNumber
                End If
                ' Val returns a Double, so the quotient is converted back on assignment. A divisor
                ' of 0 gives infinity, and its conversion throws OverflowException, which is
                ' returned as BoundaryError.
                sOperand.byLOByte /= Val(szValue)

            End If

            Return ErrNo.NoError

        Catch exICE As System.InvalidCastException
            Return ErrNo.BoundaryError
        Catch exIOR As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exAOR As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exFE As FormatException
            Return ErrNo.BoundaryError
        Catch exOE As OverflowException
            Return ErrNo.BoundaryError
        End Try
    End Function

    ''' <summary>
    ''' Resolves the low byte of an immediate such as #&lt;$1234 into byLOByte and returns the
    ''' resolved number. Before pass 2, a symbol gets the placeholder 255 in both bytes.
    ''' </summary>
    Private Function ValidImmediateLOOperand(ByVal szOperand As String, ByRef sOperand As Constants.tOperand24) As Integer

        Dim nValue As Integer
        Dim szContent As String
        Dim nTmp As Integer
        Dim szVar As String

        Try
            ' A leading "#" is removed together with the character after it, the "<" of #<VALUE.
            ' The Replace then removes any "<" still left.
            If InStr(szOperand, "#") = 1 Then
                szOperand = Right(szOperand, Len(szOperand) - 2)
            End If

            szOperand = szOperand.Replace("<", "")

            If szOperand.StartsWith("$") Then
                'Hexzahl 
                szContent = szOperand.Remove(0, 1)
                ' Example: "$1234" gives 4660, stored as lo 52 ($34) with byHIByte cleared.
                nValue = Convert.ToInt32(szContent, 16)
                sOperand.byLOByte = nValue And 255
                sOperand.byHIByte = 0
            Else
                szContent = szOperand
                If IsNumeric(szContent) Then
                    'Dezimal-Zahl 
                    nValue = CInt(szContent)
                    sOperand.byLOByte = nValue And 255
                Else
                    ' Symbols are resolved only from pass 2 on.
                    If m_nPass >= 2 Then
                        ' On an empty string, Chars(0) throws IndexOutOfRangeException, which is
                        ' returned as BoundaryError.
                        If szContent.Chars(0) = "#" Then
                            szContent = Right(szContent, Len(szContent) - 1)
                        End If
                        If IsNumeric(szContent) Then
                            'Dezimal-Zahl 
                            nValue = CInt(szContent)
                        Else
                            nTmp = FindLabel(szContent)
                            If nTmp >= 0 Then
                                sOperand.byLOByte = nTmp And 255
                            Else
                                szVar = FindVariable(szContent, False)
                                If szVar <> "VARNOTFOUND" Then
                                    nTmp = CInt(Val(szVar))
                                Else
                                    nTmp = 0
                                End If
                                If nTmp >= 0 Then
                                    nValue = nTmp
                                    sOperand.byLOByte = nValue And 255
                                Else
                                    Return ErrNo.UnknownLabelOrSymbol
                                End If
                            End If
                        End If
                    Else
                        ' Returning NoError with a placeholder lets the first pass continue while
                        ' the symbol is still unresolved.
                        sOperand.byHIByte = 255
                        sOperand.byLOByte = 255
                        Return ErrNo.NoError
                    End If
                End If
            End If

            ' The return value is nValue, the full resolved number, not the masked byte.
            Return nValue

        Catch exICE As System.InvalidCastException
            Return ErrNo.BoundaryError
        Catch exIOE As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exAOE As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exFE As FormatException
            Return ErrNo.BoundaryError
        Catch exOE As OverflowException
            Return ErrNo.BoundaryError
        End Try
    End Function

    ''' <summary>
    ''' Counterpart of ValidImmediateLOOperand for the high byte, as in #&gt;$1234. Bits 8 to 15 of
    ''' the value go into byLOByte, the field that carries a one-byte immediate.
    ''' </summary>
    Private Function ValidImmediateHIOperand(ByVal szOperand As String, ByRef sOperand As Constants.tOperand24) As Integer

        Dim nValue As Integer
        Dim szContent As String
        Dim nTmp As Integer
        Dim szVar As String

        Try
            If InStr(szOperand, "#") = 1 Then
                szOperand = Right(szOperand, Len(szOperand) - 2)
            End If

            szOperand = szOperand.Replace(">", "")

            If szOperand.StartsWith("$") Then
                'Hexzahl
                szContent = szOperand.Remove(0, 1)
                nValue = Convert.ToInt32(szContent, 16)
                ' Example: "$1234" gives (4660 And 65280) >> 8 = 18 ($12). Bits above 15 are
                ' discarded.
                sOperand.byLOByte = (nValue And 65280) >> 8
                sOperand.byHIByte = 0
            Else
                szContent = szOperand
                If IsNumeric(szContent) Then
                    'Dezimal-Zahl 
                    nValue = CInt(szContent)
                    sOperand.byLOByte = (nValue And 65280) >> 8
                Else
                    If m_nPass >= 2 Then
                        If szContent.Chars(0) = "#" Then
                            szContent = Right(szContent, Len(szContent) - 1)
                        End If
                        If IsNumeric(szContent) Then
                            'Dezimal-Zahl 
                            nValue = CInt(szContent)
                        Else
                            nTmp = FindLabel(szContent)
                            If nTmp >= 0 Then
                                sOperand.byLOByte = (nTmp And 65280) >> 8
                            Else
                                szVar = FindVariable(szContent, False)
                                If szVar <> "VARNOTFOUND" Then
                                    nTmp = CInt(Val(szVar))
                                Else
                                    nTmp = 0
                                End If
                                If nTmp >= 0 Then
                                    nValue = nTmp
                                    sOperand.byLOByte = (nValue And 65280) >> 8
                                Else
                                    Return ErrNo.UnknownLabelOrSymbol
                                End If
                            End If
                        End If
                    Else
                        ' The first-pass placeholder here is 255 in byLOByte, with byHIByte 0.
                        sOperand.byHIByte = 0
                        sOperand.byLOByte = 255
                        Return ErrNo.NoError
                    End If
                End If
            End If

            Return nValue

        Catch exICE As System.InvalidCastException
            Return ErrNo.BoundaryError
        Catch exIOE As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exAOE As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exFE As FormatException
            Return ErrNo.BoundaryError
        Catch exOE As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Computes the signed 16-bit relative operand of PER, from the current location to a hex,
    ''' decimal or label target. It stores the result low byte first in byLOByte and byHIByte and
    ''' returns an ErrNo code.
    ''' </summary>
    Private Function ValidPEROperand(ByVal szOperand As String, ByVal nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer

        Dim szContent As String
        Dim nOffsetInBytes As Integer
        Dim nSourceAddress As Integer = 0
        Dim nDestinationAddress As Integer = 0

        Try

            If szOperand.StartsWith("$") Then
                'Hex-Zahl
                szContent = szOperand.Replace("$", "")
                ' The current program's m_nStartAddress plus its m_nSize is the address at which
                ' this instruction is being assembled.
                nSourceAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                nDestinationAddress = Convert.ToInt32(szContent, 16)
            Else
                szContent = szOperand
                If IsNumeric(szContent) Then
                    'Dezimal-Zahl 
                    nSourceAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                    nDestinationAddress = CInt(szContent)
                Else
                    If m_nPass >= 2 Then
                        ' The source address is the current location; the destination is looked up as a label.
                        nSourceAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                        ' A negative FindLabel result counts as not found.
                        nDestinationAddress = FindLabel(szContent)
                        If nDestinationAddress >= 0 Then
                        Else
                            Return ErrNo.UnknownLabelOrSymbol
                        End If
                    Else
                        ' Labels are not resolved yet on the first pass; use a placeholder value.
                        sOperand.byHIByte = 255
                        sOperand.byLOByte = 255

                        Return ErrNo.NoError
                    End If
                End If
            End If
            ' The offset is measured from the end of the three-byte instruction. Example: source
            ' $1000 and target $1010 give 16 - 3 = 13, stored as lo 13 and hi 0. A difference
            ' outside the Int16 range makes Convert.ToInt16 throw OverflowException, which returns
            ' BoundaryError.
            nOffsetInBytes = Convert.ToInt16(nDestinationAddress - (nSourceAddress + 3))
            If nOffsetInBytes < -32768 Or nOffsetInBytes > 32767 Then
                Return ErrNo.BranchOutOfRange
            Else
                sOperand.byLOByte = nOffsetInBytes And 255
                ' Negative offsets come out in two's complement: -19 gives lo 237 ($ED) and hi 255
                ' ($FF).
                sOperand.byHIByte = (nOffsetInBytes And 65280) >> 8
                Return ErrNo.NoError
            End If

        Catch exICE As System.InvalidCastException
            Return ErrNo.BoundaryError
        Catch exIOE As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exAOE As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch exFE As FormatException
            Return ErrNo.BoundaryError
        Catch exOE As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    Private Function Calc16BitOffset(ByVal nSourceAddress As Integer, ByVal nDestinationAddress As Integer) As Integer

        '======================================================================
        '= Calculates the 16 bit branch offset
        '= 
        '= Parameters
        '=   nSourceAddress      Address in memory of the instruction
        '=   nDestinationAddress Address in memory of the branch target
        '======================================================================

        Dim nTmp As Integer

        nTmp = &H1000000

        ' The 3 is the instruction length, the same convention ValidPEROperand uses, so the offset
        ' counts from the next instruction. Example: source $2000 and target $2005 give 2.
        nTmp = nDestinationAddress - nSourceAddress - 3

        ' On the first pass any result is returned unchecked, since targets may still hold
        ' placeholder values. From pass 2 on, an offset beyond -32768 to 32767 is traced and
        ' returned as &H1000000, a value outside every valid 16-bit offset.
        If m_nPass >= 2 AndAlso (nTmp > 32767 Or nTmp < -32768) Then
            Trace.WriteLine("** CalcOffset ** Source Address " + nSourceAddress.ToString + " Destination Address " + nDestinationAddress.ToString + " Size " + nTmp.ToString)
            Return &H1000000
        Else
            Return nTmp
        End If

    End Function


End Class
