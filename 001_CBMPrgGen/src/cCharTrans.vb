Option Explicit On
Option Strict On

Imports CBMPrgGen.Constants

''' <summary>
''' Holds the user character map and picks one of three built-in tables by target machine. A custom
''' map hit skips the built-in table and the lowercase pass.
''' </summary>
Public Class cCharTrans
    ''' <summary>
    ''' Lookups and AddCharMapping stop at the first entry whose character matches, so later
    ''' duplicates loaded from settings are never used.
    ''' </summary>
    Private m_cCharMap As New List(Of cCharMapEntry)    ' Character and Asc() ASCII value and poke value
    Private m_eTarget As targetMachine
    ''' <summary>
    ''' Defaults to False. The custom map is consulted only while both this and
    ''' frmMain.m_bCustomCharMap are True.
    ''' </summary>
    Public m_bCharTranslation As Boolean = False        ' Controls global keyboard/source/output translation enabled/disabled

    ''' <summary>
    ''' m_eTarget is set only here, so the table choice stays fixed for the life of the instance.
    ''' </summary>
    Public Sub New(eTarget As targetMachine)
        ' Save target
        m_eTarget = eTarget
        ' Load char map from settings list
        LoadCharMap()
    End Sub

    ' Load character mappings from settings list
    Private Sub LoadCharMap()
        ' When the setting is Nothing the list is not cleared and keeps its current entries, which
        ' are none when called from New.
        If (My.Settings.cfgCharMappings IsNot Nothing) Then
            m_cCharMap.Clear()
            ' Each entry is the character followed by two three-digit fields, e.g. "A065001" gives
            ' chChar "A", nPETSCIIVal 65, nPokeVal 1.
            For Each szTmp As String In My.Settings.cfgCharMappings
                Dim cNew As New cCharMapEntry

                ' An empty entry throws here. The exception leaves New with only the entries
                ' before it loaded.
                cNew.chChar = szTmp.Chars(0)
                ' Val reads leading digits only, and a missing field gives 0. CByte throws
                ' OverflowException for values above 255.
                cNew.nPETSCIIVal = CByte(Val(Mid(szTmp, 2, 3)))
                cNew.nPokeVal = CByte(Val(Mid(szTmp, 5, 3)))
                m_cCharMap.Add(cNew)
            Next
        End If
    End Sub

    ' Add character to map
    Public Sub AddCharMapping(chChar As Char, nASCII As Integer, nCharCode As Integer)
        ' True means an existing entry was updated, so no new entry is added.
        Dim bNew As Boolean = False

        ' Check if char is already in table, if so edit it
        For Each cTmp As cCharMapEntry In m_cCharMap
            If cTmp.chChar = chChar Then
                cTmp.nPETSCIIVal = CByte(nASCII)
                cTmp.nPokeVal = CByte(nCharCode)
                bNew = True
                Exit For
            End If
        Next

        ' If char is not already in table add
        If bNew = False Then
            ' This changes only the in-memory list. My.Settings.cfgCharMappings is not written
            ' here.
            Dim cNew As New cCharMapEntry

            cNew.chChar = chChar
            cNew.nPETSCIIVal = CByte(nASCII)
            cNew.nPokeVal = CByte(nCharCode)
            m_cCharMap.Add(cNew)
        End If
    End Sub

    ' Look up ASCII string in table
    Public Function ASCII(ByVal szChar As String) As Byte
        ' Passes bASCIIToCBM False, so a custom map hit returns nPokeVal and the default path uses
        ' the second table of each lookup function.
        Select Case m_eTarget
            Case targetMachine.C64, targetMachine.C128, targetMachine.PETBV2, targetMachine.PETBV4, targetMachine.C16
                Return LookUpC64Char(szChar, False, False)
            Case targetMachine.Plus4
                Return LookUpPlus4Char(szChar, False, False)
            Case targetMachine.VIC20, targetMachine.VIC20_3K, targetMachine.VIC20_8K
                Return LookUpVIC20Char(szChar, False, False)
            ' Any other target falls back to the C64 tables.
            Case Else
                Return LookUpC64Char(szChar, False, False)
        End Select
    End Function

    ' Look up ASCII for CBM PETSCII/Poke value
    Public Function ASCIItoCBM(ByVal szChar As String, Optional bHasLowerCase As Boolean = False) As Byte
        ' Passes bASCIIToCBM True, so a hit returns nPETSCIIVal. bHasLowerCase arrives inverted as
        ' bUpperCase.
        Select Case m_eTarget
            Case targetMachine.C64, targetMachine.PETBV2, targetMachine.C128, targetMachine.C16, targetMachine.PETBV4
                Return LookUpC64Char(szChar, Not bHasLowerCase, True)
            Case targetMachine.Plus4
                Return LookUpPlus4Char(szChar, Not bHasLowerCase, True)
            Case targetMachine.VIC20, targetMachine.VIC20_3K, targetMachine.VIC20_8K
                Return LookUpVIC20Char(szChar, Not bHasLowerCase, True)
            Case Else
                Return LookUpC64Char(szChar, Not bHasLowerCase, True)
        End Select
    End Function

    ' Look up ASCII for CBM PETSCII/Poke value for Plus/4
    Private Function LookUpPlus4Char(ByVal szChar As String, ByVal bUpperCase As Boolean, ByVal bASCIIToCBM As Boolean) As Byte
        ' bResult starts at 0. A character no Case matches returns 0, the same value "@" gives in
        ' the first table.
        Dim bFound As Boolean = False, bResult As Byte

        ' Look up character with char mappings
        If frmMain.m_bCustomCharMap And m_bCharTranslation Then
            For Each cMap As cCharMapEntry In m_cCharMap
                ' Asc looks only at the first character of szChar and throws on an empty string.
                If Asc(cMap.chChar) = Asc(szChar) Then
                    ' Found char, look up PETSCII value of char
                    If bASCIIToCBM Then
                        bResult = cMap.nPETSCIIVal
                    Else
                        bResult = cMap.nPokeVal
                    End If

                    bFound = True
                    Exit For
                End If
            Next
        End If

        ' Char not found in mapping, use default mapping
        If bFound = False Then

            ' Default mapping ASCii->PETSCII conversion - for letters checks both upper and lower case because the char may be not on CBM-equivalent key
            ' of the keyboard, for example "+" must be translated to "shift-=" on directly (US) connected keyboards
            If bASCIIToCBM Then
                If bFound = False Then
                    ' Select Case takes the first matching Case, so single characters listed
                    ' earlier win over the ranges below.
                    Select Case szChar
                        Case "@"
                            bResult = &H0
                        Case "="
                            bResult = &H3D
                        ' Both branches give the same result: "a" (97) becomes 1 and "z" (122)
                        ' becomes 26.
                        Case "a" To "z"
                            If My.Settings.cfgAssyCharSet = 0 Then ' PetSCII upper = at
                                bResult = CByte(Asc(szChar) - 96)
                            Else ' PetSCII CBM = pound
                                bResult = CByte(Asc(szChar) - 96)
                            End If
                        ' With cfgAssyCharSet 0, "A" (65) becomes 1; otherwise it stays 65.
                        Case "A" To "Z"
                            If My.Settings.cfgAssyCharSet = 0 Then ' PetSCII upper = at
                                bResult = CByte(Asc(szChar) - 64)
                            Else ' PetSCII CBM = pound
                                bResult = CByte(Asc(szChar) - &H0)
                            End If
                        Case "["
                            bResult = &H1B
                        Case "£"
                            bResult = &H1C
                        Case "]"
                            bResult = &H1D
                        Case "<"
                            bResult = &H3C
                        Case ">"
                            bResult = &H3E
                        Case "0" To "9"
                            bResult = CByte(Asc(szChar))
                        ' This range covers 0x21 to 0x3F, which includes the digits and "<", "=",
                        ' ">". Those are caught by earlier Cases.
                        Case "!" To "?"
                            bResult = CByte(Asc(szChar))
                        Case " ", "!", "#", "$", "&", "%", "(", ")", "*", "+", ",", "-", ".", "/"
                            bResult = CByte(Asc(szChar))
                        Case Else
                            ' The result stays 0 here. Callers cannot tell this apart from "@".
                            Trace.WriteLine("Invalid value in text/byte sequence")
                    End Select

                    ' If this is supposed to be a lower-case char map a->z back to 0x01->0x1A
                    If (bUpperCase = False) Then
                        Select Case Asc(szChar)
                            Case &H41 To &H5A ' A-Z
                                ' Upper case do nothing
                            Case &H61 To &H7A ' a-z
                                bResult = CByte(Asc(szChar) - 96)   ' Convert to lower
                        End Select
                    End If
                End If

            Else ' CBM PETSCII to ASCII
                Select Case szChar
                    Case "@"
                        bResult = &H40
                    Case "a" To "z" ' lowercase in upper/lower case mode
                        ' "a" (0x61) becomes 0x41 and "z" becomes 0x5A.
                        If Asc(szChar) >= &H61 And Asc(szChar) <= &H7A Then
                            bResult = CByte(Asc(szChar) - &H20)
                        Else
                            bResult = CByte(Asc(szChar) - &H0)
                        End If
                    Case "A" To "Z" ' uppercase (shifted chars) in upper/lower case mode
                        ' Adds the shifted flag: "A" (0x41) becomes 0xC1 and "Z" becomes 0xDA,
                        ' which still fits in a Byte.
                        If Asc(szChar) >= &H41 And Asc(szChar) <= &H5A Then
                            bResult = CByte(Asc(szChar) + &H80)
                        Else
                            bResult = CByte(Asc(szChar) - &H0)
                        End If
                    Case "["
                        bResult = &H5B
                    Case "]"
                        bResult = &H5D
                    Case "0" To "9"
                        bResult = CByte(Asc(szChar))
                    Case "!" To "?"
                        bResult = CByte(Asc(szChar))
                    Case " ", "!", "#", "$", "&", "%", "(", ")", "*", "+", ",", "-", ".", "/", "'", "<", ">"
                        bResult = CByte(Asc(szChar))
                    Case "="
                        bResult = &H3D
                    Case "''"
                        bResult = &H27
                    Case "£"
                        ' In this direction "£" gives 0x5C, while the first table gives 0x1C.
                        bResult = &H5C
                    Case "^"
                        bResult = &H5E
                    Case Else
                        Trace.WriteLine("Invalid value in text/byte sequence")
                End Select
            End If

        End If

        ' Return looked up result
        Return bResult
    End Function

    ' Look up ASCII for CBM screen code/POKE value for C64, C128, C16 and PET
    Private Function LookUpC64Char(szChar As String, bUpperCase As Boolean, ByVal bASCIIToCBM As Boolean) As Byte
        ' VICE source and Wikipedia:
        ' VICE src/vice/petcat.c: this is used to reformat listings.. no useful info, the same petsciiyo ascii
        ' Wikipedia: upper/lower case mode: http://en.wikipedia.org/wiki/PETSCII - just the same petsciiyo ascii again

        ' Reverse charmap for BASIC C64, C=128 and PETB V2 - same to what is in the manual (EN, SE, GER versions)
        ' Original C=64 Manual is kind of "broken" here - shows NO control chars, if later manuals of BC, etc. list the ACTUAL control chars

        ' C64 ASC,PETSCII,POKE, Remarks
        ' --- --- ----- ---------- ------- -------------
        ' 1-26 &H01-&H1A 1-26 C64 graphical characters, only uppercase of A-Z. lowercase is A-Z
        ' 39 &H27 39 the Apostrophe or Quote
        ' 64 &H40 0 the "@" character
        ' 27 &H1B 27 the "[" character
        ' 28 &H1C 28 the English Pound symbol
        ' 29 &H1D 29 the "]" character
        ' 60 &H3C 60 the "<" character
        ' 61 &H3D 61 the "=" character
        ' 62 &H3E 62 the ">" character
        ' 92 &H5C 92 the British Pound symbol
        ' 94 &H5E 94 the Up arrow
        ' 95 &H5F 95 the Back-arrow

        Const _ShiftedFlags As Byte = &H80
        ' Starts at 0, so unmatched characters return the same value as "@" in the first table.
        Dim nReturn As Byte
        Dim bFound As Boolean = False

        ' Look up character with char mappings
        If frmMain.m_bCustomCharMap And m_bCharTranslation Then
            For Each cMap As cCharMapEntry In m_cCharMap
                If Asc(cMap.chChar) = Asc(szChar) Then
                    ' Found char, look up PETSCII value of char
                    If bASCIIToCBM Then
                        nReturn = cMap.nPETSCIIVal
                    Else
                        nReturn = cMap.nPokeVal
                    End If

                    bFound = True
                    Exit For
                End If
            Next
        End If

        ' Char not found in mapping, use default mapping
        If bFound = False Then

            ' Default mapping ASCii->PETSCII conversion - for letters checks both upper and lower case because the char may be not on CBM-equivalent key
            ' of the keyboard, for example "+" must be translated to "shift-=" on directly (US) connected keyboards
            If bASCIIToCBM Then
                If bFound = False Then
                    ' This table matches the Plus/4 and VIC-20 ones except that only it maps "_".
                    ' Edits to shared entries must be repeated in all three functions.
                    Select Case szChar
                        Case "@"
                            nReturn = &H0
                        Case "="
                            nReturn = &H3D
                        Case "a" To "z"
                            If My.Settings.cfgAssyCharSet = 0 Then ' PetSCII upper = at
                                nReturn = CByte(Asc(szChar) - 96)
                            Else ' PetSCII CBM = pound
                                nReturn = CByte(Asc(szChar) - 96)
                            End If
                        ' Only the C64 table maps "_". On Plus/4 and VIC-20 it returns 0.
                        Case "_"
                            nReturn = &H5F
                        Case "A" To "Z"
                            If My.Settings.cfgAssyCharSet = 0 Then ' PetSCII upper = at
                                nReturn = CByte(Asc(szChar) - 64)
                            Else ' PetSCII CBM = pound
                                nReturn = CByte(Asc(szChar) - &H0)
                            End If
                        Case "["
                            nReturn = &H1B
                        Case "£"
                            nReturn = &H1C
                        Case "]"
                            nReturn = &H1D
                        Case "<"
                            nReturn = &H3C
                        Case ">"
                            nReturn = &H3E
                        Case "0" To "9"
                            nReturn = CByte(Asc(szChar))
                        Case "!" To "?"
                            nReturn = CByte(Asc(szChar))
                        Case " ", "!", "#", "$", "&", "%", "(", ")", "*", "+", ",", "-", ".", "/"
                            nReturn = CByte(Asc(szChar))
                        Case Else
                            Trace.WriteLine("Invalid value in text/byte sequence")
                    End Select

                    ' If this is supposed to be a lower-case char map a->z back to 0x01->0x1A
                    If (bUpperCase = False) Then
                        Select Case Asc(szChar)
                            Case &H41 To &H5A ' A-Z
                                ' Upper case do nothing
                            Case &H61 To &H7A ' a-z
                                nReturn = CByte(Asc(szChar) - 96)   ' Convert to lower
                        End Select
                    End If
                End If

            Else ' CBM PETSCII to ASCII for CBM (listed above on top of the function chars)
                Select Case szChar
                    Case "@"
                        nReturn = &H40
                    Case "a" To "z" ' lowercase in upper/lower case mode
                        If Asc(szChar) >= &H61 And Asc(szChar) <= &H7A Then
                            nReturn = CByte(Asc(szChar) - &H20)
                        Else
                            nReturn = CByte(Asc(szChar) - &H0)
                        End If
                    Case "A" To "Z" ' uppercase (shifted chars) in upper/lower case mode
                        If Asc(szChar) >= &H41 And Asc(szChar) <= &H5A Then
                            ' _ShiftedFlags is &H80: "A" (0x41) becomes 0xC1.
                            nReturn = CByte(Asc(szChar) + _ShiftedFlags)
                        Else ' Negative values (0x1..0x1A mapped into ascii 0x41..0x5A) - "1" instead of "A" for example needs "shift" - 0x81  (?)
                            nReturn = CByte(Asc(szChar) - &H0)
                        End If
                    Case "[" ' 0x1b - 0xdb
                        nReturn = &H5B
                    Case "]"
                        nReturn = &H5D
                    Case "0" To "9"
                        nReturn = CByte(Asc(szChar))
                    Case "!" To "?"
                        nReturn = CByte(Asc(szChar))
                    Case " ", "!", "#", "$", "&", "%", "(", ")", "*", "+", ",", "-", ".", "/", "'", "<", ">"
                        nReturn = CByte(Asc(szChar))
                    Case "="
                        nReturn = &H3D
                    Case "''"
                        nReturn = &H27
                    Case "£"
                        nReturn = &H5C
                    Case "^"
                        nReturn = &H5E
                    Case Else
                        Trace.WriteLine("Invalid value in text/byte sequence")
                End Select
            End If
        End If
        ' Return looked up result or char that represents it
        Return nReturn
    End Function

    ' Look up ASCII for CBM screen code/POKE value for VIC20/VC20+3/8K
    Private Function LookUpVIC20Char(ByVal szChar As String, ByVal bUpperCase As Boolean, ByVal bASCIIToCBM As Boolean) As Byte
        ' Starts at 0, so unmatched characters return the same value as "@" in the first table.
        Dim bResult As Byte
        Dim bFound As Boolean = False

        ' Custom entries win only while both flags are True. A hit skips the defaults below.
        If frmMain.m_bCustomCharMap And m_bCharTranslation Then
            ' Look up character with char mappings
            For Each cMap As cCharMapEntry In m_cCharMap
                If Asc(cMap.chChar) = Asc(szChar) Then
                    ' Found char, look up PETSCII value of char
                    If bASCIIToCBM Then
                        bResult = cMap.nPETSCIIVal
                    Else
                        bResult = cMap.nPokeVal
                    End If

                    bFound = True
                    Exit For
                End If
            Next
        End If

        ' Char not found in mapping, use default
        If bFound = False Then

            ' Default mapping ASCii->PETSCII conversion - for letters checks both upper and lower case because the char may be not on CBM-equivalent key
            ' of the keyboard, for example "+" must be translated to "shift-=" on directly (US) connected keyboards
            If bASCIIToCBM Then
                If bFound = False Then
                    Select Case szChar
                        Case "@"
                            bResult = &H0
                        Case "="
                            bResult = &H3D
                        Case "a" To "z"
                            If My.Settings.cfgAssyCharSet = 0 Then ' PetSCII upper = at
                                bResult = CByte(Asc(szChar) - 96)
                            Else ' PetSCII CBM = pound
                                bResult = CByte(Asc(szChar) - 96)
                            End If
                        Case "A" To "Z"
                            If My.Settings.cfgAssyCharSet = 0 Then ' PetSCII upper = at
                                bResult = CByte(Asc(szChar) - 64)
                            Else ' PetSCII CBM = pound
                                bResult = CByte(Asc(szChar) - &H0)
                            End If
                        Case "["
                            bResult = &H1B
                        Case "£"
                            bResult = &H1C
                        Case "]"
                            bResult = &H1D
                        Case "<"
                            bResult = &H3C
                        Case ">"
                            bResult = &H3E
                        Case "0" To "9"
                            bResult = CByte(Asc(szChar))
                        Case "!" To "?"
                            bResult = CByte(Asc(szChar))
                        Case " ", "!", "#", "$", "&", "%", "(", ")", "*", "+", ",", "-", ".", "/"
                            bResult = CByte(Asc(szChar))
                        Case Else
                            Trace.WriteLine("Invalid value in text/byte sequence")
                    End Select

                    ' If this is supposed to be a lower-case char map a->z back to 0x01->0x1A
                    If (bUpperCase = False) Then
                        Select Case Asc(szChar)
                            Case &H41 To &H5A ' A-Z
                                ' Upper case do nothing
                            Case &H61 To &H7A ' a-z
                                bResult = CByte(Asc(szChar) - 96)   ' Convert to lower
                        End Select
                    End If
                End If
            Else
                ' PETSCII to ASCII
                Select Case szChar
                    Case "@"
                        bResult = &H40
                    Case "a" To "z"
                        If Asc(szChar) >= &H61 And Asc(szChar) <= &H7A Then
                            bResult = CByte(Asc(szChar) - &H20)
                        Else
                            bResult = CByte(Asc(szChar) - &H0)
                        End If
                    Case "A" To "Z"
                        If Asc(szChar) >= &H41 And Asc(szChar) <= &H5A Then
                            bResult = CByte(Asc(szChar) + &H80)
                        Else
                            bResult = CByte(Asc(szChar) - &H0)
                        End If
                    Case "["
                        bResult = &H5B
                    Case "]"
                        bResult = &H5D
                    ' "^" is handled only in this direction on every target. From ASCIItoCBM it
                    ' returns 0.
                    Case "^"
                        bResult = &H5E
                    Case "0" To "9"
                        bResult = CByte(Asc(szChar))
                    Case "!" To "?"
                        bResult = CByte(Asc(szChar))
                    Case " ", "!", "#", "$", "&", "%", "(", ")", "*", "+", ",", "-", ".", "/", "'", "<", ">"
                        bResult = CByte(Asc(szChar))
                    Case "="
                        bResult = &H3D
                    Case "''"
                        bResult = &H27
                    Case "£"
                        bResult = &H5C
                    Case Else
                        Trace.WriteLine("Invalid value in text/byte sequence")
                End Select
            End If

        End If

        ' Return looked up result or char that represents it
        Return bResult
    End Function

End Class
