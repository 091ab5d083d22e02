' Turns the bytes of m_byBuffer into 6510 assembly listing text. Each line gives a four-digit hex
' address, the opcode byte, up to two operand bytes, a 15-character label column and the mnemonic
' with its operand. The operand is shaped by the addressing mode that GetInstructionDetails
' reports for the opcode, and IsArgLabel decides whether an absolute or branch target is printed
' without its $ prefix. The five methods decode the same way but choose different windows: the
' whole image, 22 lines forward, a 22-line slice of 200 lines before or around a searched address,
' and 22 lines stepping backwards. Each clears the shared m_szBuffer before building, and all but
' the backwards walk store their text in m_szDebugWinSave and return that saved text from the
' Catch. The TRACE constant keeps the Trace.WriteLine calls in those Catch blocks in effect.
#Const TRACE = True

Imports System.Text
Imports System.Math


Partial Public Class c6510CPU


    ''' <summary>
    ''' Lists every instruction from nStartAddress up to the end of the image into m_szBuffer, then
    ''' saves the text in m_szDebugWinSave and returns it.
    ''' </summary>
    Public Function ShowDisassemblyORIG(ByVal nStartAddress As Integer) As String

        Dim nEndAddress As Integer = nStartAddress + 1000

        ' Only the buffer index is clamped at zero; the address column and branch targets still
        ' count from nStartAddress as given.
        Dim i As Integer = nStartAddress
        If i < 0 Then
            i = 0
        End If

        Dim szLine As String = ""

        Dim nCurrAddress As Integer = nStartAddress
        szLine = ""
        Dim szProgCounter As String = ""

        Dim szByte1 As String = "BD"
        Dim szByte2 As String = "00"
        Dim szByte3 As String = "D4"
        Dim szCommand As String = "STA $D400"

        Dim tInst As Constants.tInst
        Dim szCurrAddress As String

        ' y starts equal to i and is advanced at every step i is, so the loop test on y tracks the
        ' opcode position.
        Dim y As Integer = i
        Dim szValue As String = ""


        Try

            ' Clearing the shared builder keeps text from an earlier call out of this listing.
            m_szBuffer.Length = 0

            ' y moves in step with i. The last byte of the buffer is never taken as an opcode,
            ' and no line limit applies, so the listing runs to the end of the image. An
            ' instruction whose operands would run past the end is not listed.
            While y < m_byBuffer.Count - 1

                ' The opcode is read before its table entry, so the first byte column always shows
                ' the raw byte, even for opcodes that decode to a bare mnemonic.
                szByte1 = m_byBuffer(i).ToString("X2")

                tInst = GetInstructionDetails(m_byBuffer(i))
                If i + tInst.nArgs >= m_byBuffer.Count Then Exit While

                Select Case tInst.nAddrMode

                    Case Constants.tAddrModes.Immediate

                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                        szCommand = tInst.szInst & " #$" & byArg1

                    Case Constants.tAddrModes.ZeroPage

                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                        szCommand = tInst.szInst & " $" & byArg1

                    Case Constants.tAddrModes.ZeroPageX

                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                        szCommand = tInst.szInst & " $" & byArg1 & ",X"

                    Case Constants.tAddrModes.Absolute

                        ' Operands are little-endian: the byte at i+2 is the high byte and is
                        ' printed first, so bytes $34 then $12 after the opcode read as $1234.
                        Dim byArg2 As String = m_byBuffer(i + 2).ToString("X2")
                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                        ' 1. abs addr with label

                        szValue = byArg2 & byArg1

                        ' IsArgLabel is given the four hex digits; when it accepts them the
                        ' operand is printed bare, without the $ prefix.
                        If IsArgLabel(szValue) Then

                            szCommand = tInst.szInst & " " & szValue
                        Else

                            ' 2. abs addr without label
                            szCommand = tInst.szInst & " $" & byArg2 & byArg1
                        End If

                    Case Constants.tAddrModes.AbsoluteX

                        Dim byArg2 As String = m_byBuffer(i + 2).ToString("X2")
                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                        szCommand = tInst.szInst & " $" & byArg2 & byArg1 & ",X"

                    Case Constants.tAddrModes.AbsoluteY

                        Dim byArg2 As String = m_byBuffer(i + 2).ToString("X2")
                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                        szCommand = tInst.szInst & " $" & byArg2 & byArg1 & ",Y"

                    Case Constants.tAddrModes.IndexedIndirect

                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                        szCommand = tInst.szInst & " ($" & byArg1 & ",X)"

                    Case Constants.tAddrModes.IndirectIndexed

                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                        szCommand = tInst.szInst & " ($" & byArg1 & "),Y"

                    Case Constants.tAddrModes.Implicit

                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Relative

                        Dim byArg1 As String
                        Dim nRelAddr As Integer

                        ' Branch target: an operand below 128 counts forward from the address
                        ' after the two-byte branch, and a larger one counts back. At $C000,
                        ' operand $05 gives $C000 + 5 + 2 = $C007. Operand $FB (251) gives
                        ' $C000 - (254 - 251) = $BFFD, and $FE gives $C000 itself.
                        If m_byBuffer(i + 1) < 128 Then

                            nRelAddr = m_byBuffer(i + 1) + nCurrAddress + 2
                            byArg1 = nRelAddr.ToString("X4")
                        Else

                            nRelAddr = nCurrAddress - (254 - m_byBuffer(i + 1))
                            byArg1 = nRelAddr.ToString("X4")
                        End If


                        ' The branch target goes through the same label test as absolute operands,
                        ' so a branch to a labelled address reads as the bare four-digit target.
                        If IsArgLabel(byArg1) Then
                            szCommand = tInst.szInst & " " & byArg1
                        Else
                            szCommand = tInst.szInst & " $" & byArg1
                        End If

                    Case Constants.tAddrModes.Accumulator
                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Indirect
                        '58100   83F8                                    
                        '58102   6CD600                                  jmp  ($00D6)
                        Dim byArg2 As String = m_byBuffer(i + 2).ToString("X2")
                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")

                        ' Same byte order as Absolute, wrapped in parentheses for the indirect
                        ' jump form.
                        szCommand = tInst.szInst & " ($" & byArg2 & byArg1 & ")"

                    Case Constants.tAddrModes.ZeroPageY

                        Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                        szCommand = tInst.szInst & " $" & byArg1 & ",Y"
                    ' Modes not handled above show the mnemonic alone, like Implicit and
                    ' Accumulator.
                    Case Else

                        szCommand = tInst.szInst
                End Select


                ' This second switch moves i past the operand bytes and fills the byte columns;
                ' afterwards i sits on the last byte of the instruction, and the i += 1 at the end
                ' of the loop lands it on the next opcode.
                Select Case tInst.nArgs

                    Case 0

                        '58100   18                                    clc
                        szByte2 = "  "
                        szByte3 = "  "

                    Case 1

                        '58111   A907                                  lda  #$07
                        i += 1
                        y += 1

                        szByte2 = m_byBuffer(i).ToString("X2")
                        If szByte2.Length = 1 Then
                            szByte2 = "0" + szByte2
                        End If
                        szByte3 = "  "

                    Case 2

                        i += 1
                        y += 1
                        szByte2 = m_byBuffer(i).ToString("X2")
                        i += 1
                        y += 1
                        szByte3 = m_byBuffer(i).ToString("X2")
                End Select

                ' The address column is the running address, not the buffer index, so it reads as
                ' four hex digits such as C000.
                szCurrAddress = nCurrAddress.ToString("X4").PadRight(4, "0")

                szLine = "               "

                ' Linear search of the label list: the first label whose address equals this
                ' line's address fills the column, padded to 15 characters; without one, 15 spaces
                ' keep the command column aligned.
                For Each elem As cLabel In m_cLabels

                    If nCurrAddress = elem.GetAddress Then
                        szLine = elem.GetLabel().PadRight(15, " ")
                        Exit For
                    End If
                Next

                ' Produces, for example, "C000   A9 07    " followed by the label column and "LDA
                ' #$07"; zero- and one-operand lines keep their blank byte columns so all commands
                ' line up.
                szProgCounter = (String.Format("{0}   {1} {2} {3} {4} {5}", szCurrAddress, szByte1, szByte2, szByte3, szLine, szCommand))


                m_szBuffer.AppendLine(szProgCounter)

                ' The address grows by the instruction length, the same amount i moved, so both
                ' stay a fixed distance apart for the whole listing.
                nCurrAddress += tInst.nArgs + 1

                i += 1

                y += 1

            End While

        Catch ex As Exception

            ' Any exception while decoding, such as an out-of-range read, is written to the trace
            ' output.
            System.Diagnostics.Trace.WriteLine(ex.ToString())

            ' The partly built m_szBuffer is dropped and the last good listing is returned
            ' unchanged.
            Return m_szDebugWinSave

        End Try

        ' The new listing becomes the fallback text for later calls that fail.
        m_szDebugWinSave = m_szBuffer.ToString()

        Return m_szDebugWinSave

    End Function


    ''' <summary>
    ''' Decodes up to 200 lines starting at nEndAddress, finds the line whose address equals
    ''' nSearchAddress, and returns a 22-line slice around it. The slice either ends just before the
    ''' match or starts just before it. The text is saved to m_szDebugWinSave, and "retry" is
    ''' returned when the address is not among the decoded lines.
    ''' </summary>
    Public Function ShowDisassemblyRenderWindow(ByVal nEndAddress As Integer, ByVal nSearchAddress As Integer, ByVal bLargeChange As Boolean) As String


        ' TEXTBOX_MAX_LINES bounds the lines decoded; HALF_LINE_NUMBER 21 gives inclusive ranges
        ' of 22 lines, such as x to x + 21.
        Const TEXTBOX_MAX_LINES As Integer = 200
        Const HALF_LINE_NUMBER As Integer = 21

        ' Decoding begins at the nEndAddress argument; nSearchAddress only picks the slice
        ' afterwards.
        Dim nStartAddress As Integer = nEndAddress

        Dim nI As Integer = nStartAddress

        If nI < 0 Then
            nI = 0
        End If

        Dim nY As Integer = nI

        Dim szLine As String = ""

        Dim nCurrAddress As Integer = nI
        szLine = ""
        Dim szProgCounter As String = ""

        Dim szByte1 As String = "BD"
        Dim szByte2 As String = "  "
        Dim szByte3 As String = "  "
        Dim szCommand As String = "???"


        Dim tInst As Constants.tInst
        Dim szCurrAddress As String

        Dim x As Integer = nI
        Dim szValue As String = ""

        Dim nCurrLine As Integer = 1

        ' Slots 0 to 200 exist, but the loop fills at most 0 to 199, one per decoded line.
        Dim aListOfLines(TEXTBOX_MAX_LINES) As String


        Try

            ' Cleared here for the decode pass and again before the slice is written.
            m_szBuffer.Length = 0

            Do

                ' nY is the buffer index of the current opcode and is kept equal to nCurrAddress
                ' while each operand guard passes.
                szByte1 = m_byBuffer(nY).ToString("X2")

                tInst = GetInstructionDetails(m_byBuffer(nY))

                ' Resetting the columns per line means an instruction whose operand read is
                ' skipped by a guard shows "???" and blank bytes instead of the previous line's
                ' text.
                szByte2 = "  "
                szByte3 = "  "
                szCommand = "???"

                Select Case tInst.nAddrMode

                    Case Constants.tAddrModes.Immediate

                        ' One-byte operands are read only while nY + 1 stays at or below 65535.
                        If nY < 65535 Then
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " #$" & byArg1
                        End If

                    Case Constants.tAddrModes.ZeroPage

                        If nY < 65535 Then
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg1
                        End If

                    Case Constants.tAddrModes.ZeroPageX

                        If nY < 65535 Then
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg1 & ",X"
                        End If

                    Case Constants.tAddrModes.Absolute

                        ' Two-byte operands need nY + 2 at or below 65535, hence the lower bound.
                        If nY < 65534 Then
                            Dim byArg2 As String = m_byBuffer(nY + 2).ToString("X2")
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            ' 1. abs addr with label

                            szValue = byArg2 & byArg1

                            If IsArgLabel(szValue) Then

                                szCommand = tInst.szInst & " " & szValue
                            Else

                                ' 2. abs addr without label
                                szCommand = tInst.szInst & " $" & byArg2 & byArg1
                            End If
                        End If

                    Case Constants.tAddrModes.AbsoluteX

                        If nY < 65534 Then
                            Dim byArg2 As String = m_byBuffer(nY + 2).ToString("X2")
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg2 & byArg1 & ",X"
                        End If

                    Case Constants.tAddrModes.AbsoluteY

                        If nY < 65534 Then
                            Dim byArg2 As String = m_byBuffer(nY + 2).ToString("X2")
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg2 & byArg1 & ",Y"
                        End If

                    Case Constants.tAddrModes.IndexedIndirect

                        If nY < 65535 Then
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & byArg1 & ",X)"
                        End If

                    Case Constants.tAddrModes.IndirectIndexed

                        If nY < 65535 Then
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & byArg1 & "),Y"
                        End If

                    Case Constants.tAddrModes.Implicit

                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Relative

                        ' Same target rule as the listing above: at $1000, operand $7F gives $1081
                        ' and operand $80 gives $1000 - 126 = $0F82.
                        If nY < 65535 Then
                            Dim byArg1 As String
                            Dim nRelAddr As Integer

                            If m_byBuffer(nY + 1) < 128 Then

                                nRelAddr = m_byBuffer(nY + 1) + nCurrAddress + 2
                                byArg1 = nRelAddr.ToString("X4")
                            Else

                                nRelAddr = nCurrAddress - (254 - m_byBuffer(nY + 1))
                                byArg1 = nRelAddr.ToString("X4")
                            End If

                            If IsArgLabel(byArg1) Then
                                szCommand = tInst.szInst & " " & byArg1
                            Else
                                szCommand = tInst.szInst & " $" & byArg1
                            End If
                        End If

                    Case Constants.tAddrModes.Accumulator
                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Indirect
                        '58100   83F8                                    
                        '58102   6CD600                                  jmp  ($00D6)
                        If nY < 65534 Then
                            Dim byArg2 As String = m_byBuffer(nY + 2).ToString("X2")
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & byArg2 & byArg1 & ")"
                        End If

                    Case Constants.tAddrModes.ZeroPageY

                        If nY < 65535 Then
                            Dim byArg1 As String = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg1 & ",Y"
                        End If

                    Case Else

                        szCommand = tInst.szInst
                End Select


                ' As in the other methods, this moves nY onto the last operand byte; x mirrors
                ' every move of nY.
                Select Case tInst.nArgs

                    Case 0

                        '58100   18                                    clc
                        szByte2 = "  "
                        szByte3 = "  "

                    Case 1

                        '58111   A907                                  lda  #$07
                        If nY < 65535 Then
                            nY += 1
                            x += 1

                            szByte2 = m_byBuffer(nY).ToString("X2")
                            If szByte2.Length = 1 Then
                                szByte2 = "0" + szByte2
                            End If
                            szByte3 = "  "
                        End If

                    Case 2

                        If nY < 65534 Then
                            nY += 1
                            x += 1

                            szByte2 = m_byBuffer(nY).ToString("X2")
                            nY += 1
                            x += 1
                            szByte3 = m_byBuffer(nY).ToString("X2")
                        End If
                End Select

                szCurrAddress = nCurrAddress.ToString("X4").PadRight(4, "0")

                szLine = "               "

                For Each elem As cLabel In m_cLabels

                    If nCurrAddress = elem.GetAddress Then
                        szLine = elem.GetLabel().PadRight(15, " ")
                        Exit For
                    End If
                Next

                szProgCounter = (String.Format("{0}   {1} {2} {3} {4} {5}", szCurrAddress, szByte1, szByte2, szByte3, szLine, szCommand))

                aListOfLines(nCurrLine - 1) = szProgCounter

                ' The running address uses the table length whether or not the operand bytes could
                ' be read.
                nCurrAddress += tInst.nArgs + 1

                nY += 1

                x += 1
                ' Decoding stops after 200 lines or once the running address passes 65535,
                ' whichever comes first.
                nCurrLine += 1
            Loop While nCurrLine <= TEXTBOX_MAX_LINES And nCurrAddress <= 65535

            ' Lines begin with their four-digit address, so StartsWith on this key finds the
            ' instruction that starts exactly at nSearchAddress; an address in the middle of an
            ' instruction is not found.
            szCurrAddress = nSearchAddress.ToString("X4")
            nCurrLine = 0
            Dim bAddressWasFound As Boolean = False
            ' Scans slots 0 to 199 in order and stops at the first match. If fewer lines were
            ' decoded and none matches, the scan reaches an empty slot, StartsWith throws, and the
            ' Catch returns the saved text.
            For x = 0 To TEXTBOX_MAX_LINES - 1
                If aListOfLines(nCurrLine).StartsWith(szCurrAddress) Then
                    ' The match index is turned into the line just before it, so the slice shows
                    ' one line of context above the address.
                    nCurrLine -= 1
                    bAddressWasFound = True
                    Exit For
                End If
                nCurrLine += 1
            Next


            ' A match on slot 0 gives -1, which is clamped so the slice starts at the top.
            If nCurrLine < 0 Then

                nCurrLine = 0
            End If

            m_szBuffer.Length = 0

            If bAddressWasFound Then

                ' With a large change and enough lines above, the slice runs from 21 lines earlier
                ' up to the line before the match. Example: a match in slot 30 gives nCurrLine 29
                ' and slots 8 to 29, so the searched line itself is just below the slice.
                If bLargeChange And nCurrLine >= HALF_LINE_NUMBER Then

                    For x = nCurrLine - (HALF_LINE_NUMBER) To nCurrLine
                        m_szBuffer.AppendLine(aListOfLines(x))
                    Next
                Else

                    ' Otherwise the slice starts one line above the match; a match in slot 30
                    ' gives slots 29 to 50. Slots never filled hold Nothing and come out as empty
                    ' lines.
                    For x = nCurrLine To nCurrLine + HALF_LINE_NUMBER
                        m_szBuffer.AppendLine(aListOfLines(x))
                    Next

                End If
            Else

                ' "retry" stands in for the listing when no line starts at the searched address.
                m_szBuffer.Append("retry")
            End If

        Catch ex As Exception

            ' Errors during decode or search are written to the trace output.
            System.Diagnostics.Trace.WriteLine(ex.ToString())

            ' The previous saved text is returned and m_szDebugWinSave is left as it was.
            Return m_szDebugWinSave

        End Try

        ' The chosen slice, or "retry", becomes the saved text.
        m_szDebugWinSave = m_szBuffer.ToString()

        Return m_szDebugWinSave

    End Function

    ''' <summary>
    ''' Decodes up to 200 lines from nEndAddress and returns the lines up to and including the one
    ''' at nSearchAddress, at most 22 of them. When decoding stopped before 200 lines and the
    ''' address was not reached, it returns the lines up to the end of the decoded text. "retry" is
    ''' returned only when all 200 lines were decoded and none matched.
    ''' </summary>
    Public Function ShowDisassemblyRenderEndWindow(ByVal nEndAddress As Integer, ByVal nSearchAddress As Integer) As String


        Const TEXTBOX_MAX_LINES As Integer = 200

        Dim nStartAddress As Integer = nEndAddress

        Dim nI As Integer = nStartAddress

        If nI < 0 Then
            nI = 0
        End If

        Dim nY As Integer = nI

        Dim szLine As String = ""

        Dim nCurrAddress As Integer = nI
        szLine = ""
        Dim szProgCounter As String = ""

        Dim szByte1 As String = "BD"
        Dim szByte2 As String = "  "
        Dim szByte3 As String = "  "
        Dim szCommand As String = "???"


        Dim tInst As Constants.tInst
        Dim szCurrAddress As String

        Dim x As Integer = nI
        Dim szValue As String = ""

        Dim nCurrLine As Integer = 1

        Dim aListOfLines(TEXTBOX_MAX_LINES) As String


        Try

            ' Decoding matches ShowDisassemblyRenderWindow; only the search and the slice differ.
            m_szBuffer.Length = 0

            Do

                szByte1 = m_byBuffer(nY).ToString("X2")

                tInst = GetInstructionDetails(m_byBuffer(nY))

                ' frag and last hold the operand text: frag the high or only byte (or the branch
                ' target), last the low byte of a two-byte operand.
                Dim frag As String = "  "
                Dim last As String = "  "

                szByte2 = "  "
                szByte3 = "  "
                szCommand = "???"

                Select Case tInst.nAddrMode

                    Case Constants.tAddrModes.Immediate

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " #$" & frag
                        End If

                    Case Constants.tAddrModes.ZeroPage

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & frag
                        End If

                    Case Constants.tAddrModes.ZeroPageX

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & frag & ",X"
                        End If

                    Case Constants.tAddrModes.Absolute

                        ' frag is the byte at nY + 2 and last the one at nY + 1, so bytes $00 then
                        ' $C0 after the opcode print as $C000.
                        If nY < 65534 Then
                            frag = m_byBuffer(nY + 2).ToString("X2")
                            last = m_byBuffer(nY + 1).ToString("X2")
                            ' 1. abs addr with label

                            szValue = frag & last

                            If IsArgLabel(szValue) Then

                                szCommand = tInst.szInst & " " & szValue
                            Else

                                ' 2. abs addr without label
                                szCommand = tInst.szInst & " $" & frag & last
                            End If
                        End If

                    Case Constants.tAddrModes.AbsoluteX

                        If nY < 65534 Then
                            frag = m_byBuffer(nY + 2).ToString("X2")
                            last = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & frag & last & ",X"
                        End If

                    Case Constants.tAddrModes.AbsoluteY

                        If nY < 65534 Then
                            frag = m_byBuffer(nY + 2).ToString("X2")
                            last = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & frag & last & ",Y"
                        End If

                    Case Constants.tAddrModes.IndexedIndirect

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & frag & ",X)"
                        End If

                    Case Constants.tAddrModes.IndirectIndexed

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & frag & "),Y"
                        End If

                    Case Constants.tAddrModes.Implicit

                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Relative

                        ' At $1000, operand $7F targets $1081 and operand $80 targets $0F82, as in
                        ' the other methods.
                        If nY < 65535 Then

                            If m_byBuffer(nY + 1) < 128 Then

                                Dim nRelAddr = m_byBuffer(nY + 1) + nCurrAddress + 2
                                frag = nRelAddr.ToString("X4")
                            Else

                                Dim nRelAddr = nCurrAddress - (254 - m_byBuffer(nY + 1))
                                frag = nRelAddr.ToString("X4")
                            End If

                            If IsArgLabel(frag) Then
                                szCommand = tInst.szInst & " " & frag
                            Else
                                szCommand = tInst.szInst & " $" & frag
                            End If
                        End If

                    Case Constants.tAddrModes.Accumulator
                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Indirect
                        '58100   83F8                                    
                        '58102   6CD600                                  jmp  ($00D6)
                        If nY < 65534 Then
                            frag = m_byBuffer(nY + 2).ToString("X2")
                            last = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & frag & last & ")"
                        End If

                    Case Constants.tAddrModes.ZeroPageY

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")

                            szCommand = tInst.szInst & " $" & frag & ",Y"
                        End If

                    Case Else

                        szCommand = tInst.szInst
                End Select


                Select Case tInst.nArgs

                    Case 0

                        '58100   18                                    clc
                        szByte2 = "  "
                        szByte3 = "  "

                    Case 1

                        '58111   A907                                  lda  #$07
                        If nY < 65535 Then
                            ' Moves nY onto the operand byte; the end of the loop then moves it to
                            ' the next opcode.
                            nY += 1
                            x += 1

                            szByte2 = m_byBuffer(nY).ToString("X2")
                            If szByte2.Length = 1 Then
                                szByte2 = "0" + szByte2
                            End If
                            szByte3 = "  "
                        End If

                    Case 2

                        If nY < 65534 Then
                            nY += 1
                            x += 1

                            szByte2 = m_byBuffer(nY).ToString("X2")
                            nY += 1
                            x += 1
                            szByte3 = m_byBuffer(nY).ToString("X2")
                        End If
                End Select

                szCurrAddress = nCurrAddress.ToString("X4").PadRight(4, "0")

                szLine = "               "

                For Each elem As cLabel In m_cLabels

                    If nCurrAddress = elem.GetAddress Then
                        szLine = elem.GetLabel().PadRight(15, " ")
                        Exit For
                    End If
                Next

                szProgCounter = (String.Format("{0}   {1} {2} {3} {4} {5}", szCurrAddress, szByte1, szByte2, szByte3, szLine, szCommand))

                ' Slot index is one less than the line count, as in the window method.
                aListOfLines(nCurrLine - 1) = szProgCounter

                nCurrAddress += tInst.nArgs + 1

                nY += 1

                x += 1
                nCurrLine += 1
            Loop While nCurrLine <= TEXTBOX_MAX_LINES And nCurrAddress <= 65535

            ' Four-digit key matched against the start of each decoded line.
            szCurrAddress = nSearchAddress.ToString("X4")
            nCurrLine = 0
            Dim bAddressWasFound As Boolean = False
            ' nLineFound is how many lines before the end point the slice begins: 21 for a match,
            ' 22 when the end of decoded text is reached.
            Dim nLineFound As Integer = 21
            For x = 0 To TEXTBOX_MAX_LINES - 1
                ' KILLS END ADDRESS!!!!!
                If aListOfLines(nCurrLine) Is Nothing Then
                    ' An empty slot marks the end of the decoded lines, which happens when
                    ' decoding ran past address 65535. That point is treated as found, with
                    ' nCurrLine on the last filled slot once the next line runs.
                    nLineFound = 22
                    nCurrLine -= 1
                    bAddressWasFound = True
                    Exit For
                End If
                If aListOfLines(nCurrLine).StartsWith(szCurrAddress) Then
                    ' Same adjustment as the empty-slot case, so the increment after the search
                    ' brings it back to the matched slot.
                    nCurrLine -= 1
                    bAddressWasFound = True
                    Exit For
                End If
                nCurrLine += 1
            Next


            ' A match on slot 0 gives -1 and is clamped to 0.
            If nCurrLine < 0 Then

                nCurrLine = 0
            End If

            m_szBuffer.Length = 0

            If bAddressWasFound Then

                ' Undoes the step back: nCurrLine is now the matched slot, or the first empty slot
                ' at the end of decoded text.
                nCurrLine += 1
                ' Example: a match in slot 40 gives slots 19 to 40, 22 lines ending on the
                ' searched address. At the end of decoded text with 150 lines filled, slots 128 to
                ' 150 are written, the last being an empty line. A match on slot 0 gives slots 0
                ' to 1, because of the clamp before the increment.
                For x = Max(0, nCurrLine - nLineFound) To nCurrLine
                    m_szBuffer.AppendLine(aListOfLines(x))
                Next

            Else

                ' Returned only when all 200 slots were filled and none starts with the key.
                m_szBuffer.Append("retry")
            End If

        Catch ex As Exception

            ' Errors are traced and the previous saved text is returned.
            System.Diagnostics.Trace.WriteLine(ex.ToString())

            Return m_szDebugWinSave

        End Try

        ' The slice or "retry" replaces the saved text.
        m_szDebugWinSave = m_szBuffer.ToString()

        Return m_szDebugWinSave

    End Function

    ''' <summary>
    ''' Decodes 22 lines forward from nStartAddress into m_szBuffer, stopping early once the running
    ''' address passes 65535, then saves the text to m_szDebugWinSave and returns it.
    ''' </summary>
    Public Function ShowDisassembly(ByVal nStartAddress As Integer) As String

        ' The count of lines produced; the last one is written without a trailing line break.
        Const MAX_LINE_NUMBER As Integer = 22

        Dim nEndAddress As Integer = nStartAddress + 256

        Dim i As Integer = nStartAddress
        ' Only the buffer index is clamped; the address column starts from nStartAddress as given.
        If i < 0 Then
            i = 0
        End If

        Dim szLine As String = ""

        Dim nCurrAddress As Integer = nStartAddress
        szLine = ""
        Dim szProgCounter As String = ""

        Dim szByte1 As String = "BD"
        Dim szByte2 As String = "00"
        Dim szByte3 As String = "D4"
        Dim szCommand As String = "STA $D400"

        Dim tInst As Constants.tInst
        Dim szCurrAddress As String

        Dim y As Integer = i
        Dim szValue As String = ""

        ' Line counter from 1 to MAX_LINE_NUMBER, used both for the loop test and to spot the last
        ' line.
        Dim nCurrLine As Integer = 1
        Try

            ' The builder is shared with the other methods, so it is emptied first.
            m_szBuffer.Length = 0

            Do


                ' The opcode byte at index i fills the first byte column.
                szByte1 = m_byBuffer(i).ToString("X2")

                tInst = GetInstructionDetails(m_byBuffer(i))

                Select Case tInst.nAddrMode

                    Case Constants.tAddrModes.Immediate

                        ' Operand reads are guarded so nothing past index 65535 is touched; unlike
                        ' the window methods, the command text is not reset per line.
                        If i < 65535 Then
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            szCommand = tInst.szInst & " #$" & byArg1
                        End If

                    Case Constants.tAddrModes.ZeroPage

                        If i < 65535 Then
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg1
                        End If

                    Case Constants.tAddrModes.ZeroPageX

                        If i < 65535 Then
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg1 & ",X"
                        End If

                    Case Constants.tAddrModes.Absolute

                        If i < 65534 Then
                            Dim byArg2 As String = m_byBuffer(i + 2).ToString("X2")
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            ' 1. abs addr with label

                            szValue = byArg2 & byArg1

                            If IsArgLabel(szValue) Then

                                szCommand = tInst.szInst & " " & szValue
                            Else

                                ' 2. abs addr without label
                                szCommand = tInst.szInst & " $" & byArg2 & byArg1
                            End If
                        End If

                    Case Constants.tAddrModes.AbsoluteX

                        If i < 65534 Then
                            Dim byArg2 As String = m_byBuffer(i + 2).ToString("X2")
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg2 & byArg1 & ",X"
                        End If

                    Case Constants.tAddrModes.AbsoluteY

                        If i < 65534 Then
                            Dim byArg2 As String = m_byBuffer(i + 2).ToString("X2")
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg2 & byArg1 & ",Y"
                        End If

                    Case Constants.tAddrModes.IndexedIndirect

                        If i < 65535 Then
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & byArg1 & ",X)"
                        End If

                    Case Constants.tAddrModes.IndirectIndexed

                        If i < 65535 Then
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & byArg1 & "),Y"
                        End If

                    Case Constants.tAddrModes.Implicit

                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Relative

                        ' Branch targets count from the running address: at $1000 operand $7F
                        ' gives $1081 and operand $80 gives $0F82.
                        If i < 65535 Then
                            Dim byArg1 As String
                            Dim nRelAddr As Integer

                            If m_byBuffer(i + 1) < 128 Then

                                nRelAddr = m_byBuffer(i + 1) + nCurrAddress + 2
                                byArg1 = nRelAddr.ToString("X4")
                            Else

                                nRelAddr = nCurrAddress - (254 - m_byBuffer(i + 1))
                                byArg1 = nRelAddr.ToString("X4")
                            End If

                            If IsArgLabel(byArg1) Then
                                szCommand = tInst.szInst & " " & byArg1
                            Else
                                szCommand = tInst.szInst & " $" & byArg1
                            End If
                        End If

                    Case Constants.tAddrModes.Accumulator
                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Indirect
                        '58100   83F8                                    
                        '58102   6CD600                                  jmp  ($00D6)
                        If i < 65534 Then
                            Dim byArg2 As String = m_byBuffer(i + 2).ToString("X2")
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & byArg2 & byArg1 & ")"
                        End If

                    Case Constants.tAddrModes.ZeroPageY

                        If i < 65535 Then
                            Dim byArg1 As String = m_byBuffer(i + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & byArg1 & ",Y"
                        End If

                    Case Else

                        szCommand = tInst.szInst
                End Select


                Select Case tInst.nArgs

                    Case 0

                        '58100   18                                    clc
                        szByte2 = "  "
                        szByte3 = "  "

                    Case 1

                        '58111   A907                                  lda  #$07
                        If i < 65535 Then
                            i += 1
                            y += 1

                            szByte2 = m_byBuffer(i).ToString("X2")
                            If szByte2.Length = 1 Then
                                szByte2 = "0" + szByte2
                            End If
                            szByte3 = "  "
                        End If

                    Case 2

                        If i < 65534 Then
                            i += 1
                            y += 1
                            szByte2 = m_byBuffer(i).ToString("X2")
                            i += 1
                            y += 1
                            szByte3 = m_byBuffer(i).ToString("X2")
                        End If
                End Select

                szCurrAddress = nCurrAddress.ToString("X4").PadRight(4, "0")

                szLine = "               "

                For Each elem As cLabel In m_cLabels

                    If nCurrAddress = elem.GetAddress Then
                        szLine = elem.GetLabel().PadRight(15, " ")
                        Exit For
                    End If
                Next

                szProgCounter = (String.Format("{0}   {1} {2} {3} {4} {5}", szCurrAddress, szByte1, szByte2, szByte3, szLine, szCommand))

                ' The final line uses Append, so the returned text ends without a line break.
                If nCurrLine <> MAX_LINE_NUMBER Then
                    m_szBuffer.AppendLine(szProgCounter)
                Else
                    m_szBuffer.Append(szProgCounter)
                End If

                ' The running address advances by the full instruction length taken from the
                ' table.
                nCurrAddress += tInst.nArgs + 1

                i += 1

                y += 1

                ' The loop runs while fewer than 23 lines have been counted and the address is
                ' still within 64K.
                nCurrLine += 1

            Loop While nCurrLine <= MAX_LINE_NUMBER And nCurrAddress <= 65535

        Catch ex As Exception

            ' Errors are traced, and the previous saved text is returned without building a
            ' partial one.
            System.Diagnostics.Trace.WriteLine(ex.ToString())

            Return m_szDebugWinSave

        End Try

        ' The new listing becomes the saved text for later failures.
        m_szDebugWinSave = m_szBuffer.ToString()

        Return m_szDebugWinSave

    End Function

    ''' <summary>
    ''' Builds a 22-line listing that ends at nStartAddress, walking upwards one instruction at a
    ''' time by guessing the length of the instruction before each line. The result is returned but
    ''' not stored in m_szDebugWinSave.
    ''' </summary>
    Public Function ShowDisassemblyRenderBackwards(ByVal nStartAddress As Integer) As String

        ' nI is clamped for the operand index nY, while nCurrAddress keeps the argument as given
        ' and also indexes the opcode.
        Dim nI As Integer = nStartAddress

        If nI < 0 Then
            nI = 0
        End If

        Dim nY As Integer = nI

        Dim szLine As String = ""

        Dim nCurrAddress As Integer = nStartAddress
        szLine = ""
        Dim szProgCounter As String = ""

        Dim szByte1 As String = "BD"
        Dim szByte2 As String = "  "
        Dim szByte3 As String = "  "
        Dim szCommand As String = "???"


        Dim tInst As Constants.tInst
        Dim szCurrAddress As String
        Dim szValue As String = ""

        ' Slots 0 to 22 exist; lines are filled from 22 downwards, and only 1 to 22 are printed.
        Const TEXTBOX_MAX_LINES = 22
        Dim aListOfLines(TEXTBOX_MAX_LINES) As String

        Try

            ' i starts at the bottom slot, so the line at nStartAddress is the last line of the
            ' output.
            Dim i As Integer = TEXTBOX_MAX_LINES


            Do


                ' Opcode and address come from nCurrAddress, operands from nY; after the first
                ' step both hold the same value.
                szByte1 = m_byBuffer(nCurrAddress).ToString("X2")

                tInst = GetInstructionDetails(m_byBuffer(nCurrAddress))

                ' frag and last hold the operand text, high or only byte in frag and low byte in
                ' last.
                Dim frag As String
                Dim last As String


                Select Case tInst.nAddrMode

                    Case Constants.tAddrModes.Immediate

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " #$" & frag
                        End If

                    Case Constants.tAddrModes.ZeroPage

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & frag
                        End If

                    Case Constants.tAddrModes.ZeroPageX

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & frag & ",X"
                        End If

                    Case Constants.tAddrModes.Absolute

                        If nY < 65534 Then
                            frag = m_byBuffer(nY + 2).ToString("X2")
                            last = m_byBuffer(nY + 1).ToString("X2")

                            ' 1. abs addr with label

                            szValue = frag & last

                            ' As elsewhere, a four-digit operand that IsArgLabel accepts is
                            ' printed without the $ prefix.
                            If IsArgLabel(szValue) Then

                                szCommand = tInst.szInst & " " & szValue
                            Else

                                ' 2. abs addr without label
                                szCommand = tInst.szInst & " $" & frag & last
                            End If
                        End If

                    Case Constants.tAddrModes.AbsoluteX

                        If nY < 65534 Then
                            frag = m_byBuffer(nY + 2).ToString("X2")
                            last = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & frag & last & ",X"
                        End If

                    Case Constants.tAddrModes.AbsoluteY

                        If nY < 65534 Then
                            frag = m_byBuffer(nY + 2).ToString("X2")
                            last = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & frag & last & ",Y"
                        End If

                    Case Constants.tAddrModes.IndexedIndirect

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & frag & ",X)"
                        End If

                    Case Constants.tAddrModes.IndirectIndexed

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & frag & "),Y"
                        End If

                    Case Constants.tAddrModes.Implicit

                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Relative

                        If nY < 65535 Then

                            ' Branch targets count from this line's address: at $1000 operand $7F
                            ' gives $1081 and operand $80 gives $0F82.
                            If m_byBuffer(nY + 1) < 128 Then

                                Dim nRelAddr = m_byBuffer(nY + 1) + nCurrAddress + 2
                                frag = nRelAddr.ToString("X4")
                            Else

                                Dim nRelAddr = nCurrAddress - (254 - m_byBuffer(nY + 1))
                                frag = nRelAddr.ToString("X4")
                            End If

                            If IsArgLabel(frag) Then
                                szCommand = tInst.szInst & " " & frag
                            Else
                                szCommand = tInst.szInst & " $" & frag
                            End If
                        End If

                    Case Constants.tAddrModes.Accumulator
                        szCommand = tInst.szInst

                    Case Constants.tAddrModes.Indirect
                        '58100   83F8                                    
                        '58102   6CD600                                  jmp  ($00D6)
                        If nY < 65534 Then
                            frag = m_byBuffer(nY + 2).ToString("X2")
                            last = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " ($" & frag & last & ")"
                        End If

                    Case Constants.tAddrModes.ZeroPageY

                        If nY < 65535 Then
                            frag = m_byBuffer(nY + 1).ToString("X2")
                            szCommand = tInst.szInst & " $" & frag & ",Y"
                        End If

                    Case Else

                        szCommand = tInst.szInst
                End Select


                Select Case tInst.nArgs

                    Case 0

                        '58100   18                                    clc
                        szByte2 = "  "
                        szByte3 = "  "

                    Case 1

                        '58111   A907                                  lda  #$07
                        If nY < 65535 Then

                            ' Operand bytes are read at nY + 1 and nY + 2 without moving nY,
                            ' because the next position comes from the backward step below, not
                            ' from the instruction length.
                            szByte2 = m_byBuffer(nY + 1).ToString("X2")
                            If szByte2.Length = 1 Then
                                szByte2 = "0" + szByte2
                            End If
                            szByte3 = "  "
                        End If

                    Case 2

                        If nY < 65534 Then

                            szByte2 = m_byBuffer(nY + 1).ToString("X2")
                            szByte3 = m_byBuffer(nY + 2).ToString("X2")
                        End If
                End Select

                szCurrAddress = nCurrAddress.ToString("X4").PadRight(4, "0")

                szLine = "               "

                For Each elem As cLabel In m_cLabels

                    If nCurrAddress = elem.GetAddress Then
                        szLine = elem.GetLabel().PadRight(15, " ")
                        Exit For
                    End If
                Next

                szProgCounter = (String.Format("{0}   {1} {2} {3} {4} {5}", szCurrAddress, szByte1, szByte2, szByte3, szLine, szCommand))

                ' Slot i is this line's place counted from the top of the output.
                aListOfLines(i) = szProgCounter

                ' The next line up is the instruction that ends just before this one: the
                ' longest size, from 3 bytes down, whose opcode that far back has that size in
                ' the table, else the single byte before. For example, a three-byte opcode at
                ' $C00D makes the line above $C010 decode at $C00D.
                Dim nBack As Integer = 3
                Do While nBack > 1 AndAlso (nCurrAddress < nBack OrElse GetInstructionDetails(m_byBuffer(nCurrAddress - nBack)).nArgs + 1 <> nBack)
                    nBack -= 1
                Loop
                ' Near the start of memory the guess falls back to one byte: at address 0 both
                ' larger sizes fail the bound test, so nCurrAddress becomes -1 and the walk ends.
                nCurrAddress -= nBack
                ' Keeps the operand index equal to the new opcode address for the next line.
                nY = nCurrAddress

                ' The loop ends after slot 0 is filled or once the address drops below zero.
                i -= 1


            Loop While i >= 0 And nCurrAddress >= 0


        Catch ex As Exception

            ' Unlike the other methods, the Catch only traces the error; the lines filled so far
            ' are still printed below.
            System.Diagnostics.Trace.WriteLine(ex.ToString())
        End Try

        ' The builder is cleared only here, after decoding, since the lines were kept in the
        ' array.
        m_szBuffer.Length = 0

        ' Slots 1 to 22 are printed top to bottom; slot 0, the highest line decoded, is left out.
        ' Slots never reached hold Nothing, and AppendLine with Nothing writes only a line break,
        ' so a walk that stopped at address 0 leaves empty lines at the top.
        For x As Integer = 1 To TEXTBOX_MAX_LINES
            m_szBuffer.AppendLine(aListOfLines(x))
        Next

        ' Every line, the last included, ends with a line break here.
        Return m_szBuffer.ToString()

    End Function

End Class
