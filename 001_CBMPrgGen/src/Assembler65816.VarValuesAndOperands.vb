' Resolves assembler symbols to numbers and turns the operand text of several 65816 addressing
' modes into the low, high and bank bytes of a tOperand24. The class keeps its variables in cVars,
' its labels in cLabels, the pass number in m_nPass and the current scope in m_szCurrentScope, and
' these functions read all four. The variable lookups accept $ hex, % binary, @ octal and decimal
' values. From pass 2 onward they also accept a name, optionally joined to a number by one of + -
' / *, which is resolved against variables first and then labels. The Valid functions parse a
' literal or resolve a name (through GetOperand, or through FindLabel and FindVariable), check it
' against a byte, word or MAX_ADDRESS range, and report failures as ErrNo codes; in pass 1 an
' unresolved name yields a $FF/$FF placeholder and 0 instead of an error. Option Compare Text
' makes every = comparison of names and of the VARNOTFOUND marker case-insensitive.
Option Compare Text

Partial Public Class Assembler65816

    ''' <summary>
    ''' Looks up the first cVars entry whose name matches szVariable and puts its numeric value in
    ''' nValue. It returns True for any name match, even when a name inside the variable's
    ''' expression resolves to nothing, in which case nValue stays 0; with no match it returns False
    ''' and nValue is 0. The stored value must hold at least one character, because its first
    ''' character selects how it is read.
    ''' </summary>
    Private Function FindVariableValue(szVariable As String, ByRef nValue As Integer) As Boolean
        'Returns Value of Variable Assignment
        'String = "miss   	equ 100"
        FindVariableValue = False
        nValue = 0
        ' ePars and szPars keep these defaults unless an operator is found below, and szPars(1) is
        ' read only in the operator cases, after a split has set it.
        Dim ePars As Evaluation = Evaluation.None
        Dim szPars() As String = {""}
        For Each var In cVars
            If szVariable = var.GetVarname Then
                Dim sValue As String = var.Value
                Select Case sValue(0)
                    Case "$"c
                        ' Right drops the one-character prefix before the base conversion, so
                        ' "$C010" becomes "C010" and converts to 49168; in the same way "%1010"
                        ' below gives 10 and "@17" gives 15.
                        Dim szHex As String = Right(sValue, Len(sValue) - 1)
                        nValue = Convert.ToInt32(szHex, 16)
                    Case "%"c
                        Dim szBin As String = Right(sValue, Len(sValue) - 1)
                        nValue = Convert.ToInt32(szBin, 2)
                    Case "@"c
                        Dim szOct As String = Right(sValue, Len(sValue) - 1)
                        nValue = Convert.ToInt32(szOct, 8)
                    Case Else
                        ' A value is treated as an expression only from pass 2, and only when it
                        ' neither starts with a digit nor is numeric as a whole. So "-5" fails the
                        ' second test and is converted directly to -5 below, while "screen+40"
                        ' becomes the name screen plus 40. In pass 1 every such value falls to the
                        ' Else branch.
                        If m_nPass >= 2 And Not IsNumeric(sValue(0)) And Not IsNumeric(sValue) Then
                            Dim szPar As String = ""
                            ' Operators are checked in the order + - / *, and the first one
                            ' present decides the split. Contains guarantees at least two parts,
                            ' so szPars(1) exists, and Val reads its leading number, giving 0 for
                            ' an empty or non-numeric part. Only one operator is applied, and the
                            ' text before it must equal a variable or label name exactly.
                            If sValue.Contains("+") Then
                                szPars = sValue.Split("+"c)
                                ePars = Evaluation.Add
                                szPar = szPars(0)
                            ElseIf sValue.Contains("-") Then
                                szPars = sValue.Split("-"c)
                                ePars = Evaluation.Subtract
                                szPar = szPars(0)
                            ElseIf sValue.Contains("/") Then
                                szPars = sValue.Split("/"c)
                                ePars = Evaluation.Divide
                                szPar = szPars(0)
                            ElseIf sValue.Contains("*") Then
                                szPars = sValue.Split("*"c)
                                ePars = Evaluation.Multiply
                                szPar = szPars(0)
                            Else
                                szPar = sValue
                                ePars = Evaluation.None
                            End If
                            Dim bFound As Boolean = False
                            ' A variable wins over a label of the same name; the referenced
                            ' variable's text is converted by ValueWithBase before the arithmetic.
                            For Each mvar2 In cVars
                                If szPar = mvar2.GetVarname Then
                                    Select Case ePars
                                        Case Evaluation.None
                                            nValue = ValueWithBase(mvar2.Value)
                                        Case Evaluation.Add
                                            nValue = ValueWithBase(mvar2.Value) + Val(szPars(1))
                                        Case Evaluation.Divide
                                            ' Division produces a Double that is rounded to even
                                            ' when stored in the Integer, so 1001 / 2 = 500.5
                                            ' gives 500 and 1003 / 2 = 501.5 gives 502.
                                            nValue = ValueWithBase(mvar2.Value) / Val(szPars(1))
                                        Case Evaluation.Multiply
                                            nValue = ValueWithBase(mvar2.Value) * Val(szPars(1))
                                        Case Evaluation.Subtract
                                            nValue = ValueWithBase(mvar2.Value) - Val(szPars(1))
                                    End Select
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If bFound = False Then
                                ' This label search ignores scope and takes the first label of
                                ' that name in cLabels, unlike FindLabelValue.
                                For Each mlab3 In cLabels
                                    If mlab3.GetLabel = szPar Then
                                        Select Case ePars
                                            Case Evaluation.None
                                                nValue = mlab3.GetAddress
                                            Case Evaluation.Add
                                                nValue = mlab3.GetAddress + Val(szPars(1))
                                            Case Evaluation.Divide
                                                nValue = mlab3.GetAddress / Val(szPars(1))
                                            Case Evaluation.Multiply
                                                nValue = mlab3.GetAddress * Val(szPars(1))
                                            Case Evaluation.Subtract
                                                nValue = mlab3.GetAddress - Val(szPars(1))
                                        End Select
                                        bFound = True
                                        FindVariableValue = True
                                        Exit For
                                    End If
                                Next
                            End If
                        Else
                            ' Pass 1 non-literal values and plain decimal numbers end here: a
                            ' numeric string such as "100" becomes 100, and anything non-numeric
                            ' becomes 0.
                            If IsNumeric(var.Value) Then
                                nValue = CInt(var.Value)
                            Else
                                nValue = 0
                            End If
                        End If
                End Select
                FindVariableValue = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Does the same lookup as FindVariableValue with fewer forms. Only the $ prefix is converted
    ''' by base, so from pass 2 a "%" or "@" value is taken as a name. A value such as "-5" enters
    ''' the expression path and is split at its minus sign instead of being read as -5.
    ''' </summary>
    Private Function FindVariableValueBAK(szVariable As String, ByRef nValue As Integer) As Boolean
        'Returns Value of Variable Assignment
        'String = "miss   	equ 100"
        FindVariableValueBAK = False
        nValue = 0
        Dim ePars As Evaluation = Evaluation.None
        Dim szPars() As String = {""}
        For Each var In cVars
            If szVariable = var.GetVarname Then
                Dim sValue As String = var.Value
                If sValue(0) = "$" Then
                    Dim szHex As String = Right(sValue, Len(sValue) - 1)
                    nValue = Convert.ToInt32(szHex, 16)
                ElseIf m_nPass >= 2 And Not IsNumeric(sValue(0)) Then
                    Dim szPar As String = ""
                    If sValue.Contains("+") Then
                        szPars = sValue.Split("+"c)
                        ePars = Evaluation.Add
                        szPar = szPars(0)
                    ElseIf sValue.Contains("-") Then
                        szPars = sValue.Split("-"c)
                        ePars = Evaluation.Subtract
                        szPar = szPars(0)
                    ElseIf sValue.Contains("/") Then
                        szPars = sValue.Split("/"c)
                        ePars = Evaluation.Divide
                        szPar = szPars(0)
                    ElseIf sValue.Contains("*") Then
                        szPars = sValue.Split("*"c)
                        ePars = Evaluation.Multiply
                        szPar = szPars(0)
                    Else
                        szPar = sValue
                        ePars = Evaluation.None
                    End If
                    Dim bFound As Boolean = False
                    For Each mvar2 In cVars
                        If szPar = mvar2.GetVarname Then
                            Select Case ePars
                                Case Evaluation.None
                                    ' The referenced variable's text is converted to a number
                                    ' implicitly, without ValueWithBase. Only text that Visual
                                    ' Basic itself reads as a number works; a $ value, for
                                    ' example, makes the conversion throw InvalidCastException.
                                    nValue = CInt(mvar2.Value)
                                Case Evaluation.Add
                                    nValue = mvar2.Value + Val(szPars(1))
                                Case Evaluation.Divide
                                    nValue = mvar2.Value / Val(szPars(1))
                                Case Evaluation.Multiply
                                    nValue = mvar2.Value * Val(szPars(1))
                                Case Evaluation.Subtract
                                    nValue = mvar2.Value - Val(szPars(1))
                            End Select
                            bFound = True
                            Exit For
                        End If
                    Next
                    If bFound = False Then
                        For Each mlab3 In cLabels
                            If mlab3.GetLabel = szPar Then
                                Select Case ePars
                                    Case Evaluation.None
                                        nValue = mlab3.GetAddress
                                    Case Evaluation.Add
                                        nValue = mlab3.GetAddress + Val(szPars(1))
                                    Case Evaluation.Divide
                                        nValue = mlab3.GetAddress / Val(szPars(1))
                                    Case Evaluation.Multiply
                                        nValue = mlab3.GetAddress * Val(szPars(1))
                                    Case Evaluation.Subtract
                                        nValue = mlab3.GetAddress - Val(szPars(1))
                                End Select
                                bFound = True
                                FindVariableValueBAK = True
                                Exit For
                            End If
                        Next
                    End If
                Else
                    If IsNumeric(var.Value) Then
                        nValue = CInt(var.Value)
                    Else
                        nValue = 0
                    End If
                End If
                FindVariableValueBAK = True
                Exit For
            End If
        Next
    End Function


    ''' <summary>
    ''' Sets nValue to the address of the first label in cLabels whose name matches and whose scope
    ''' is either the current scope or the marker "~!~GLOBAL~!~", and returns True. On no match
    ''' nValue is left untouched, unlike FindVariableValue, so callers get back whatever they passed
    ''' in.
    ''' </summary>
    Private Function FindLabelValue(szLabel As String, ByRef nValue As Integer) As Boolean
        FindLabelValue = False
        For Each mlab2 In cLabels
            If mlab2.GetLabel = szLabel And (mlab2.Scope = m_szCurrentScope Or mlab2.Scope = "~!~GLOBAL~!~") Then
                nValue = mlab2.GetAddress
                FindLabelValue = True
                Exit For
            End If
        Next
    End Function


    ''' <summary>
    ''' Fills sOperand for an immediate operand. A double-quoted string or a single-quoted character
    ''' puts the code of the first character after the quote in the low byte. Otherwise the value
    ''' from GetOperand is checked against one byte (nBytes = 1) or two bytes, stored, and returned;
    ''' the result -31 from GetOperand is passed straight back.
    ''' </summary>
    Private Function ValidImmediateOperand(szOperand As String, nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer
        'Immediate Addressing  Opc  Ope    Address Mode  6502 Syntax  High language example  
        'Example: LDA #10  Load accumulator with the decimal value 10
        Try
            Dim nValue As Integer
            ' InStr is 1-based and returns 0 when the quote is absent, and the If treats any
            ' nonzero position as True; Mid then takes the single character after the quote, so
            ' "A" gives Asc 65.
            Dim nStringPos As Integer = InStr(szOperand, """")
            If nStringPos Then
                'We are looking at a double-end-quoted string instead of a single-end-quoted character
                Dim szChar As String = Mid(szOperand, nStringPos + 1, 1)
                ' Both quoted branches leave the Try without a Return, so the function result is
                ' the Integer default 0 while the low byte holds the character.
                sOperand.byLOByte = Asc(szChar)
            Else
                nStringPos = InStr(szOperand, "'")
                If nStringPos Then
                    'We are looking at a PETSCII quoted character
                    Dim szChar As String = Mid(szOperand, nStringPos + 1, 1)
                    'Need to convert to CBM char
                    sOperand.byLOByte = oCharTrans.ASCIItoCBM(szChar, False)
                Else
                    nValue = GetOperand(szOperand)
                    If nValue = -31 Then
                        Return -31
                    Else
                        ' nBytes = 1 limits the value to 0..255 in the low byte; any other nBytes
                        ' allows 0..65535 split over two bytes.
                        If nBytes = 1 Then
                            If nValue < Byte.MinValue Or nValue > Byte.MaxValue Then
                                Return ErrNo.BoundaryError
                            Else
                                sOperand.byLOByte = CByte(nValue)
                                Return nValue
                            End If
                        Else
                            If nValue < 0 Or nValue > 65535 Then
                                Return ErrNo.BoundaryError
                            Else
                                ' Example: 49168 ($C010) gives high byte 192 ($C0) and low byte 16
                                ' ($10).
                                sOperand.byHIByte = CByte(nValue >> 8)
                                sOperand.byLOByte = CByte(nValue And &HFF)
                                Return nValue
                            End If
                        End If
                    End If

                End If
            End If

        Catch ex As System.InvalidCastException
            ' Each listed parse or conversion failure maps to BoundaryError; exception types not
            ' listed here propagate to the caller.
            Return ErrNo.BoundaryError
        Catch ex As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As System.ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As System.ArgumentException
            Return ErrNo.BoundaryError
        Catch ex As System.FormatException
            Return ErrNo.BoundaryError
        Catch ex As System.OverflowException
            Return ErrNo.BoundaryError
        End Try
    End Function

    ''' <summary>
    ''' Parses "source,destination", stores the destination in the low byte and the source in the
    ''' high byte, and returns 0 on success; "$01,$02" gives low 2 and high 1. Each side is read as
    ''' $ hex, as decimal, or, from pass 2, as a label or variable name.
    ''' </summary>
    Private Function ValidBlockMoveOperands(szOperand As String, nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer
        Try
            Dim szAddresses() As String = szOperand.Split(","c)
            ' Exactly one comma is required, and both sides must be non-empty before they are
            ' trimmed.
            If szAddresses.Count <> 2 Then Return ErrNo.BoundaryError
            If szAddresses(0) = "" Or szAddresses(1) = "" Then Return ErrNo.BoundaryError
            Dim nSrcAdd As Integer = 0
            Dim nDestAdd As Integer = 0
            Dim sVal1 As String = Trim(szAddresses(0))
            Dim sVal2 As String = Trim(szAddresses(1))
            Dim nSrcFound As Integer
            If sVal1.StartsWith("$") Then
                sVal1 = sVal1.Remove(0, 1)
                nSrcAdd = Convert.ToInt32(sVal1, 16)
            Else
                Dim sLabelOrVar As String = sVal1
                If IsNumeric(sLabelOrVar) Then
                    nSrcAdd = CInt(sLabelOrVar)
                Else
                    ' In pass 1 a name on the source side gives the $FF/$FF placeholder and
                    ' returns 0 at once, without reading the destination.
                    If m_nPass > 1 Then
                        ' A non-negative FindLabel result is taken as the address. Otherwise the
                        ' variable's text is read with Val, and an unknown name gives 0, so
                        ' UnknownLabelOrSymbol is returned only when the variable's text reads as
                        ' a negative number.
                        nSrcFound = FindLabel(sLabelOrVar)
                        If nSrcFound >= 0 Then
                            nSrcAdd = nSrcFound
                        Else
                            Dim bTempBool As Boolean = False
                            Dim sRet As String = FindVariable(sLabelOrVar, bTempBool)
                            If sRet <> "VARNOTFOUND" Then
                                nSrcFound = Val(sRet)
                            Else
                                nSrcFound = 0
                            End If
                            If nSrcFound >= 0 Then
                                nSrcAdd = nSrcFound
                            Else
                                Return ErrNo.UnknownLabelOrSymbol
                            End If
                        End If
                    Else
                        sOperand.byHIByte = &HFF
                        sOperand.byLOByte = &HFF
                        Return 0
                    End If
                End If
            End If

            ' The destination goes through the same three forms and the same pass 1 placeholder as
            ' the source.
            If sVal2.StartsWith("$") Then
                sVal2 = sVal2.Remove(0, 1)
                nDestAdd = Convert.ToInt32(sVal2, 16)
            Else
                Dim sLabelOrVar As String = sVal2
                If IsNumeric(sLabelOrVar) Then
                    nDestAdd = CInt(sLabelOrVar)
                Else
                    If m_nPass > 1 Then
                        Dim nDestFound As Integer = FindLabel(sLabelOrVar)
                        If nDestFound >= 0 Then
                            nDestAdd = nDestFound
                        Else
                            Dim bTempBool As Boolean = False
                            Dim sRet As String = FindVariable(sLabelOrVar, bTempBool)
                            If sRet <> "VARNOTFOUND" Then
                                nDestFound = Val(sRet)
                            Else
                                nDestFound = 0
                            End If
                            If nDestFound >= 0 Then
                                nDestAdd = nDestFound
                            Else
                                Return ErrNo.UnknownLabelOrSymbol
                            End If
                        End If
                    Else
                        sOperand.byHIByte = &HFF
                        sOperand.byLOByte = &HFF
                        Return 0
                    End If
                End If
            End If

            ' Beyond this MAX_ADDRESS test, Convert.ToByte throws OverflowException for anything
            ' over 255, and the catch turns that into BoundaryError, so each side must in practice
            ' fit in one byte.
            If nSrcAdd < 0 Or nDestAdd < 0 Or nSrcAdd > MAX_ADDRESS Or nDestAdd > MAX_ADDRESS Then
                Return ErrNo.BoundaryError
            Else
                sOperand.byLOByte = Convert.ToByte(nDestAdd)
                sOperand.byHIByte = Convert.ToByte(nSrcAdd)
                Return 0
            End If
        Catch ex As Exception
            ' Any exception, including a failed hex or decimal conversion, becomes BoundaryError.
            Return ErrNo.BoundaryError
        End Try
    End Function

    ''' <summary>
    ''' Strips every parenthesis anywhere in the text and then accepts only a $ hex or a decimal
    ''' literal; a name makes CInt throw InvalidCastException, which is reported as BoundaryError.
    ''' "($c010)" gives 49168, stored as high $C0 and low $10, and that value is returned.
    ''' </summary>
    Private Function ValidIndirectOperand(szOperand As String, nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer
        'Indirect Addressing  Opc           Address Mode  6502 Syntax  High language example  
        'Example LDA ($c010)  Load accumulator with the byte  as stored in the address $c010  
        Try
            Dim nValue As Integer
            szOperand = szOperand.Replace("(", "")
            szOperand = szOperand.Replace(")", "")
            If szOperand.StartsWith("$") Then
                nValue = Convert.ToInt32(szOperand.Remove(0, 1), 16)
            Else
                nValue = CInt(szOperand)
            End If
            ' As for immediates, nBytes = 1 limits the value to one byte, and any other nBytes
            ' allows 0..65535.
            If nBytes = 1 Then
                If nValue < Byte.MinValue Or nValue > Byte.MaxValue Then
                    Return ErrNo.BoundaryError
                Else
                    sOperand.byLOByte = CByte(nValue)
                    Return nValue
                End If
            Else
                If nValue < 0 Or nValue > 65535 Then
                    Return ErrNo.BoundaryError
                Else
                    sOperand.byHIByte = CByte(nValue >> 8)
                    sOperand.byLOByte = CByte(nValue And &HFF)
                    Return nValue
                End If
            End If
        Catch ex As System.InvalidCastException
            Return ErrNo.BoundaryError
        Catch ex As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As System.ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As System.FormatException
            Return ErrNo.BoundaryError
        Catch ex As System.OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Handles a bracketed long operand such as [$12C010]. The brackets are removed, the rest is
    ''' read as $ hex, as decimal or, from pass 2, as a label or variable, and with nBytes other
    ''' than 1 the value is split into three bytes, up to MAX_ADDRESS.
    ''' </summary>
    Private Function ValidAbsoluteIndirectLong(szOperand As String, nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer
        Try
            Dim nValue As Integer
            szOperand = szOperand.Replace("[", "")
            szOperand = szOperand.Replace("]", "")
            If szOperand.StartsWith("$") Then
                Dim sStr As String = szOperand.Remove(0, 1)
                nValue = Convert.ToInt32(sStr, 16)
            Else
                Dim sLabelOrVar As String = szOperand
                If IsNumeric(sLabelOrVar) Then
                    nValue = CInt(sLabelOrVar)
                Else
                    ' The pass 1 placeholder sets only the high and low bytes to $FF and leaves
                    ' byBank as it was.
                    If m_nPass > 1 Then
                        Dim nFound As Integer = FindLabel(sLabelOrVar)
                        If nFound >= 0 Then
                            nValue = nFound
                        Else
                            ' As for block moves, an unknown name reads as 0, and only a negative
                            ' variable value leads to UnknownLabelOrSymbol.
                            Dim bTempBool As Boolean = False
                            Dim sRet As String = FindVariable(sLabelOrVar, bTempBool)
                            If sRet <> "VARNOTFOUND" Then
                                nFound = Val(sRet)
                            Else
                                nFound = 0
                            End If
                            If nFound >= 0 Then
                                nValue = nFound
                            Else
                                Return ErrNo.UnknownLabelOrSymbol
                            End If
                        End If
                    Else
                        sOperand.byHIByte = &HFF
                        sOperand.byLOByte = &HFF
                        Return 0
                    End If
                End If
            End If
            If nBytes = 1 Then
                If nValue < Byte.MinValue Or nValue > Byte.MaxValue Then
                    Return ErrNo.BoundaryError
                Else
                    sOperand.byLOByte = CByte(nValue)
                    Return nValue
                End If
            Else
                If nValue < 0 Or nValue > MAX_ADDRESS Then
                    Return ErrNo.BoundaryError
                Else
                    ' Example: $12C010 gives bank 18 ($12), high 192 ($C0) and low 16 ($10); the
                    ' And &HFF keeps the high byte to bits 8 to 15.
                    sOperand.byHIByte = CByte((nValue >> 8) And &HFF)
                    sOperand.byLOByte = CByte(nValue And &HFF)
                    sOperand.byBank = CByte((nValue) >> 16)
                    Return nValue
                End If
            End If
        Catch ex As System.InvalidCastException
            Return ErrNo.BoundaryError
        Catch ex As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As System.ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As System.FormatException
            Return ErrNo.BoundaryError
        Catch ex As System.OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Parses the address part of an indexed operand and fills the low and high bytes; the bank
    ''' byte is never written here.
    ''' </summary>
    Private Function ValidAbsoluteXorYOperand(szOperand As String, nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer
        'Absolute, X-indexed Addressing Opc Address Mode 6502 Syntax  High language example  
        'Example  LDA $c010, X  Load accumulator with the byte  as stored in the address c010 plus the value in X ($d000)  
        'Absolute, Y-indexed Addressing Opc Address Mode 6502 Syntax  High language example  
        'Example  LDA $c010, Y  Load accumulator with the byte  as stored in the address c010 plus the value in Y ($0020)
        Try
            ' The last two characters are dropped, which removes an index suffix written as ",X"
            ' or ",Y", so "$c010,X" becomes "$c010" (49168). Any extra character, such as a space
            ' after the comma, stays in the text and makes the hex parse fail with BoundaryError.
            szOperand = Left(szOperand, szOperand.Length - 2)

            Dim nValue As Integer
            If szOperand.StartsWith("$") Then
                Dim sStr As String = szOperand.Remove(0, 1)
                nValue = Convert.ToInt32(sStr, 16)
            Else
                Dim sLabelOrVar As String = szOperand
                If IsNumeric(sLabelOrVar) Then
                    nValue = CInt(sLabelOrVar)
                Else
                    Dim nDown As Integer = 0
                    Dim nVarValue As Integer = 0
                    Dim bTempBool As Boolean = False
                    Dim sRet As String = FindVariable(sLabelOrVar, bTempBool)
                    If sRet <> "VARNOTFOUND" Then
                        nVarValue = Val(sRet)
                    Else
                        nVarValue = 0
                    End If
                    If nDown Then
                        nValue = nVarValue
                    Else
                        ' From pass 2 a label is preferred over a variable of the same name; in
                        ' pass 1 a name gives the $FF/$FF placeholder and returns 0.
                        If m_nPass > 1 Then
                            Dim nFound As Integer = FindLabel(sLabelOrVar)
                            If nFound >= 0 Then
                                nValue = nFound
                            Else
                                bTempBool = False
                                Dim sRet2 As String = FindVariable(sLabelOrVar, bTempBool)
                                If sRet2 <> "VARNOTFOUND" Then
                                    nFound = Val(sRet2)
                                Else
                                    nFound = 0
                                End If
                                If nFound >= 0 Then
                                    nValue = nFound
                                Else
                                    Return ErrNo.UnknownLabelOrSymbol
                                End If
                            End If
                        Else
                            sOperand.byHIByte = &HFF
                            sOperand.byLOByte = &HFF
                            Return 0
                        End If
                    End If
                End If
            End If

            If nBytes = 1 Then
                If nValue < Byte.MinValue Or nValue > Byte.MaxValue Then
                    Return ErrNo.BoundaryError
                Else
                    sOperand.byLOByte = CByte(nValue)
                    Return nValue
                End If
            Else
                ' Pass 1 clamps values into 0..MAX_ADDRESS so that no range error is raised;
                ' because of the clamp, the test below can only fail from pass 2.
                If m_nPass = 1 Then
                    'In Pass 1 We do not WANT to return an error... because labels are not defined!!!!!
                    If nValue < 0 Then nValue = 0
                    If nValue > MAX_ADDRESS Then nValue = MAX_ADDRESS
                End If
                If (nValue < 0 Or nValue > MAX_ADDRESS) And m_nPass > 1 Then
                    Return ErrNo.BoundaryError
                Else
                    ' Only bits 0 to 15 are stored, so $12C010 yields high $C0 and low $10 and its
                    ' bank part is dropped, although the full value is returned.
                    sOperand.byHIByte = CByte((nValue >> 8) And &HFF)
                    sOperand.byLOByte = CByte(nValue And &HFF)
                    Return nValue
                End If
            End If
        Catch ex As System.InvalidCastException
            Return ErrNo.BoundaryError
        Catch ex As System.IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As System.ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ex As System.FormatException
            Return ErrNo.BoundaryError
        Catch ex As System.OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function


End Class
