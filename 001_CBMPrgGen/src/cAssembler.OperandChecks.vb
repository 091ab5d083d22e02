' Validates and encodes the operand text of one instruction for several addressing modes: absolute
' indexed, indirect indexed, immediate character, immediate low or high byte, and relative branch.
' Apart from the character method, each strips the mode's syntax and reads the rest in one of
' three ways: as hexadecimal after a $, as a decimal number, or as a name looked up with
' FindLabel, falling back to FindVariable except for branches. It then range-checks the result and
' writes it into the ByRef tOperand. Methods return a value (or 0) on success and an ErrNo code on
' failure, and every one maps conversion exceptions to ErrNo.BoundaryError. Most depend on
' m_nPass: before pass 2 an unresolved name gets placeholder bytes and a return of 0, while later
' passes must resolve it. Option Compare Text makes the = comparisons and InStr searches here
' case-insensitive.
Option Compare Text

Imports CBMPrgGen.Constants

Partial Public Class cAssembler

    ''' <summary>
    ''' Encodes an absolute operand indexed by X or Y, such as $FC01,X, into one or two bytes
    ''' depending on nBytes. On success it returns the resolved value. In pass 1 an unresolved name
    ''' yields placeholder bytes $FF $FF and a return of 0.
    ''' </summary>
    Private Function ValidAbsoluteXorYOperand(ByVal szOperand As String,
                                              ByVal nBytes As Integer,
                                              ByRef sOperand As tOperand) As Integer

        Dim szValue As String
        Dim nValue As Integer
        ' Filled by FindLabel through its second argument and added to a label's address only when
        ' the current program has a nonzero m_nRelocDelta.
        Dim nRelocationValue As Integer = 0

        Try
            ' Drops the last two characters, so the text must end in the index suffix: $FC01,X
            ' becomes $FC01.
            szOperand = Left(szOperand, szOperand.Length - 2)    ' ** remove the offset

            ' ** is the value passed as HEX e.g. $fc01
            If szOperand.StartsWith("$") Then
                szValue = szOperand.Remove(0, 1)
                ' The hex value is parsed into an Integer, held in the String variable and read
                ' back with CInt, so $FC01 gives 64513. Invalid hex digits raise FormatException,
                ' which the catch turns into a boundary error.
                szValue = Convert.ToInt32(szValue, 16)
                nValue = CInt(szValue)
            Else
                szValue = szOperand
                ' IsNumeric decides between a literal number and a symbol name, so text that
                ' parses as a number is never looked up as a label.
                If IsNumeric(szValue) Then
                    ' ** value is an actual decimal number
                    nValue = CInt(szValue)
                Else
                    ' ** or... it's a label or variable
                    If m_nPass < 2 Then
                        ' Before pass 2 no lookup is made; placeholder bytes $FF $FF are stored
                        ' and 0 is returned.
                        sOperand.byHIByte = 255
                        sOperand.byLOByte = 255
                        ValidAbsoluteXorYOperand = 0
                        Exit Function
                    End If
                    Dim nLabel As Integer

                    ' A negative result from FindLabel sends the name on to the variable lookup.
                    nLabel = FindLabel(szValue, nRelocationValue)
                    If nLabel >= 0 Then
                        nValue = nLabel
                        If m_cPrograms(m_nCurrentPrg).m_nRelocDelta <> 0 Then
                            nValue = nValue + nRelocationValue
                        End If
                    Else

                        Dim nVar As Integer

                        Dim bRetValIsNumeric As Boolean = False
                        Dim szRetVal As String
                        szRetVal = FindVariable(szValue, bRetValIsNumeric)
                        ' FindVariable signals a missing name with the text VARNOTFOUND. A found
                        ' value is parsed with Convert.ToInt32, so a value that is not an integer
                        ' string raises FormatException and ends as a boundary error.
                        If szRetVal <> "VARNOTFOUND" Then     ' ** *** there was a return value, check it
                            nVar = Convert.ToInt32(szRetVal)
                        Else
                            ' An unknown name is an error only from pass 2 on, since earlier
                            ' passes returned above.
                            Return ErrNo.UnknownLabelOrSymbol
                        End If

                        ' Negative variable values are rejected as unknown symbols rather than
                        ' wrapped like literal values below.
                        If nVar >= 0 Then
                            ' ** variables that hold decimal numbers are always converted to HEX
                            nValue = nVar
                        Else
                            Return ErrNo.UnknownLabelOrSymbol
                        End If

                    End If
                End If
            End If

            ' ** the value makes sense.. store it.
            ' ** LO and HI bytes are the way they are due to CPU 
            If m_bCanRelocateFirstOp = True Or m_bCanRelocateSecondOp = True Then
            End If

            ' Negative values are wrapped into two's complement for the operand width. With one
            ' byte, -1 becomes 255 + -1 + 1 = 255; with two bytes, -2 becomes 65534. Values below
            ' -256 or -65536 stay negative for the checks that follow.
            If nBytes = 1 Then    ' ** we only want to use the LO value
                If nValue < 0 Then
                    ' ** overflowed...
                    nValue = (255 + nValue + 1)
                End If
            Else
                If nValue < 0 Then
                    nValue = ((65535 + nValue) + 1)
                End If
            End If

            If nBytes = 1 Then    ' ** one byte operand
                If (nValue < 0) Or (nValue > 255) Then
                    Return ErrNo.BoundaryError
                Else
                    sOperand.byLOByte = CByte(nValue)
                    ' The returned value is the wrapped one, so a literal -1 comes back as 255.
                    Return nValue    ' ** successful assignment
                End If
            Else    ' ** else we work with 2 bytes
                ' In pass 1 a two-byte value is clamped into 0 to 65535 instead of failing, so
                ' 70000 encodes as $FFFF; from pass 2 on the same value returns BoundaryError.
                If m_nPass = 1 Then
                    If nValue < 0 Then nValue = 0
                    If nValue > 65535 Then nValue = 65535
                End If
                If ((nValue < 0) Or (nValue > 65535)) And (m_nPass > 1) Then
                    Return ErrNo.BoundaryError
                Else
                    ' The high byte goes into byHIByte and the low byte into byLOByte, so $FC01
                    ' (64513) gives HI 252 ($FC) and LO 1.
                    sOperand.byHIByte = CByte(nValue >> 8)
                    sOperand.byLOByte = CByte(nValue And 255)
                    Return nValue    ' ** successful assignment
                End If
            End If

        Catch ex As InvalidCastException
            ' Failures from CInt, Convert.ToInt32 and CByte, bad hex digits and out-of-range
            ' indexes all surface here as a boundary error instead of propagating.
            Return ErrNo.BoundaryError
        Catch ex As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As FormatException
            Return ErrNo.BoundaryError
        Catch ex As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Encodes an indirect indexed operand such as ($FB),Y or ($FB,X). Unlike the absolute variant
    ''' it has no pass-1 placeholder and adds no relocation to labels. It accepts a variable only
    ''' when FindVariable flags it as numeric.
    ''' </summary>
    Private Function ValidIndirectXorYOperand(ByVal szOperand As String,
                                              ByVal nBytes As Integer,
                                              ByRef sOperand As tOperand) As Integer

        Dim szValue As String
        Dim nValue As Integer

        Try
            szOperand = szOperand.Replace("(", "")
            ' After every ( is removed, the last three characters are dropped. ($FB),Y becomes
            ' $FB),Y and then $FB; ($FB,X) becomes $FB,X) and then $FB.
            szOperand = Left(szOperand, szOperand.Length - 3)    ' ** remove the ",X" or ",Y"

            ' ** is the value passed as HEX e.g. $fc01
            If szOperand.StartsWith("$") Then
                szValue = szOperand.Remove(0, 1)
                nValue = System.Convert.ToInt32(szValue, 16)
            Else
                szValue = szOperand
                If IsNumeric(szValue) Then
                    ' ** value is an actual decimal number
                    nValue = CInt(szValue)
                Else
                    ' ** or... it's a label or variable
                    Dim nLabel As Integer

                    Dim dummy As Integer = 0
                    ' The relocation value returned through the second argument is discarded here.
                    nLabel = FindLabel(szValue, dummy)
                    If nLabel >= 0 Then
                        nValue = nLabel
                    Else

                        Dim nVar As Integer

                        Dim bRetValIsNumeric As Boolean = False
                        Dim szRetVal As String
                        szRetVal = FindVariable(szValue, bRetValIsNumeric)
                        If szRetVal <> "VARNOTFOUND" Then     ' ** *** there was a return value, check it
                            ' Val reads the leading number of the returned text and gives 0 for
                            ' text that does not start with one, so no exception arises here.
                            nVar = Val(szRetVal)
                        Else
                            ' A missing variable also yields 0, and whether it is accepted then
                            ' depends only on the flag FindVariable left, checked below.
                            nVar = 0
                        End If

                        ' Only non-negative values from variables flagged numeric are used;
                        ' anything else is an unknown symbol.
                        If (nVar >= 0) And (bRetValIsNumeric = True) Then
                            ' ** variables that hold decimal numbers are always converted to HEX
                            nValue = nVar
                        Else
                            Return ErrNo.UnknownLabelOrSymbol
                        End If

                    End If
                End If
            End If

            ' ** the value makes sense.. store it.
            ' ** LO and HI bytes are the way they are due to CPU 
            If nBytes = 1 Then    ' ** we only want to use the LO value
                ' Same two's complement wrap as for absolute operands: -1 becomes 255 with one
                ' byte and 65535 with two.
                If nValue < 0 Then
                    ' ** overflowed...
                    nValue = ((255 + nValue) + 1)
                End If
            Else
                If nValue < 0 Then
                    nValue = ((65535 + nValue) + 1)
                End If
            End If

            If nBytes = 1 Then    ' ** one byte operand
                If (nValue < 0) Or (nValue > 255) Then
                    Return ErrNo.BoundaryError
                Else
                    sOperand.byLOByte = CByte(nValue)
                    Return nValue    ' ** successful assignment
                End If
            Else    ' ** else we work with 2 bytes
                ' Values that remain negative after the wrap, but are not below -65535, pass this
                ' check. CByte then cannot convert them, so they end in the OverflowException
                ' handler as a boundary error.
                If (nValue < -65535) Or (nValue > 65535) Then
                    Return ErrNo.BoundaryError
                Else
                    sOperand.byHIByte = CByte(nValue >> 8)
                    sOperand.byLOByte = CByte(nValue And 255)
                    Return nValue    ' ** successful assignment
                End If
            End If

        Catch ex As InvalidCastException
            Return ErrNo.BoundaryError
        Catch ex As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As FormatException
            Return ErrNo.BoundaryError
        Catch ex As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Encodes an immediate character operand such as #'H' or #"H" as one byte, optionally followed
    ''' by one arithmetic step like #'H'+$20. Success returns 0, not the byte value.
    ''' </summary>
    Private Function ValidImmediateTextOperand(ByVal szOperand As String,
                                               ByVal bTranslate As Boolean,
                                               ByRef sOperand As tOperand) As Integer

        Try
            ' Index 2 is the character between the quotes when the text starts with # and a quote,
            ' for example H in #'H'. Text shorter than three characters throws
            ' IndexOutOfRangeException and ends as a boundary error.
            Dim szValue As String = szOperand(2)

            ' ** should we translate the character into cbm? 
            ' ** that could be done on-the-fly(OpenCBM) or PRECOMPILED(KickAss)
            If bTranslate = True Then
                ' ** MUST BE 2 for the case (* - 4)
                sOperand.byLOByte = oCharTrans.ASCIItoCBM(szValue, False)
            Else
                sOperand.byLOByte = oCharTrans.ASCII(szValue)
            End If

            ' ** if there is something like:
            ' ** LDA # 'H'+$20 
            ' ** handle it..
            If (szOperand.Length > 3) AndAlso (szOperand.Substring(4).Trim() = "") Then
                ' A bare quoted character with nothing after the closing quote returns here.
                ' Because of this, #'+' stores the plus sign itself rather than being treated as
                ' arithmetic. Mismatched quotes fall through to the operator scan.
                If ((szOperand(1) = """") And (szOperand(3) = """")) Or ((szOperand(1) = "'") And (szOperand(3) = "'")) Then
                    Return 0
                End If
            End If

            ' ** check for a simple calculator
            ' ** add many as necessary...
            If ((szOperand.IndexOf("-") = -1) And (szOperand.IndexOf("+") = -1) And (szOperand.IndexOf("/") = -1) And (szOperand.IndexOf("*") = -1)) = True Then
                ' With no operator anywhere in the text, the translated byte is final.
                Return 0
            End If

            Dim sLabel As String = ""
            Dim bLabelIsAddress As Boolean = False
            Dim bLabelIsReloc As Boolean = False

            ' ** do we have addition or subtraction?
            If InStr(szOperand, "*") <> 0 Then
                ' Only the first operator found, in the order *, -, +, /, is applied, and the text
                ' must split into exactly two parts on it. For example, #'A'--1 splits into three
                ' parts and is a syntax error.
                Dim szSplitOperator() As String = szOperand.Split(New Char() {"*"c})
                If szSplitOperator.Count > 2 Then
                    Return ErrNo.SyntaxError
                Else
                    ' The right-hand side is resolved by GetOperandValue. Its special result
                    ' ~~INVALID__VAR~~ means a bad variable, and a non-numeric result means an
                    ' invalid number.
                    szValue = GetOperandValue(szSplitOperator(1), bLabelIsAddress, bLabelIsReloc, sLabel, False)
                    If szValue = "~~INVALID__VAR~~" Then
                        Return ErrNo.BoundaryError
                    End If
                    If Not IsNumeric(szValue) Then
                        Return ErrNo.InvalidNumber
                    End If
                    ' Val returns a Double, so CByte rounds the product, and anything outside 0 to
                    ' 255 overflows into a boundary error. A byte of 72 times 4 gives 288 and
                    ' fails.
                    sOperand.byLOByte = CByte(sOperand.byLOByte * Val(szValue))
                End If
            ElseIf InStr(szOperand, "-") <> 0 Then
                Dim szSplitOperator() As String = szOperand.Split(New Char() {"-"c})
                If szSplitOperator.Count > 2 Then
                    Return ErrNo.SyntaxError
                Else
                    szValue = GetOperandValue(szSplitOperator(1), bLabelIsAddress, bLabelIsReloc, sLabel, False)
                    If szValue = "~~INVALID__VAR~~" Then
                        Return ErrNo.BoundaryError
                    End If
                    If Not IsNumeric(szValue) Then
                        Return ErrNo.InvalidNumber
                    End If
                    ' Subtraction below zero does not wrap: a byte of 10 minus 20 gives -10, which
                    ' CByte rejects, ending as a boundary error.
                    sOperand.byLOByte = CByte(sOperand.byLOByte - Val(szValue))
                End If
            ElseIf InStr(szOperand, "+") <> 0 Then
                Dim szSplitOperator() As String = szOperand.Split(New Char() {"+"c})
                If szSplitOperator.Count > 2 Then
                    Return ErrNo.SyntaxError
                Else
                    szValue = GetOperandValue(szSplitOperator(1), bLabelIsAddress, bLabelIsReloc, sLabel, False)
                    If szValue = "~~INVALID__VAR~~" Then
                        Return ErrNo.BoundaryError
                    End If
                    If Not IsNumeric(szValue) Then
                        Return ErrNo.InvalidNumber
                    End If
                    ' The sum must stay within 255: a byte of 72 plus 32 stores 104.
                    sOperand.byLOByte = CByte(sOperand.byLOByte + Val(szValue))
                End If
            ElseIf InStr(szOperand, "/") <> 0 Then
                Dim szSplitOperator() As String = szOperand.Split(New Char() {"/"c})
                If szSplitOperator.Count > 2 Then
                    Return ErrNo.SyntaxError
                Else
                    szValue = GetOperandValue(szSplitOperator(1), bLabelIsAddress, bLabelIsReloc, sLabel, False)
                    If szValue = "~~INVALID__VAR~~" Then
                        Return ErrNo.BoundaryError
                    End If
                    If Not IsNumeric(szValue) Then
                        Return ErrNo.InvalidNumber
                    End If
                    ' Division is done in floating point, and CByte rounds the quotient to the
                    ' nearest even number, so 5 / 2 = 2.5 stores 2. Dividing by 0 gives infinity,
                    ' which overflows into a boundary error.
                    sOperand.byLOByte = CByte(sOperand.byLOByte / Val(szValue))
                End If
            End If

            ' ** no action
            Return 0                    ' ** successful assignment

        Catch ex As InvalidCastException
            Return ErrNo.BoundaryError
        Catch ex As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As FormatException
            Return ErrNo.BoundaryError
        Catch ex As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Encodes the low byte of a value for an immediate operand written #&lt;value. Hex and decimal
    ''' values also clear byHIByte, while the label and variable paths write only byLOByte. In pass
    ''' 1 an unresolved name gets $FF $FF and returns 0.
    ''' </summary>
    Private Function ValidImmediateLOOperand(ByVal szOperand As String,
                                             ByRef sOperand As tOperand) As Integer

        Dim szValue As String
        Dim nValue As Integer
        Try
            If InStr(szOperand, "#") = 1 Then            ' ** we have an immediate operand
                ' Drops the # and the character after it, so #<$1234 becomes $1234; any < still
                ' present is removed on the next line.
                szOperand = Right(szOperand, Len(szOperand) - 2)    ' ** remove #< sign and whitespace
            End If
            szOperand = szOperand.Replace("<", "")    ' ** remove low byte sign

            If szOperand.StartsWith("$") Then
                szValue = szOperand.Remove(0, 1)
                szValue = Convert.ToInt32(szValue, 16)
                nValue = CInt(szValue)
                If m_cPrograms(m_nCurrentPrg).m_nRelocDelta <> 0 Then
                End If
                If m_bCanRelocateFirstOp = True Then
                End If
                ' Only the low eight bits are kept: $1234 (4660) stores $34 (52), while the full
                ' 4660 is returned.
                sOperand.byLOByte = CByte(nValue And 255)
                sOperand.byHIByte = &H0
            Else
                szValue = szOperand
                If IsNumeric(szValue) Then
                    nValue = CInt(szValue)
                    sOperand.byLOByte = CByte(nValue And 255)
                    sOperand.byHIByte = &H0
                Else
                    ' ** or... it's a label or variable
                    If m_nPass < 2 Then
                        sOperand.byHIByte = &HFF
                        sOperand.byLOByte = &HFF
                        ValidImmediateLOOperand = 0
                        Exit Function
                    End If
                    ' A further leading # is dropped. An empty string here throws
                    ' IndexOutOfRangeException from Chars, caught as a boundary error.
                    If szValue.Chars(0) = "#" Then
                        szValue = Right(szValue, Len(szValue) - 1)
                    End If
                    ' If what remains is a plain number, it is returned directly without writing
                    ' either operand byte.
                    If IsNumeric(szValue) Then    ' ** in case we have a variable with a value thats not an int
                        nValue = CInt(szValue)
                        Return nValue
                    End If

                    Dim nLabel As Integer

                    Dim dummy As Integer = 0
                    nLabel = FindLabel(szValue, dummy)
                    If nLabel >= 0 Then
                        ' Relocation adds the program's m_nRelocDelta itself to the label's
                        ' address.
                        If m_cPrograms(m_nCurrentPrg).m_nRelocDelta <> 0 Then
                            nLabel += m_cPrograms(m_nCurrentPrg).m_nRelocDelta
                        End If
                        ' nValue keeps its default of 0 on this path, so for a label the final
                        ' Return gives back 0.
                        sOperand.byLOByte = CByte(nLabel And 255)
                    Else

                        Dim nVar As Integer

                        Dim bRetValIsNumeric As Boolean = False
                        Dim szRetVal As String
                        szRetVal = FindVariable(szValue, bRetValIsNumeric)
                        If szRetVal <> "VARNOTFOUND" Then     ' ** *** there was a return value, check it
                            ' Val gives 0 for text that is not a number, so such a variable
                            ' encodes as 0 rather than failing.
                            nVar = Val(szRetVal)
                        Else
                            Return ErrNo.UnknownLabelOrSymbol
                        End If

                        If nVar >= 0 Then
                            nValue = nVar
                            sOperand.byLOByte = CByte(nValue And 255)
                            Return nValue
                        Else
                            Return ErrNo.UnknownLabelOrSymbol
                        End If

                    End If
                End If

            End If

            ' Reached by the hex and decimal paths with the parsed value, and by the label path
            ' with 0.
            Return nValue

        Catch ex As InvalidCastException
            Return ErrNo.BoundaryError
        Catch ex As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As FormatException
            Return ErrNo.BoundaryError
        Catch ex As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Counterpart of the low-byte method for #&gt;value. The high byte of the value goes into
    ''' byLOByte, since the immediate operand is a single byte. In pass 1 the placeholder is $FF in
    ''' byLOByte and 0 in byHIByte.
    ''' </summary>
    Private Function ValidImmediateHIOperand(ByVal szOperand As String,
                                             ByRef sOperand As tOperand) As Integer

        Dim szValue As String
        Dim nValue As Integer
        Try
            If InStr(szOperand, "#") = 1 Then            ' ** we have an immediate operand
                szOperand = Right(szOperand, Len(szOperand) - 2)    ' ** remove #> sign and whitespace
            End If
            szOperand = szOperand.Replace(">", "")    ' ** remove high byte sign

            If szOperand.StartsWith("$") Then
                szValue = szOperand.Remove(0, 1)
                szValue = Convert.ToInt32(szValue, 16)
                nValue = CInt(szValue)
                If m_cPrograms(m_nCurrentPrg).m_nRelocDelta <> 0 Then
                End If
                If m_bCanRelocateFirstOp = True Then
                End If
                ' Masking with 65280 ($FF00) and shifting right by 8 keeps bits 8 to 15, so $1234
                ' stores $12 (18). Any bits above 15 are dropped.
                sOperand.byLOByte = CByte((nValue And 65280) >> 8)
                sOperand.byHIByte = &H0
            Else
                szValue = szOperand
                If IsNumeric(szValue) Then
                    nValue = CInt(szValue)
                    sOperand.byLOByte = CByte((nValue And 65280) >> 8)
                    sOperand.byHIByte = &H0
                Else
                    ' ** or... it's a label or variable
                    If m_nPass < 2 Then
                        sOperand.byHIByte = &H0
                        sOperand.byLOByte = &HFF
                        ValidImmediateHIOperand = 0
                        Exit Function
                    End If
                    If szValue.Chars(0) = "#" Then
                        szValue = Right(szValue, Len(szValue) - 1)
                    End If
                    If IsNumeric(szValue) Then   ' ** in case we have a variable with a value thats not an int
                        nValue = CInt(szValue)
                        Return nValue
                    End If

                    Dim nLabel As Integer

                    Dim dummy As Integer = 0
                    nLabel = FindLabel(szValue, dummy)
                    If nLabel >= 0 Then
                        If m_cPrograms(m_nCurrentPrg).m_nRelocDelta <> 0 Then
                            nLabel += m_cPrograms(m_nCurrentPrg).m_nRelocDelta
                        End If
                        ' The relocation delta is added before the high byte is taken, so it can
                        ' carry into it: label $10F0 with delta $20 stores $11.
                        sOperand.byLOByte = CByte((nLabel And 65280) >> 8)
                    Else

                        Dim nVar As Integer

                        Dim bRetValIsNumeric As Boolean = False
                        Dim szRetVal As String
                        szRetVal = FindVariable(szValue, bRetValIsNumeric)
                        If szRetVal <> "VARNOTFOUND" Then     ' ** *** there was a return value, check it
                            ' CInt rounds Val's Double to the nearest integer, and values beyond
                            ' Integer range overflow into a boundary error.
                            nVar = CInt(Val(szRetVal))
                        Else
                            Return ErrNo.UnknownLabelOrSymbol
                        End If

                        If nVar >= 0 Then
                            nValue = nVar
                            sOperand.byLOByte = CByte((nValue And 65280) >> 8)
                            Return nValue
                        Else
                            Return ErrNo.UnknownLabelOrSymbol
                        End If

                    End If

                End If

            End If

            Return nValue

        Catch ex As InvalidCastException
            Return ErrNo.BoundaryError
        Catch ex As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As FormatException
            Return ErrNo.BoundaryError
        Catch ex As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Computes the one-byte branch operand from the current address to a target given as hex,
    ''' decimal or label. The current address is the program's start address plus its current size,
    ''' and the value comes from CalcOffset, whose result 4096 is treated as out of range.
    ''' </summary>
    Private Function ValidRelativeOperand(ByVal szOperand As String,
                                          ByVal nBytes As Integer,
                                          ByRef sOperand As tOperand,
                                          ByVal nReloc As Integer) As Integer

        Dim szAddr As String
        Dim nValue As Integer = 0
        Dim nCalcValue As Integer = 0
        Dim nPreviousLineAddress As Integer = 0
        Try
            If szOperand.StartsWith("$") Then
                szAddr = szOperand.Replace("$", "")
                nPreviousLineAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                nValue = Convert.ToInt32(szAddr, 16)
                nCalcValue = CalcOffset(nPreviousLineAddress, nValue, 0)
                ' The hex path passes 0 as the relocation and fails on this result in every pass.
                ' The decimal and label paths fail only after pass 2.
                If nCalcValue = 4096 Then
                    Return ErrNo.BranchOutOfRange
                End If
            Else
                szAddr = szOperand
                If IsNumeric(szAddr) Then
                    nPreviousLineAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                    nValue = CInt(szAddr)
                    ' Only the decimal path hands nReloc to CalcOffset.
                    nCalcValue = CalcOffset(nPreviousLineAddress, nValue, nReloc)
                    If nCalcValue = 4096 Then
                        ' Up to pass 2 an out-of-range branch returns 0 and leaves sOperand
                        ' untouched; BranchOutOfRange is reported only from pass 3 on.
                        If m_nPass > 2 Then
                            Return ErrNo.BranchOutOfRange
                        Else
                            Return 0
                        End If
                    End If
                Else
                    ' Before pass 2 a label target gets placeholder bytes $FF $FF and returns 0
                    ' without a lookup.
                    If m_nPass < 2 Then
                        sOperand.byHIByte = &HFF
                        sOperand.byLOByte = &HFF
                        ValidRelativeOperand = 0
                        Exit Function
                    End If

                    nPreviousLineAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize

                    Dim nLabel As Integer

                    Dim dummy As Integer = 0
                    nLabel = FindLabel(szAddr, dummy)
                    ' Only a result of exactly -1 counts as unknown; otherwise the label's value
                    ' is the branch target.
                    If nLabel = -1 Then
                        Return ErrNo.UnknownLabelOrSymbol
                    End If

                    nValue = nLabel
                    nCalcValue = CalcOffset(nPreviousLineAddress, nValue, 0)
                    If nCalcValue = 4096 Then
                        If m_nPass > 2 Then
                            Return ErrNo.BranchOutOfRange
                        Else
                            Return 0
                        End If
                    End If
                End If
            End If

            ' ** the value makes sense.. store it.
            If (((nPreviousLineAddress + nReloc) And 65280) <> (nValue And 65280)) And (m_nPass = 2) And My.Settings.cfgPageBoundaryInfo Then
                ' Runs only in pass 2 and only with cfgPageBoundaryInfo on. It compares high bytes
                ' to tell whether the relocated current address and the target lie in different
                ' 256-byte pages. For example, $10FE and $1105 give $1000 and $1100, so it logs;
                ' assembly continues either way.
                frmMain.m_Logger.LogInfo("Page boundary crossed.", m_oCurrentAssemblySource.FileName, GetErrorLine())
            End If

            ' Whatever CalcOffset returns must fit in one byte, otherwise the branch is out of
            ' range. The byte is stored in byLOByte and also returned.
            If (nCalcValue < 0) Or (nCalcValue > 255) Then
                Return ErrNo.BranchOutOfRange
            End If

            sOperand.byLOByte = CByte(nCalcValue)
            Return nCalcValue      ' ** successful assignment

        Catch ex As InvalidCastException
            Return ErrNo.BoundaryError
        Catch ex As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As FormatException
            Return ErrNo.BoundaryError
        Catch ex As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

End Class
