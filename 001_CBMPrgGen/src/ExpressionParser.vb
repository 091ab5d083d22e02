''' <summary>
''' Evaluates the arithmetic expressions of the console ("?") and of the assembler: numbers in
''' decimal, $hex, %binary and @octal, named constants (labels and variables), the current
''' address "*", parentheses, unary - + ~ and the byte selectors &lt; (low byte) and &gt; (high
''' byte), and the binary operators * / + - &amp; ^ | in that order of precedence.
''' </summary>
Public Class ExpressionParser

    ''' <summary>
    ''' NotParsed holds until the first expression is parsed, so NoError is 1.
    ''' </summary>
    Public Enum PARSER_ERROR
        NotParsed = 0
        NoError = 1
        EmptyExpression
        SyntaxError
        UnbalancedBrackets
        UnknownSymbol
        InvalidNumber
        DivideByZero
    End Enum

    ''' <summary>
    ''' Constants without a scope ("") are global. A scoped constant (a local label) is found when
    ''' the expression is parsed in its scope, or else as the one of that name set last.
    ''' </summary>
    Private m_dGlobals As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
    Private m_dScoped As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
    Private m_dLastScoped As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Asked for a name that is no constant; gives True and the value when it knows the name.
    ''' </summary>
    Public Delegate Function SymbolLookUp(ByVal szName As String, ByRef dValue As Double) As Boolean
    Public m_oSymbolLookUp As SymbolLookUp

    Private m_eLastError As PARSER_ERROR = PARSER_ERROR.NotParsed
    Private m_szExtendedError As String = ""

    ' Parse state of the expression being evaluated
    Private m_szExpr As String
    Private m_nPos As Integer
    Private m_szScope As String

    ''' <summary>
    ''' Adds a constant, or changes its value when it already exists in that scope. A value that is
    ''' not a number is ignored.
    ''' </summary>
    Public Sub AddConstant(ByVal szName As String, ByVal szValue As String, ByVal szScope As String)
        Dim dValue As Double

        If Not Double.TryParse(szValue, dValue) Then Return

        If szScope = "" Then
            m_dGlobals(szName) = dValue
        Else
            m_dScoped(szScope & "|" & szName) = dValue
            m_dLastScoped(szName) = dValue
        End If
    End Sub

    Public Sub ClearConstants()
        m_dGlobals.Clear()
        m_dScoped.Clear()
        m_dLastScoped.Clear()
    End Sub

    Public Function GetLastParserError() As PARSER_ERROR
        Return m_eLastError
    End Function

    ''' <summary>
    ''' The last error as text, e.g. "Unknown symbol: count". Empty after a successful parse.
    ''' </summary>
    Public Function GetExtendedError() As String
        Return m_szExtendedError
    End Function

    Public Function ParseExpression(ByVal szExpression As String) As Double
        Return ParseExpression(szExpression, "")
    End Function

    ''' <summary>
    ''' Returns the value, or 0 with GetLastParserError set when the expression is not valid.
    ''' </summary>
    Public Function ParseExpression(ByVal szExpression As String, ByVal szScope As String) As Double
        Dim dResult As Double = 0

        m_szExpr = If(szExpression, "")
        m_nPos = 0
        m_szScope = szScope
        m_eLastError = PARSER_ERROR.NoError
        m_szExtendedError = ""

        If Trim(m_szExpr) = "" Then
            SetError(PARSER_ERROR.EmptyExpression, "Empty expression")
            Return 0
        End If

        dResult = ParseOr()

        ' Anything left over is an operator or operand the grammar does not take here.
        SkipBlanks()
        If m_eLastError = PARSER_ERROR.NoError And m_nPos < m_szExpr.Length Then
            If m_szExpr(m_nPos) = ")" Then
                SetError(PARSER_ERROR.UnbalancedBrackets, "Unbalanced brackets")
            Else
                SetError(PARSER_ERROR.SyntaxError, "Syntax error at: " & m_szExpr.Substring(m_nPos))
            End If
        End If

        If m_eLastError <> PARSER_ERROR.NoError Then Return 0
        Return dResult
    End Function

    Private Sub SetError(ByVal eError As PARSER_ERROR, ByVal szText As String)
        ' Only the first error of an expression is kept.
        If m_eLastError = PARSER_ERROR.NoError Then
            m_eLastError = eError
            m_szExtendedError = szText
        End If
    End Sub

    Private Sub SkipBlanks()
        Do While m_nPos < m_szExpr.Length AndAlso (m_szExpr(m_nPos) = " "c Or m_szExpr(m_nPos) = vbTab)
            m_nPos += 1
        Loop
    End Sub

    Private Function NextIs(ByVal chOperator As Char) As Boolean
        SkipBlanks()
        If m_nPos < m_szExpr.Length AndAlso m_szExpr(m_nPos) = chOperator Then
            m_nPos += 1
            Return True
        End If
        Return False
    End Function

    Private Function ParseOr() As Double
        Dim dValue As Double = ParseXor()
        Do While m_eLastError = PARSER_ERROR.NoError AndAlso NextIs("|"c)
            dValue = CLng(dValue) Or CLng(ParseXor())
        Loop
        Return dValue
    End Function

    Private Function ParseXor() As Double
        Dim dValue As Double = ParseAnd()
        Do While m_eLastError = PARSER_ERROR.NoError AndAlso NextIs("^"c)
            dValue = CLng(dValue) Xor CLng(ParseAnd())
        Loop
        Return dValue
    End Function

    Private Function ParseAnd() As Double
        Dim dValue As Double = ParseSum()
        Do While m_eLastError = PARSER_ERROR.NoError AndAlso NextIs("&"c)
            dValue = CLng(dValue) And CLng(ParseSum())
        Loop
        Return dValue
    End Function

    Private Function ParseSum() As Double
        Dim dValue As Double = ParseProduct()
        Do While m_eLastError = PARSER_ERROR.NoError
            If NextIs("+"c) Then
                dValue += ParseProduct()
            ElseIf NextIs("-"c) Then
                dValue -= ParseProduct()
            Else
                Exit Do
            End If
        Loop
        Return dValue
    End Function

    Private Function ParseProduct() As Double
        Dim dValue As Double = ParseUnary()
        Do While m_eLastError = PARSER_ERROR.NoError
            If NextIs("*"c) Then
                dValue *= ParseUnary()
            ElseIf NextIs("/"c) Then
                Dim dDivisor As Double = ParseUnary()
                If dDivisor = 0 Then
                    SetError(PARSER_ERROR.DivideByZero, "Division by zero")
                    Return 0
                End If
                dValue /= dDivisor
            Else
                Exit Do
            End If
        Loop
        Return dValue
    End Function

    ''' <summary>
    ''' &lt; and &gt; take the low and high byte of the whole term that follows, so "&gt;table+1"
    ''' is the high byte of table, plus 1, while "&gt;(table+1)" is the high byte of table+1.
    ''' </summary>
    Private Function ParseUnary() As Double
        If NextIs("-"c) Then Return -ParseUnary()
        If NextIs("+"c) Then Return ParseUnary()
        If NextIs("~"c) Then Return Not CLng(ParseUnary())
        If NextIs("<"c) Then Return CLng(ParseUnary()) And &HFF
        If NextIs(">"c) Then Return (CLng(ParseUnary()) >> 8) And &HFF
        Return ParseOperand()
    End Function

    Private Function ParseOperand() As Double
        SkipBlanks()

        If m_nPos >= m_szExpr.Length Then
            SetError(PARSER_ERROR.SyntaxError, "Operand missing")
            Return 0
        End If

        Dim ch As Char = m_szExpr(m_nPos)

        If ch = "("c Then
            m_nPos += 1
            Dim dValue As Double = ParseOr()
            If Not NextIs(")"c) Then SetError(PARSER_ERROR.UnbalancedBrackets, "Unbalanced brackets")
            Return dValue
        End If

        Select Case ch
            Case "$"c
                Return ReadNumber(1, "0123456789ABCDEF", 16)
            Case "%"c
                Return ReadNumber(1, "01", 2)
            Case "0"c To "9"c
                Return ReadNumber(0, "0123456789.", 10)
            Case "*"c
                ' "*" in the place of an operand is the current address, held as a constant.
                m_nPos += 1
                Return LookUpSymbol("*")
        End Select

        If IsSymbolChar(ch) Then
            Dim nStart As Integer = m_nPos
            Do While m_nPos < m_szExpr.Length AndAlso IsSymbolChar(m_szExpr(m_nPos))
                m_nPos += 1
            Loop
            Dim szName As String = m_szExpr.Substring(nStart, m_nPos - nStart)

            ' "@" followed by octal digits only is an octal number, unless a label has that name.
            If szName.Length > 1 AndAlso szName(0) = "@"c AndAlso IsOctal(szName.Substring(1)) AndAlso Not IsConstant(szName) Then
                Return Convert.ToInt64(szName.Substring(1), 8)
            End If
            Return LookUpSymbol(szName)
        End If

        SetError(PARSER_ERROR.SyntaxError, "Unexpected character: " & ch)
        Return 0
    End Function

    ''' <summary>
    ''' Reads the digits after nSkip prefix characters, e.g. "$D020" gives 53280.
    ''' </summary>
    Private Function ReadNumber(ByVal nSkip As Integer, ByVal szDigits As String, ByVal nBase As Integer) As Double
        Dim nStart As Integer = m_nPos + nSkip
        m_nPos = nStart
        Do While m_nPos < m_szExpr.Length AndAlso szDigits.IndexOf(Char.ToUpper(m_szExpr(m_nPos))) >= 0
            m_nPos += 1
        Loop
        Dim szNumber As String = m_szExpr.Substring(nStart, m_nPos - nStart)

        Try
            If nBase = 10 Then
                Return Double.Parse(szNumber, Globalization.CultureInfo.InvariantCulture)
            Else
                Return Convert.ToInt64(szNumber, nBase)
            End If
        Catch ex As Exception
            SetError(PARSER_ERROR.InvalidNumber, "Invalid number: " & m_szExpr.Substring(nStart - nSkip, m_nPos - nStart + nSkip))
            Return 0
        End Try
    End Function

    Private Function LookUpSymbol(ByVal szName As String) As Double
        Dim dValue As Double

        If m_szScope <> "" AndAlso m_dScoped.TryGetValue(m_szScope & "|" & szName, dValue) Then Return dValue
        If m_dGlobals.TryGetValue(szName, dValue) Then Return dValue
        If m_dLastScoped.TryGetValue(szName, dValue) Then Return dValue
        If m_oSymbolLookUp IsNot Nothing AndAlso m_oSymbolLookUp(szName, dValue) Then Return dValue

        SetError(PARSER_ERROR.UnknownSymbol, "Unknown symbol: " & szName)
        Return 0
    End Function

    Private Function IsConstant(ByVal szName As String) As Boolean
        Return m_dGlobals.ContainsKey(szName) Or m_dLastScoped.ContainsKey(szName)
    End Function

    ''' <summary>
    ''' Names are those of labels and variables, including the local "@" and macro "~~~name{nnnnn}"
    ''' forms.
    ''' </summary>
    Private Function IsSymbolChar(ByVal ch As Char) As Boolean
        Return Char.IsLetterOrDigit(ch) Or ch = "_"c Or ch = "@"c Or ch = "~"c Or ch = "."c Or ch = "{"c Or ch = "}"c
    End Function

    Private Function IsOctal(ByVal szDigits As String) As Boolean
        For Each ch As Char In szDigits
            If ch < "0"c Or ch > "7"c Then Return False
        Next
        Return szDigits <> ""
    End Function

End Class
