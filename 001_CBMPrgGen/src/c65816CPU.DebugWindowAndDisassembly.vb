' Supports the 65816 debugger: it reads the return address off the stack, tests user breakpoints
' against registers, memory and the cycle count, and turns bytes of m_byBuffer into fixed-layout
' disassembly text for a debug window. GetInstructionDetails maps each opcode byte to a mnemonic,
' addressing mode and operand count, and the renderers step from opcode to opcode by that length.
' Each rendered line starts with a four-digit hex address and a space. The window renderers find a
' target address by matching that prefix in a block of rendered lines, then copy 22 lines around
' it. The renderers share m_szBuffer as a scratch builder and m_szDebugWinSave as the last good
' output, which they return when rendering throws.
#Region "#Defines"

#Const TRACE = 1

#End Region ' #Defines

Imports System.Text

Partial Public Class c65816CPU

#Region "Member Variables"

    ' Primary regsisters

    ' Other Debug Variables

    ' RenderLine's debug output to ensure the address of the disassembly is always at the same buffer position

#End Region ' Member Variables

    ''' <summary>
    ''' Formats, as four hex digits, the return address left by the most recent subroutine call,
    ''' reading the two bytes directly from page 1 of m_byBuffer; the stack pointer itself is not
    ''' changed.
    ''' </summary>
    Public Function CurrentReturnAddressAsString() As String

        Dim nStackAddr As Integer
        Dim nLowByte, nHighByte, nAddress As Integer

        ' The stack pointer addresses the next free slot, so the last pushed byte (the low half)
        ' is at SP+1 and the high half pushed before it is at SP+2; both are offset from $100, the
        ' base of the stack page.
        nStackAddr = m_SPReg + 2

        ' Read 2 bytes from the stack
        nHighByte = CInt(m_byBuffer(&H100 + nStackAddr))
        nStackAddr = nStackAddr - 1
        nLowByte = CInt(m_byBuffer(&H100 + nStackAddr))

        ' A 6502-family subroutine call stacks the address of its own last byte, so adding one
        ' gives the address where execution resumes. Example: SP=$FB, $1FD=$C0, $1FC=$12 gives
        ' $C012+1, returned as "C013".
        nAddress = (nHighByte * &H100) + nLowByte + 1

        CurrentReturnAddressAsString = nAddress.ToString("X4")

    End Function

#Region "OpCode Parsing"

    ''' <summary>
    ''' Looks up an opcode byte by a linear scan of cInsts, and the first entry with a matching
    ''' opcode wins. The disassembly routines below rely on nArgs from this result to step to the
    ''' next opcode.
    ''' </summary>
    Private Function GetInstructionDetails(ByVal nOpCode As Integer) As Constants.tInst

        Dim uRet, uDefault As Constants.tInst

        ' Populate the default return structure
        uDefault.szInst = "???"
        ' When nothing matches, this default is returned: "???" with mode -1 and no operand bytes,
        ' so callers treat an unknown byte as a one-byte instruction and resume decoding at the
        ' very next byte.
        uDefault.nAddrMode = -1
        uDefault.nArgs = 0

        For Each oInst As cInstruction In cInsts

            If oInst.GetOpCode = nOpCode Then
                uRet.szInst = oInst.GetMnemonic
                uRet.nAddrMode = oInst.GetAddrMode
                ' The stored length includes the opcode byte, so one is taken off; e.g. a
                ' three-byte absolute instruction reports nArgs = 2.
                uRet.nArgs = oInst.GetNumBytes - 1
                Return uRet
            End If

        Next oInst

        ' Otherwise return the default structure
        Return uDefault

    End Function

#End Region ' OpCode Parsing

