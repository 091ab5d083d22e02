' Translates between screen-code or PETSCII byte values, their symbolic names and BASIC keyword
' tokens, using the m_cScreenCodes and m_cKeywords lists the class holds. Name-to-value lookups
' (ValidScreenCode, GetScreenCode, FindToken) return -1 when nothing matches, while value-to-name
' lookups (GetScreenCodeString, GetTokenString) build display text or return a sentinel name.
' Option Compare Text makes every plain = and range comparison in this file ignore case, while
' StrComp with vbBinaryCompare keeps the screen-code name matches exact.
Option Compare Text

Partial Public Class CBasic
    '
    ' Screen code translation - Commodore to PETSCII. For Chr() or Asc()
    ' respectively
    '
    '
    ' List of PETSCII Commands to values
    '

    Public Function LoadCustomScreenCodes()
        Return True
    End Function

    Public Function ValidScreenCode(ByVal szScreenCode As String) As Integer
        Dim cScreenCode As cScreenCode
        Dim bDefined As Boolean

        Dim nValue As Integer

        bDefined = False
        ValidScreenCode = 0

        ' Under text comparison any casing of pi matches, and only the Plus4 target gets 126
        ' rather than 255.
        If ((szScreenCode = "pi") Or (szScreenCode = "PI")) Then
            Select Case m_nTarget
                Case targetMachine.PETBV2, targetMachine.PETBV4
                    Return 255
                Case targetMachine.Plus4
                    Return 126
                Case Else
                    Return 255
            End Select
        End If

        If IsNumeric(szScreenCode) Then
            nValue = Convert.ToInt32(szScreenCode)
            ' Plain numbers in 1-31 or 128-159 are refused with -1 before the table is searched,
            ' so such a code is never valid even if a table entry holds it.
            If ((nValue >= 1 And nValue <= 31) Or (nValue >= 128 And nValue <= 159)) Then
                Return -1
            End If
        End If

        ' The first entry whose name matches exactly, case included, wins, so duplicate names
        ' after it are never reached.
        For Each cScreenCode In m_cScreenCodes
            If StrComp(cScreenCode.m_szScreenCode, szScreenCode, vbBinaryCompare) = 0 Then
                ValidScreenCode = cScreenCode.m_byCode
                bDefined = True
                Exit For
            End If
        Next cScreenCode

        If Not bDefined Then
            ValidScreenCode = -1
        End If
    End Function

    Public Function GetScreenCode(ByVal szScreenCode As String) As Integer
        Dim bDefined As Boolean
        Dim nCode As Integer
        Dim cScreenCode As cScreenCode

        'If we have a number in the code page, go with it.

        bDefined = False
        GetScreenCode = 0

        For Each cScreenCode In m_cScreenCodes
            If StrComp(cScreenCode.m_szScreenCode, szScreenCode, vbBinaryCompare) = 0 Then
                GetScreenCode = cScreenCode.m_byCode
                bDefined = True
                Exit For
            End If
        Next cScreenCode

        If Not bDefined Then
            ' With no named match the text is read as a number, and 0 is folded into -1, so "0"
            ' and non-numeric text such as "ABC" both give -1 while "147" gives 147.
            nCode = Val(szScreenCode)
            If (nCode = 0) Then
                nCode = -1
            End If

            Return nCode
        End If

    End Function

    Public Function GetScreenCodeString(ByVal byScreenCode As Byte, Optional ByVal bForceAddBraces As Boolean = False) As String
        Dim cScreenCode As cScreenCode
        Dim v As String

        v = ""

        Dim bFound As Boolean

        bFound = False


        For Each cScreenCode In m_cScreenCodes
            ' An entry named LAST_CODE ends the search: v becomes the decimal value (for example
            ' "5") and bFound stays False, so entries after it are never matched.
            If cScreenCode.m_szScreenCode = "LAST_CODE" Then
                v = CStr(byScreenCode)
                Exit For
            End If

            If cScreenCode.m_byCode = byScreenCode Then
                v = cScreenCode.m_szScreenCode
                bFound = True
                Exit For
            End If

        Next cScreenCode

        If bFound Then
            If m_bBasTextCodes Then
                ' The first matching Case wins, so 124 is kept as the pipe before the 97 To 124
                ' range shifts 97-123 down by 32; 65 becomes "a", 193 becomes Chr(65) and 100
                ' becomes Chr(68).
                Select Case byScreenCode
                    Case 65 To 90
                        v = Chr(byScreenCode + 32)
                    Case 35 To 47
                        v = Chr(byScreenCode)
                    Case 48 To 64
                        v = Chr(byScreenCode)
                    Case 193 To 218
                        v = Chr(byScreenCode - 128)
                    Case 33, 34, 91, 93, 94
                        v = Chr(byScreenCode)
                    Case 32
                        v = Chr(byScreenCode) ' space
                    Case 124
                        v = Chr(byScreenCode) ' | pipe
                    Case 97 To 124
                        v = Chr(byScreenCode - 32)
                    Case Else
                        ' Named values outside the printable ranges come back as their name inside
                        ' braces.
                        v = "{" + v + "}"
                End Select
            Else
                Select Case byScreenCode
                    Case 65 To 90
                        v = Chr(byScreenCode + 32)
                    Case 35 To 47
                        v = Chr(byScreenCode)
                    Case 48 To 64
                        v = Chr(byScreenCode)
                    Case 193 To 218
                        v = Chr(byScreenCode - 128)
                    Case 33, 34, 91, 93, 94
                        v = Chr(byScreenCode)
                    ' Unlike the text-codes branch, 124 falls in this range and becomes Chr(92),
                    ' and 125 also shifts.
                    Case 96 To 125
                        v = Chr(byScreenCode - 32)
                    Case 32
                        v = Chr(byScreenCode) ' space
                    Case Else
                        v = "{" + v + "}"
                End Select
            End If
        Else
            'TEXT CODING MUST ALWAYS BE BRACED
            'Return BYTE for encoding eg Q=217 (Index to Character (Petscii))
            'Otherwise we lose our {numbers}
            If Not m_bBasTextCodes Then
                Select Case byScreenCode
                    Case 65 To 90
                        v = Chr(byScreenCode + 32)
                    Case 35 To 47
                        v = Chr(byScreenCode)
                    Case 48 To 64
                        v = Chr(byScreenCode)
                    Case 193 To 218
                        v = Chr(byScreenCode - 128)
                    Case 33, 34, 91, 93, 94
                        v = Chr(byScreenCode)
                    Case 32
                        v = Chr(byScreenCode) ' space
                    Case Else
                        ' An unnamed value is padded to three digits, so 5 gives "{005}"; if no
                        ' LAST_CODE entry set v, it gives "{000}". With text codes on, an unnamed
                        ' value keeps v unbraced.
                        v = "{" + v.PadLeft(3, "0") + "}"
                End Select
            End If
        End If


        GetScreenCodeString = v

    End Function

    Public Function FindToken(ByVal szToken As String) As Integer
        Dim cKeyWord As cKeyWord

        FindToken = -1

        ' The = comparison ignores case here, so the first keyword matching in any casing returns
        ' its token.
        For Each cKeyWord In m_cKeywords
            If cKeyWord.m_szKeyword = szToken Then
                FindToken = cKeyWord.m_nToken
                Exit Function
            End If
        Next cKeyWord

    End Function

    Public Function GetTokenString(ByVal byCode As Byte) As String

        Dim cKeyWord As cKeyWord

        Dim bFound As Boolean = False
        Dim v As String

        v = ""

        For Each cKeyWord In m_cKeywords
            If cKeyWord.m_nToken = byCode Then
                v = cKeyWord.m_szKeyword
                bFound = True
                Exit For
            End If
        Next cKeyWord

        ' LAST_TOKEN is returned when no keyword carries this token, so callers get a name instead
        ' of an empty string.
        If bFound = False Then v = "LAST_TOKEN"
        GetTokenString = v

    End Function

    Public Function GetTokenString(ByVal byCode As Byte, ByVal byPrefix As Byte) As String
        Dim cKeyWord As cKeyWord

        Dim bFound As Boolean = False
        Dim v As String

        v = ""

        For Each cKeyWord In m_cKeywords
            ' Requiring the prefix byte too lets the same token value map to different keywords
            ' under different prefixes.
            If cKeyWord.m_nToken = byCode And (byPrefix = cKeyWord.m_byPrefix) Then
                v = cKeyWord.m_szKeyword
                bFound = True
                Exit For
            End If
        Next cKeyWord

        If bFound = False Then v = "LAST_TOKEN"
        GetTokenString = v
    End Function
    Public Function IsScreenCode(ByVal byCode As Byte) As Boolean
        Dim cScreenCode As cScreenCode
        Dim v As String
        v = Chr(byCode)

        ' Under text comparison this range check ignores case, so letters are reported as not
        ' screen codes and are left to be matched one at a time.
        If (v >= "a" And v <= "z") Then
            Return False 'IF WE HAVE AN ASCII LOWERCASE CHARACTER - SKIP (FIND 1 BY 1)
        End If

        ' Common punctuation is excluded before the table search, so these characters never count
        ' as screen codes even if a table entry has their value.
        If v = "," Or v = "." Or v = "/" Or v = "<" Or v = ">" Or v = "?" Or v = ";" Or v = "#" Or v = ":" Or v = "@" _
         Or v = "[" Or v = "]" Or v = "-" Or v = "=" Or v = "+" Or v = "!" Or v = "£" Or v = "$" Or v = "%" Or v = "^" _
         Or v = "&" Or v = "*" Or v = "(" Or v = ")" Then
            Return False 'IF WE HAVE AN ASCII STANDARD, SKIP
        End If

        Dim bFound As Boolean = False

        For Each cScreenCode In m_cScreenCodes
            If cScreenCode.m_byCode = byCode Then
                bFound = True
                Exit For
            End If
        Next

        Return bFound
    End Function

End Class