#Region "BreakPoint Evaluation"

    ''' <summary>
    ''' Tests enabled breakpoints in collection order and stops at the first whose condition holds,
    ''' returning True. The value tested comes from the accumulator, X, Y, the PC, the cycle counter
    ''' or one byte of m_byBuffer, and it is compared with nValue using the breakpoint's eType
    ''' relation. The result is False when none fire, including when the collection is empty.
    ''' </summary>
    Private Function EvaluateBreakpoints() As Boolean

        Dim bRet As Boolean = False
        Dim nCurrentValue As Integer
        Dim nBPValue As Integer
        ' Position of the current breakpoint, counted from 1, which is what Remove receives for
        ' one-shot entries. It is advanced at the bottom of the loop, for disabled entries too, so
        ' it stays in step with the enumeration.
        Dim nBreakpointIndex As Integer = 1

        For Each oBreakPoint As cBreakpoint In m_cBreakPoints

            ' bRet is still False whenever this test fails, because any earlier hit has already
            ' left the loop, so a disabled entry never fires.
            If oBreakPoint.bEnabled Then

                ' Get value to check against the breakpoint value

                Select Case oBreakPoint.eSource

                    Case cBreakpoint.BreakPointSource.BPAcc
                        nCurrentValue = m_AReg

                    ' For memory breakpoints nSourceVal is an address, and the byte stored there
                    ' is what gets compared; e.g. nSourceVal=$D020 with EqualTo 5 fires when
                    ' m_byBuffer($D020) holds 5.
                    Case cBreakpoint.BreakPointSource.BPMem
                        nCurrentValue = oBreakPoint.nSourceVal
                        nCurrentValue = m_byBuffer(nCurrentValue)

                    Case cBreakpoint.BreakPointSource.BPPC
                        ' A PC breakpoint is compared against the program counter.
                        nCurrentValue = m_PCReg

                    Case cBreakpoint.BreakPointSource.BPXReg
                        nCurrentValue = m_XReg

                    Case cBreakpoint.BreakPointSource.BPYReg
                        nCurrentValue = m_YReg

                    Case cBreakpoint.BreakPointSource.BPCycle
                        nCurrentValue = m_CycleCount

                End Select

                ' Now check the against comparison value stored in the BP

                nBPValue = oBreakPoint.nValue
                ' The relations compare plain Integer values; e.g. a PC source with LessThan $1000
                ' fires at PC $0FFF but not at $1000.
                Select Case oBreakPoint.eType

                    Case cBreakpoint.BreakPointType.LessThan
                        bRet = (nCurrentValue < nBPValue)

                    Case cBreakpoint.BreakPointType.LessThanOrEqualTo
                        bRet = (nCurrentValue <= nBPValue)

                    Case cBreakpoint.BreakPointType.EqualTo
                        ' Like the other comparisons, EqualTo uses the stored value as it is.
                        bRet = (nCurrentValue = nBPValue)

                    Case cBreakpoint.BreakPointType.NotEqualTo
                        bRet = (nCurrentValue <> nBPValue)

                    Case cBreakpoint.BreakPointType.GreaterThanOrEqualTo
                        bRet = (nCurrentValue >= nBPValue)

                    Case cBreakpoint.BreakPointType.GreaterThan
                        bRet = (nCurrentValue > nBPValue)

                End Select

            End If

            If bRet Then

                ' The entry is removed just before Exit For, so the enumeration is never resumed
                ' over the changed collection.
                If oBreakPoint.bOneShot Then
                    ' .. tidy up after itself
                    m_cBreakPoints.Remove(nBreakpointIndex)
                End If

                ' Only the first hit is handled in each call. Later breakpoints are not tested or
                ' removed until the next call, even if their conditions also hold.
                Exit For

            End If

            nBreakpointIndex += 1

        Next oBreakPoint

        ' Return value reflects whether or not a breakpoint has been hit
        Return bRet

    End Function

#End Region ' BreakPoint Evaluation

#Region "Disassembly Windows"

    ' Convert the current contents of an FCTB source code editor control into a string array without 
    ' outputting a huge string
    Private Function GetActiveText(ByVal oFCTB As FastColoredTextBoxNS.FastColoredTextBox) As String()

        Dim szRet() As String

        ' Get everything to select the entire source code
        Dim oRange As New FastColoredTextBoxNS.Range(oFCTB)
        Dim nLine As Integer
        Dim szTextTmp() As String
        oRange.SelectAll()
        ' CChar keeps only the first character of vbNewLine, so the split is on carriage returns,
        ' and each following piece begins with the line feed of the CRLF pair. Example:
        ' "LDA\r\nRTS" splits into "LDA" and "\nRTS", which are stored below as "LDA" and "RTS".
        szTextTmp = oRange.Text.Split(CChar(vbNewLine))
        ' The result is sized from the editor's LinesCount, not from the number of split pieces.
        ReDim szRet(oFCTB.LinesCount - 1)

        nLine = 0
        For Each szCurrent As String In szTextTmp

            ' Both characters are stripped so that no line keeps the leftover half of its line
            ' break.
            szCurrent = szCurrent.Replace(vbCr, "")
            szCurrent = szCurrent.Replace(vbLf, "")
            szRet(nLine) = szCurrent
            nLine = nLine + 1

        Next szCurrent

        Return szRet

    End Function

    ''' <summary>
    ''' Decodes the instruction whose opcode is at m_byBuffer(nByteIndex) into one text line. Its
    ''' length (operand count plus one) is passed back through nByteAdjust, and RenderDebugWindow
    ''' adds that length to move to the next opcode. The columns are the address, the text from
    ''' Render65816Line, the opcode hex, up to three operand hex pairs, a label and the instruction
    ''' text.
    ''' </summary>
    Private Function RenderLine(ByVal nByteIndex As Integer, ByRef nByteAdjust As Integer) As String

        Dim szAddress, szRet As String
        Dim szHex1, szHex2, szHex3, szHex4 As String
        Dim szInstruction As String
        Dim uInst As Constants.tInst
        Dim szSource As String

        Dim nTheDataBankRegister As Integer
        Dim szDataBank As String

        szRet = ""
        szHex1 = "BD"
        szHex2 = "  "
        szHex3 = "  "
        szHex4 = "  "
        szInstruction = "???"
        szSource = ""
        nTheDataBankRegister = DBReg

        szDataBank = nTheDataBankRegister.ToString("X2")
        szHex1 = m_byBuffer(nByteIndex).ToString("X2")

        uInst = GetInstructionDetails(m_byBuffer(nByteIndex))

        Dim szTemp As String = ""
        Dim szHexHi, szHexLo As String
        szHexHi = ""
        szHexLo = ""

        ' The flag is cleared just before it is tested, so this method takes the 65816 branch
        ' further down.
        m_b6502SourceMode = False

        If m_b6502SourceMode Then
            ' < 6502 Native debugging mode >

            Select Case uInst.nAddrMode
                Case 0
                    ' Immediate

                    If nByteIndex < UShort.MaxValue Then
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szInstruction = uInst.szInst & " #$" & szHexLo
                    End If

                Case 1
                    ' Zero Page

                    If nByteIndex < UShort.MaxValue Then
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szHexLo
                    End If

                Case 2
                    ' Zero Page,X

                    If nByteIndex < UShort.MaxValue Then
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szHexLo & ",X"
                    End If

                Case 4
                    ' Absolute

                    If nByteIndex < UShort.MaxValue - 1 Then
                        szHexHi = m_byBuffer(nByteIndex + 2).ToString("X2")
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szTemp = szHexHi & szHexLo

                        If IsArgLabel(szTemp) Then
                            szInstruction = uInst.szInst & " " & szTemp
                        Else
                            szInstruction = uInst.szInst & " $" & szHexHi & szHexLo
                        End If
                    End If

                Case 5
                    ' Absolute,X

                    If nByteIndex < UShort.MaxValue - 1 Then
                        szHexHi = m_byBuffer(nByteIndex + 2).ToString("X2")
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szHexHi & szHexLo & ",X"
                    End If

                Case 6
                    ' Absolute,Y

                    If nByteIndex < UShort.MaxValue - 1 Then
                        szHexHi = m_byBuffer(nByteIndex + 2).ToString("X2")
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szHexHi & szHexLo & ",Y"
                    End If

                Case 8
                    ' (Indirect,X)

                    If nByteIndex < UShort.MaxValue Then
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szInstruction = uInst.szInst & " ($" & szHexLo & ",X)"
                    End If

                Case 9
                    ' (Indirect),Y

                    If nByteIndex < UShort.MaxValue Then
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szInstruction = uInst.szInst & " ($" & szHexLo & "),Y"
                    End If

                Case 10
                    ' Accumulator - no args

                    szInstruction = uInst.szInst

                Case 11
                    ' Relative

                    Dim nHldRelative As Integer
                    If nByteIndex < UShort.MaxValue Then
                        If m_byBuffer(nByteIndex + 1) < 128 Then
                            nHldRelative = m_byBuffer(nByteIndex + 1) + nByteIndex + 2
                        Else
                            nHldRelative = nByteIndex - (254 - m_byBuffer(nByteIndex + 1))
                        End If
                        szTemp = nHldRelative.ToString("X4")

                        If IsArgLabel(szTemp) Then
                            szInstruction = uInst.szInst & " " & szTemp
                        Else
                            szInstruction = uInst.szInst & " $" & szTemp
                        End If
                    End If

                Case 12
                    ' No Args

                    szInstruction = uInst.szInst

                Case 7
                    ' (Indirect)

                    If nByteIndex < UShort.MaxValue - 1 Then
                        szHexHi = m_byBuffer(nByteIndex + 2).ToString("X2")
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szInstruction = uInst.szInst & " ($" & szHexHi & szHexLo & ")"
                    End If

                Case 3
                    ' ZeroPage,Y

                    If nByteIndex < UShort.MaxValue Then
                        szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szHexLo & ",Y"
                    End If

                Case Else
                    szInstruction = uInst.szInst

            End Select

            Select Case uInst.nArgs
                Case 0
                    szHex2 = "  "
                    szHex3 = "  "

                Case 1
                    If nByteIndex < UShort.MaxValue Then
                        szHex2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                        If szHex2.Length = 1 Then
                            szHex2 = "0" & szHex2
                        End If
                        szHex3 = "  "
                    End If

                Case 2
                    If nByteIndex < UShort.MaxValue - 1 Then
                        szHex2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szHex3 = m_byBuffer(nByteIndex + 2).ToString("X2")
                    End If

            End Select

        Else
            ' < 65816 + Native debugging mode >
            szHex2 = "  "
            szHex3 = "  "
            szHex4 = "  "
            ' Render65816Line receives the decode index twice, once as the buffer index and once
            ' as the address. Its return value becomes the source column, placed directly before
            ' the opcode hex.
            szSource = Render65816Line(szHex2, szHex3, szHex4, szInstruction, uInst, nByteIndex, nByteIndex)

            ' The operand hex columns are then filled from the bytes after the opcode, up to three
            ' of them. An instruction with no operands leaves all three blank.
            Select Case uInst.nArgs

                Case 0
                    ' No args

                    szHex2 = "  "
                    szHex3 = "  "
                    szHex4 = "  "

                Case 1
                    ' These guards compare the whole index against $FFFF, so operand hex is shown
                    ' only while the bytes fall inside the first 64 KB. At or past that limit the
                    ' columns stay blank, but the length reported through nByteAdjust does not
                    ' change.
                    If nByteIndex < UShort.MaxValue Then
                        szHex2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                        If szHex2.Length = 1 Then
                            szHex2 = "0" & szHex2
                        End If
                        szHex3 = "  "
                    End If

                Case 2
                    If nByteIndex < UShort.MaxValue - 1 Then
                        szHex2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szHex3 = m_byBuffer(nByteIndex + 2).ToString("X2")
                    End If

                Case 3
                    If nByteIndex < UShort.MaxValue - 1 Then
                        szHex2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                        szHex3 = m_byBuffer(nByteIndex + 2).ToString("X2")
                        szHex4 = m_byBuffer(nByteIndex + 3).ToString("X2")
                    End If

            End Select

        End If

        ' Only the low 16 bits go into the address column, so the bank is dropped: index $01C000
        ' shows as "C000". The prefix search in RenderDebugWindow depends on this four-digit form.
        Dim nModAddr As Integer = nByteIndex And &HFFFF

        szAddress = nModAddr.ToString("X4").PadRight(4, "0"c)

        ' Pad your label to ensure the source code is always flush
        szRet = "               "

        ' check for label at selected address
        For Each oLabel As cLabel In m_cLabels

            ' The label test uses the full index, bank included, unlike the address column. The
            ' first matching label replaces the blank column and is padded to LABEL_PAD so the
            ' instruction text stays aligned.
            If nByteIndex = oLabel.GetAddress Then

                szRet = oLabel.GetLabel.PadRight(LABEL_PAD, " "c)
                Exit For

            End If

        Next oLabel

        ' Unknown opcodes give 1 here through the default from GetInstructionDetails, so the
        ' caller still moves forward.
        nByteAdjust = uInst.nArgs + 1

        ' The address must stay first, followed by a space, because callers locate lines with
        ' StartsWith on the four-digit address.
        Return (String.Format("{0} {1}{2} {3} {4} {5} {6} {7}", szAddress, szSource, szHex1, szHex2, szHex3, szHex4, szRet, szInstruction))

    End Function

    ''' <summary>
    ''' Builds a 22-line disassembly view in which nStartAddress appears near the top. Instruction
    ''' boundaries cannot be found by reading backwards, so decoding starts 50 bytes earlier and
    ''' renders a block of lines. The block is then searched for a line whose address column
    ''' matches. If the decode stream never lands on the target, the block is rendered again from
    ''' one byte further on.
    ''' </summary>
    Public Function RenderDebugWindow(ByVal nStartAddress As Integer) As String

        Dim nByteIndex As Integer
        Dim i, j As Integer
        Dim NumTotalLines As Integer = 200

        ' do the initial render (pseudo-scroll up by 50 lines to start render)

        nByteIndex = nStartAddress - 50
        ' Example: nStartAddress $1000 begins the walk at $0FCE; a start below $32 is clamped to
        ' 0.
        If nByteIndex < 0 Then nByteIndex = 0

        Dim nCurrentLine As Integer = 0
        Dim nStillLookingIndex As Integer = nByteIndex
        ' VB arrays are declared by upper bound, so this holds 201 lines (0 to 200), matching the
        ' inner loop, which renders while i <= NumTotalLines.
        Dim szRet(NumTotalLines) As String
        Dim nByteAdjust As Integer = 0
        Dim szCurrentAddress As String = ""
        Dim nRetry As Integer = 0

        Try

            ' m_szBuffer is shared with the other renderers, so it is emptied before use.
            m_szBuffer.Length = 0

            Dim bFound As Boolean = False
            Dim nAddress As Integer = nStartAddress And &HFFFF
            szCurrentAddress = nAddress.ToString("X4")

            ' Each pass renders the whole block again from nStillLookingIndex, the current
            ' candidate start.
            Do

                i = 0
                Do

                    szRet(i) = RenderLine(nStillLookingIndex, nByteAdjust)
                    nStillLookingIndex += nByteAdjust
                    i += 1

                Loop While (i <= NumTotalLines) And (nStillLookingIndex <= &HFFFFFF)

                ' find current line with PC for render ...

                nCurrentLine = 0

                ' Only the first 200 lines are searched, and nCurrentLine ends as the index of the
                ' first line that begins with the target address.
                For i = 0 To NumTotalLines - 1

                    ' The comparison uses the low 16 bits in four hex digits, so the same offset
                    ' in another bank also matches.
                    If szRet(i).StartsWith(szCurrentAddress) Then
                        bFound = True
                        Exit For
                    End If
                    nCurrentLine += 1

                Next i

                ' Not found, so start one byte further on and render again
                If Not bFound Then
                    ' Example: if decoding from $0FCE steps over $1000 inside a multi-byte
                    ' instruction, the next pass starts at $0FCF, then $0FD0, and so on until the
                    ' boundaries line up with the target. nByteIndex itself never changes, so each
                    ' retry is counted from the original start.
                    nRetry += 1
                    nStillLookingIndex = nByteIndex + nRetry
                End If

            Loop Until bFound

            If nCurrentLine < 0 Then nCurrentLine = 0

            m_szBuffer.Length = 0

            If nCurrentLine > 1 Then nCurrentLine -= 1

            ' Appends 22 consecutive lines, from nCurrentLine through nCurrentLine+21.
            For j = nCurrentLine To nCurrentLine + 21

                m_szBuffer.AppendLine(szRet(j))

            Next j

        Catch e As Exception

            ' On any exception the details go to the trace and the previously rendered text is
            ' returned, without updating m_szDebugWinSave.
            Trace.WriteLine(e.ToString)
            Return m_szDebugWinSave

        End Try

        m_szDebugWinSave = m_szBuffer.ToString

        Return m_szDebugWinSave

    End Function

    ''' <summary>
    ''' Disassembles from nStartAddress towards the end of m_byBuffer into one text block, using
    ''' 6502 formatting with at most two operand bytes, three spaces after the address, and no
    ''' source or fourth byte column. The buffer index i and the displayed address iAbsoluteAddress
    ''' advance together, and nRecursiveCheck mirrors i to bound the loop.
    ''' </summary>
    Public Function ShowDisassemblyORIG(ByVal nStartAddress As Integer) As String

        Dim nByteIndex As Integer

        Dim i As Integer

        Dim iAbsoluteAddress As Integer

        ' nByteIndex starts at zero, so this sets it to nStartAddress. A negative start is clamped
        ' for the buffer index only, while the displayed address still begins at nStartAddress.
        nByteIndex += nStartAddress

        If nByteIndex < 0 Then
            nByteIndex = 0
        End If

        i = nByteIndex

        Dim szLine As String = ""

        iAbsoluteAddress = nStartAddress

        Dim szHex1, szHex2, szHex3 As String
        szHex1 = "BD"
        szHex2 = "00"
        szHex3 = "D4"

        Dim szStrIN As String = ""
        Dim szStrIN2 As String = ""

        Dim szInstruction As String = "STA $D400"
        Dim uInst As Constants.tInst

        Dim nRecursiveCheck As Integer = nByteIndex
        Dim szMDLine As String

        Try

            m_szBuffer.Length = 0

            ' The loop runs while the mirror counter is below the buffer's last index, and
            ' Enumerable.Count is evaluated again on every pass.
            While nRecursiveCheck < System.Linq.Enumerable.Count(m_byBuffer) - 1

                szHex1 = m_byBuffer(i).ToString("X2")

                uInst = GetInstructionDetails(m_byBuffer(i))

                Dim szArg1, szArg2 As String
                Dim nHldRelative As Integer

                Select Case uInst.nAddrMode

                    Case 0
                        szArg1 = m_byBuffer(i + 1).ToString("X2")
                        szInstruction = uInst.szInst & " #$" & szArg1

                    Case 1
                        szArg1 = m_byBuffer(i + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szArg1

                    Case 2
                        szArg1 = m_byBuffer(i + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szArg1 & ",X"

                    ' Operands are little-endian: the byte at i+2 is the high half and is printed
                    ' first, so bytes $00 $D4 after the opcode read as $D400. If IsArgLabel
                    ' accepts the four hex digits, they are printed without the "$" prefix.
                    Case 4

                        szArg1 = m_byBuffer(i + 2).ToString("X2")
                        szArg2 = m_byBuffer(i + 1).ToString("X2")
                        szStrIN = szArg1 & szArg2

                        If IsArgLabel(szStrIN) Then
                            szInstruction = uInst.szInst & " " & szStrIN
                        Else
                            szInstruction = uInst.szInst & " $" & szArg1 & szArg2
                        End If

                    Case 5

                        szArg1 = m_byBuffer(i + 2).ToString("X2")
                        szArg2 = m_byBuffer(i + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szArg1 & szArg2 & ",X"

                    Case 6

                        szArg1 = m_byBuffer(i + 2).ToString("X2")
                        szArg2 = m_byBuffer(i + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szArg1 & szArg2 & ",Y"

                    Case 8

                        szArg1 = m_byBuffer(i + 1).ToString("X2")
                        szInstruction = uInst.szInst & " ($" & szArg1 & ",X)"

                    Case 9

                        szArg1 = m_byBuffer(i + 1).ToString("X2")
                        szInstruction = uInst.szInst & " ($" & szArg1 & "),Y"

                    Case 10

                        szInstruction = uInst.szInst

                    Case 11

                        ' A relative branch holds a one-byte signed offset counted from the
                        ' address after the two-byte instruction. Offsets below 128 are added to
                        ' address+2. Larger ones are negative, and address-(254-offset) equals
                        ' address+2-(256-offset). Example at $C000: $05 gives $C007, and $FB gives
                        ' $C000-3 = $BFFD.
                        If m_byBuffer(i + 1) < 128 Then

                            nHldRelative = m_byBuffer(i + 1) + iAbsoluteAddress + 2
                            szArg1 = nHldRelative.ToString("X4")

                        Else

                            nHldRelative = iAbsoluteAddress - (254 - m_byBuffer(i + 1))
                            szArg1 = nHldRelative.ToString("X4")

                        End If

                        If IsArgLabel(szArg1) Then
                            szInstruction = uInst.szInst & " " & szArg1
                        Else
                            szInstruction = uInst.szInst & " $" & szArg1
                        End If

                    Case 12
                        szInstruction = uInst.szInst
                    Case 7
                        szArg1 = m_byBuffer(i + 2).ToString("X2")
                        szArg2 = m_byBuffer(i + 1).ToString("X2")
                        szInstruction = uInst.szInst & " ($" & szArg1 & szArg2 & ")"

                    Case 3
                        szArg1 = m_byBuffer(i + 1).ToString("X2")
                        szInstruction = uInst.szInst & " $" & szArg1 & ",Y"

                    Case Else
                        szInstruction = uInst.szInst

                End Select

                ' Pad your label to ensure the source code is always flush

                szStrIN2 = "               "

                ' Stepping i over the operand bytes here, together with the increment at the
                ' bottom of the loop, leaves i on the next opcode. nRecursiveCheck is stepped the
                ' same way so the end test stays in step.
                Select Case uInst.nArgs

                    Case 0
                        szHex2 = "  "
                        szHex3 = "  "

                    Case 1
                        i += 1
                        nRecursiveCheck += 1

                        szHex2 = m_byBuffer(i).ToString("X2")

                        If szHex2.Length = 1 Then
                            szHex2 = "0" & szHex2
                        End If

                        szHex3 = "  "

                    Case 2
                        i += 1
                        nRecursiveCheck += 1
                        szHex2 = m_byBuffer(i).ToString("X2")

                        i += 1
                        nRecursiveCheck += 1
                        szHex3 = m_byBuffer(i).ToString("X2")

                End Select

                ' The displayed address is not masked, so values above $FFFF print with more than
                ' four digits.
                szMDLine = iAbsoluteAddress.ToString("X4").PadRight(4, "0"c)

                For Each oIn As cLabel In m_cLabels

                    If iAbsoluteAddress = oIn.GetAddress Then
                        szStrIN2 = oIn.GetLabel.PadRight(LABEL_PAD, " "c)
                        Exit For
                    End If

                Next oIn

                szLine = String.Format("{0}   {1} {2} {3} {4} {5}", szMDLine, _
                    szHex1, szHex2, szHex3, szStrIN2, szInstruction)

                m_szBuffer.AppendLine(szLine)

                ' Advances the shown address by the instruction length, the same distance i moved.
                iAbsoluteAddress += uInst.nArgs + 1
                i += 1
                nRecursiveCheck += 1

            End While

        Catch e As Exception

            ' An exception discards the text built so far: it is traced and the previously saved
            ' window text is returned.
            Trace.WriteLine(e.ToString)
            Return m_szDebugWinSave

        End Try

        m_szDebugWinSave = m_szBuffer.ToString

        Return m_szDebugWinSave

    End Function

    ''' <summary>
    ''' Renders up to 200 instructions forward from nEndAddress, which is where the walk begins,
    ''' then finds nSearchAddress among the rendered lines. It returns a 22-line slice that starts
    ''' one line above the match, or, for a large change, ends one line above it. If the address is
    ''' not found, the text "retry" is returned and saved.
    ''' </summary>
    Public Function ShowDisassemblyRenderWindow(ByVal nEndAddress As Integer, _
                        ByVal nSearchAddress As Integer, ByVal bLargeChange As Boolean) As String

        Dim nByteIndex As Integer
        Dim i As Integer
        Dim NumTotalLines As Integer = 200

        Dim ii As Integer
        Dim szRet(NumTotalLines) As String
        Dim szCurrent As String = ""

        ' do the initial render
        nByteIndex = (m_DBReg * 65536) + nEndAddress

        Dim nMaxAddress As Integer = 0

        ' Values below $FFFF are taken as offsets within the data bank, so DBReg=$02 with $8000
        ' gives index $028000; larger values are used as a full 24-bit index.
        If nEndAddress < UShort.MaxValue Then
            nByteIndex = (m_DBReg * 65536) + nEndAddress
        Else
            nByteIndex = nEndAddress
        End If

        ' The walk ends after 200 lines or once the index passes the top of the 24-bit address
        ' space.
        nMaxAddress = &HFFFFFF

        If nByteIndex < 0 Then nByteIndex = 0
        ' nStillLookingIndex always advances by the full instruction length and drives the address
        ' column. nByteIndex is set to it after each line, so both stay on the next opcode.
        Dim nStillLookingIndex As Integer = nByteIndex
        Dim nIdx As Integer = nByteIndex

        Dim szHex1, szHex2, szHex3, szHex4 As String
        szHex1 = "BD"
        szHex2 = "  "
        szHex3 = "  "
        szHex4 = "  "
        Dim szInstruction As String = "???"
        Dim szIN2 As String = ""
        Dim szMDLine As String = ""
        Dim szCodeSrc As String = ""
        Dim iLineNumb As Integer = 1
        Dim uInst As Constants.tInst
        Dim szTemp As String = ""
        Dim szHexHi, szHexLo As String
        szHexHi = ""
        szHexLo = ""
        Dim nTemp As Integer

        Dim nTheDataBankRegister As Integer
        Dim szDataBank As String
        nTheDataBankRegister = DBReg
        szDataBank = nTheDataBankRegister.ToString("X2")

        Try

            m_szBuffer.Length = 0

            Do

                szHex1 = m_byBuffer(nByteIndex).ToString("X2")

                uInst = GetInstructionDetails(m_byBuffer(nByteIndex))
                szCodeSrc = ""
                ' Clearing the flag here sends each line through the 65816 branch further down.
                m_b6502SourceMode = False

                If m_b6502SourceMode Then

                    ' < 6502 Native debugging mode >

                    Select Case uInst.nAddrMode
                        Case 0
                            ' Immediate

                            If nByteIndex < UShort.MaxValue Then

                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")

                                szInstruction = uInst.szInst & " #$" & szHexLo
                            End If

                        Case 1
                            ' Zero Page

                            If nByteIndex < UShort.MaxValue Then

                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                                szInstruction = uInst.szInst & " $" & szHexLo

                            End If

                        Case 2
                            ' Zero Page,X

                            If nByteIndex < UShort.MaxValue Then

                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                                szInstruction = uInst.szInst & " $" & szHexLo & ",X"

                            End If

                        Case 4
                            ' Absolute

                            If nByteIndex < UShort.MaxValue - 1 Then

                                szHexHi = m_byBuffer(nByteIndex + 2).ToString("X2")
                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                                szTemp = szHexHi & szHexLo

                                If IsArgLabel(szTemp) Then
                                    szInstruction = uInst.szInst & " " & szTemp
                                Else
                                    szInstruction = uInst.szInst & " $" & szHexHi & szHexLo
                                End If

                            End If

                        Case 5
                            ' Absolute,X

                            If nByteIndex < UShort.MaxValue - 1 Then

                                szHexHi = m_byBuffer(nByteIndex + 2).ToString("X2")
                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                                szInstruction = uInst.szInst & " $" & szHexHi & szHexLo & ",X"

                            End If

                        Case 6
                            ' Absolute,Y

                            If nByteIndex < UShort.MaxValue - 1 Then

                                szHexHi = m_byBuffer(nByteIndex + 2).ToString("X2")
                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                                szInstruction = uInst.szInst & " $" & szHexHi & szHexLo & ",Y"

                            End If

                        Case 8
                            ' (Indirect,X)

                            If nByteIndex < UShort.MaxValue Then

                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                                szInstruction = uInst.szInst & " ($" & szHexLo & ",X)"

                            End If

                        Case 9
                            ' (Indirect),Y

                            If nByteIndex < UShort.MaxValue Then

                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                                szInstruction = uInst.szInst & " ($" & szHexLo & "),Y"

                            End If

                        Case 10
                            ' Accumulator - no args

                            szInstruction = uInst.szInst

                        Case 11
                            ' Relative

                            Dim nHldRelative As Integer

                            If nByteIndex < UShort.MaxValue Then

                                If m_byBuffer(nByteIndex + 1) < 128 Then
                                    nHldRelative = m_byBuffer(nByteIndex + 1) + nStillLookingIndex + 2
                                Else
                                    nHldRelative = nStillLookingIndex - (254 - m_byBuffer(nByteIndex + 1))
                                End If

                                szTemp = nHldRelative.ToString("X4")

                                If IsArgLabel(szTemp) Then
                                    szInstruction = uInst.szInst & " " & szTemp
                                Else
                                    szInstruction = uInst.szInst & " $" & szTemp
                                End If

                            End If

                        Case 12
                            ' No Args

                            szInstruction = uInst.szInst

                        Case 7
                            ' (Indirect)

                            If nByteIndex < UShort.MaxValue - 1 Then

                                szHexHi = m_byBuffer(nByteIndex + 2).ToString("X2")
                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                                szInstruction = uInst.szInst & " ($" & szHexHi & szHexLo & ")"

                            End If

                        Case 3
                            ' ZeroPage,Y

                            If nByteIndex < UShort.MaxValue Then

                                szHexLo = m_byBuffer(nByteIndex + 1).ToString("X2")
                                szInstruction = uInst.szInst & " $" & szHexLo & ",Y"

                            End If

                        Case Else
                            szInstruction = uInst.szInst

                    End Select


                    Select Case uInst.nArgs
                        Case 0
                            szHex2 = "  "
                            szHex3 = "  "

                        Case 1
                            If nByteIndex < UShort.MaxValue Then

                                nByteIndex += 1
                                nIdx += 1

                                szHex2 = m_byBuffer(nByteIndex).ToString("X2")

                                If szHex2.Length = 1 Then
                                    szHex2 = "0" & szHex2
                                End If

                                szHex3 = "  "

                            End If

                        Case 2
                            If nByteIndex < UShort.MaxValue - 1 Then

                                nByteIndex += 1
                                nIdx += 1
                                szHex2 = m_byBuffer(nByteIndex).ToString("X2")

                                nByteIndex += 1
                                nIdx += 1
                                szHex3 = m_byBuffer(nByteIndex).ToString("X2")

                            End If

                    End Select

                Else

                    ' < 65816 + Native debugging mode >

                    szHex2 = "  "
                    szHex3 = "  "
                    szHex4 = "  "

                    ' The buffer index and the display address are equal at this point, because
                    ' nByteIndex is reset to nStillLookingIndex at the end of each line.
                    szCodeSrc = Render65816Line(szHex2, szHex3, szHex4, szInstruction,
                                                uInst, nByteIndex, nStillLookingIndex)

                    ' The last byte of the current data bank, e.g. $01FFFF when DBReg is 1. Each
                    ' operand case below reads bytes only when the whole operand fits at or below
                    ' it, so three operand bytes need the opcode at $01FFFC or lower.
                    Dim nEndOfBAnk As Integer = (DBReg << 16) + UShort.MaxValue

                    Select Case uInst.nArgs

                        Case 0
                            ' No args

                            szHex2 = "  "
                            szHex3 = "  "
                            szHex4 = "  "

                        Case 1
                            If nByteIndex < nEndOfBAnk Then

                                nByteIndex += 1
                                nIdx += 1

                                szHex2 = m_byBuffer(nByteIndex).ToString("X2")

                                If szHex2.Length = 1 Then
                                    szHex2 = "0" & szHex2
                                End If

                                szHex3 = "  "
                            End If

                        Case 2
                            If nByteIndex < nEndOfBAnk - 1 Then

                                nByteIndex += 1
                                nIdx += 1
                                szHex2 = m_byBuffer(nByteIndex).ToString("X2")

                                nByteIndex += 1
                                nIdx += 1
                                szHex3 = m_byBuffer(nByteIndex).ToString("X2")

                            End If

                        Case 3
                            ' When the operand does not fit, the hex columns stay blank, but the
                            ' walk still advances by the full instruction length at the end of the
                            ' line.
                            If nByteIndex < nEndOfBAnk - 2 Then

                                nByteIndex += 1
                                nIdx += 1

                                szHex2 = m_byBuffer(nByteIndex).ToString("X2")

                                nByteIndex += 1
                                nIdx += 1

                                szHex3 = m_byBuffer(nByteIndex).ToString("X2")

                                nByteIndex += 1
                                nIdx += 1

                                szHex4 = m_byBuffer(nByteIndex).ToString("X2")

                            End If

                    End Select
                End If ' m_b6502SourceMode ENDS

                ' As in RenderLine, the address column keeps only the low 16 bits of the walk
                ' index, so the search below matches on four digits.
                Dim nModLine As Integer = nStillLookingIndex And &HFFFF
                szMDLine = nModLine.ToString("X4").PadRight(4, "0"c)
                ' A blank label column of LABEL_PAD spaces is used when no label matches, keeping
                ' the instruction text aligned.
                szIN2 = "".PadLeft(LABEL_PAD, " "c)
                ' Labels match only when GetAddress equals the walk index, which already
                ' includes the bank.
                nTemp = nStillLookingIndex

                ' check for label at selected address

                For Each oIn As cLabel In m_cLabels

                    If nTemp = oIn.GetAddress Then

                        szIN2 = oIn.GetLabel.PadRight(LABEL_PAD, " "c)
                        Exit For

                    End If
                Next oIn

                szCurrent = String.Format("{0} {1}{2} {3} {4} {5} {6} {7}",
                                               szMDLine, szCodeSrc, szHex1, szHex2, szHex3, szHex4, szIN2, szInstruction)

                ' Line n is stored in szRet(n-1), so a full walk fills slots 0 to 199.
                szRet(iLineNumb - 1) = szCurrent

                nStillLookingIndex += uInst.nArgs + 1
                ' The buffer index follows the address, even when the operand bytes were not read.
                nByteIndex = nStillLookingIndex
                nIdx += 1
                iLineNumb += 1

            Loop While (iLineNumb <= NumTotalLines) And (nStillLookingIndex <= nMaxAddress)

            ' The search text is nSearchAddress in four hex digits, compared with the start of
            ' each line. A value above $FFFF formats to more digits and so matches no line.
            Dim szSearchAddress As String = nSearchAddress.ToString("X4")
            ii = 0
            Dim bFoundSearchAddress As Boolean = False

            For i = 0 To NumTotalLines - 1

                If szRet(ii).StartsWith(szSearchAddress) Then

                    ii -= 1
                    bFoundSearchAddress = True
                    Exit For

                End If

                ii += 1

            Next i

            If ii < 0 Then ii = 0
            m_szBuffer.Length = 0

            If (bFoundSearchAddress) Then

                If bLargeChange And ii >= 21 Then

                    Dim jj As Integer

                    For jj = (ii - 21) To ii
                        m_szBuffer.AppendLine(szRet(jj))
                    Next

                Else

                    Dim jj As Integer

                    For jj = ii To (ii + 21)
                        m_szBuffer.AppendLine(szRet(jj))
                    Next

                End If

            Else

                ' This literal becomes the returned and saved window text, so the caller can tell
                ' the address was not in the rendered range.
                m_szBuffer.Append("retry")

            End If

        Catch e As Exception

            ' Exceptions are traced, and the prior window text is returned unchanged.
            Trace.WriteLine(e.ToString)
            Return m_szDebugWinSave

        End Try

        m_szDebugWinSave = m_szBuffer.ToString

        Return m_szDebugWinSave

    End Function

#End Region ' Disassembly Windows

End Class
