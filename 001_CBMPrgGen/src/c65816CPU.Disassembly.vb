Imports System.Text

Partial Public Class c65816CPU

    ' the width in characters for code lables and hardware labels

    ' we maintain a list of transitions as the state of A_IS_LONG and I_IS_LONG will
    ' not necessarily be reflected in the debugging window start address


    ''' <summary>
    ''' Renders up to 200 lines starting at nEndAddress, then returns the 22 lines that end at the
    ''' line for nSearchAddress. If no line matches, it returns the text "retry". If an exception
    ''' occurs, it returns the previous window unchanged.
    ''' </summary>
    Public Function ShowDisassemblyRenderEndWindow(ByVal nEndAddress As Integer, ByVal nSearchAddress As Integer) As String
        ' render a window of 200 lines that contains the cursor address
        Dim nStartAddress As Integer
        Dim nNumLines As Integer = 200
        Dim nEndOfWindowLastByte As Integer
        Dim szAddress As String

        nStartAddress = 0
        If m_b6502SourceMode = True Then
            nStartAddress = nEndAddress

            ' show a whole screen
            nEndOfWindowLastByte = 65535

        Else
            ' An address below $FFFF is taken as bank-relative and gets the data bank added, so
            ' with m_DBReg = 2 the address $1000 becomes $021000. $FFFF itself and anything larger
            ' is used as it is.
            If nEndAddress < 65535 Then
                nStartAddress = (m_DBReg * 65536) + nEndAddress
            Else
                nStartAddress = nEndAddress
            End If

            ' show a whole screen
            nEndOfWindowLastByte = 16777215
        End If
        ' A negative start would fail on the first buffer read, so it is clamped to the start of
        ' memory.
        If nStartAddress < 0 Then nStartAddress = 0
        SetLONGAIBefore((DBReg << 16) + nStartAddress)

        Dim szRenderLine As String = ""
        Dim nInstAddress As Integer = nStartAddress
        Dim nAddress As Integer = nStartAddress
        Dim szDebug As String = ""
        Dim szLabelName As String = ""

        Dim szOpCode As String = "BD"
        Dim szDebugStart As String
        Dim szArg1 As String = "  "
        Dim szArg2 As String = "  "
        Dim szArg3 As String = "  "
        Dim szCode As String = "???"
        Dim szInstArg1 As String
        Dim szInstArg2 As String
        Dim tInstDet As Constants.tInst
        Dim nSingleLineOffset As Integer
        Dim nAddress16 As Integer
        Dim nBankLimit As Integer
        Dim szTracePrefix As String
        Dim szHardwareLabel As String

        Dim nPreIndex As Integer = nInstAddress
        Dim nPreAddress As String = ""
        Dim nPreInstCount As Integer = 1

        Dim nMaxDebugLines As Integer
        nMaxDebugLines = nNumLines
        ' VB array bounds are inclusive, so this holds 201 slots (0..200). The loop fills at most
        ' slots 0..199, and every slot it does not reach stays Nothing, which marks the end of the
        ' window for the cursor search.
        Dim szaPreInstructions(nMaxDebugLines) As String
        ' setup variables for prefix text
        Dim nDBReg As Integer
        nDBReg = DBReg
        Dim szDBReg = nDBReg.ToString("X2")

        ' Any read past the end of m_byBuffer lands in the Catch below. The caller then gets the
        ' last good window instead of a partial one.
        Try

            ' reset the debugging window save
            m_szBuffer.Length = 0

            Do
                ' nInstAddress is the index into m_byBuffer, while nAddress is the address shown
                ' on the line. Both start equal, and both must move by the same instruction length
                ' on every pass.
                szOpCode = m_byBuffer(nInstAddress).ToString("X2")
                tInstDet = GetInstructionDetails(m_byBuffer(nInstAddress))

                szInstArg1 = "  "
                szInstArg2 = "  "
                szArg1 = "  "
                szArg2 = "  "
                szArg3 = "  "
                szCode = "???"

                szTracePrefix = ""

                m_b6502SourceMode = False

                If m_b6502SourceMode = True Then

                    ' we are displaying a 6502 code window
                    Select Case tInstDet.nAddrMode

                        Case NT.imm_var
                            ' lda #$31

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " #$" & szInstArg1
                            End If

                        Case NT.zp
                            ' sta $31

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1
                            End If

                        Case NT.zpx
                            ' sty $23,X

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1 & ",X"
                            End If


                        Case NT.abs
                            ' stx $0010

                            ' we have Op and 2 Args
                            ' must reverse order of hi/lo
                            If nInstAddress < 65534 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 2).ToString("X2")
                                szInstArg2 = m_byBuffer(nInstAddress + 1).ToString("X2")

                                ' see if we can replace the address with a Code Label
                                szHardwareLabel = szInstArg1 & szInstArg2
                                ' When IsArgLabel accepts the hex text, the operand is printed
                                ' without the $ prefix.
                                If IsArgLabel(szHardwareLabel) = True Then
                                    szCode = tInstDet.szInst & " " & szHardwareLabel
                                Else
                                    szCode = tInstDet.szInst & " $" & szInstArg1 & szInstArg2
                                End If

                            End If

                        Case NT.absx
                            ' sty $4005,X

                            ' we have Op and 2 Args
                            ' must reverse order of hi/lo
                            If nInstAddress < 65534 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 2).ToString("X2")
                                szInstArg2 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1 & szInstArg2 & ",X"
                            End If

                        Case NT.absy
                            ' lda $6704, Y

                            ' we have Op and 2 Args
                            If nInstAddress < 65534 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 2).ToString("X2")
                                szInstArg2 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1 & szInstArg2 & ",Y"
                            End If

                        Case NT.izx
                            ' sta ($70,X)

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " ($" & szInstArg1 & ",X)"
                            End If

                        Case NT.izy
                            ' sta ($86),Y

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " ($" & szInstArg1 & "),Y"
                            End If

                        Case NT.acc
                            ' lsr a

                            ' we have Op only
                            szCode = tInstDet.szInst

                        Case NT.rel
                            ' bne 4800

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                ' branch valid labels are only $100 of range (one page) so we can use 1-byte offset
                                ' we need to take into account that we 2 bytes minimum for a branch instruction
                                ' and will add 2 to reflect that
                                '  BPL - 10 Post Relocate
                                '  A000   10 FE      BPL  $A000
                                '  BPL - 7F Pre Relocate
                                '  A100   10 81      BPL  $A183
                                ' selection logic
                                If m_byBuffer(nInstAddress + 1) < 128 Then
                                    ' a positive branch
                                    nAddress16 = (m_byBuffer(nInstAddress + 1) + nAddress + 2)
                                    ' Forward branch: address after the two-byte instruction plus
                                    ' the offset, so $10 at $A000 gives $A012.
                                    szInstArg1 = nAddress16.ToString("X4")
                                Else
                                    ' byte is negative
                                    ' the algorithm for calculating the negative address difference 
                                    ' is to subtract the difference between the actual offset
                                    ' and the maximum negative 8-bit offset 
                                    ' FE - (FE - 80) = 80 
                                    nAddress16 = (nAddress - (254 - m_byBuffer(nInstAddress + 1)))
                                    ' Backward branch: $FC at $A000 gives $A000 - (254 - 252) =
                                    ' $9FFE.
                                    szInstArg1 = nAddress16.ToString("X4")
                                End If

                                If IsArgLabel(szInstArg1) = True Then
                                    szCode = tInstDet.szInst & " " & szInstArg1
                                Else
                                    szCode = tInstDet.szInst & " $" & szInstArg1
                                End If

                            End If

                        Case NT.impl16
                            ' brk

                            ' we have Op only
                            szCode = tInstDet.szInst

                        Case NT.ind
                            ' jmp ($6700)

                            ' we have Op and 2 Args
                            ' must reverse order of hi/lo
                            If nInstAddress < 65534 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 2).ToString("X2")
                                szInstArg2 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " ($" & szInstArg1 & szInstArg2 & ")"
                            End If

                        Case NT.zpy
                            ' stx $40,Y

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1 & ",Y"
                            End If

                        Case Else
                            ' default to something so we don't night-mare on the rendering
                            szCode = tInstDet.szInst

                    End Select

                    ' update the instruction iterator by the args
                    Select Case tInstDet.nArgs

                        Case 0
                            szArg1 = "  "
                            szArg2 = "  "


                        Case 1
                            If nInstAddress < 65535 Then
                                nInstAddress += 1
                                nPreIndex += 1

                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")
                                If szArg1.Length = 1 Then szArg1 = "0" & szArg1
                                szArg2 = "  "

                            End If

                        Case 2
                            If nInstAddress < 65534 Then
                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")

                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg2 = m_byBuffer(nInstAddress).ToString("X2")

                            End If

                    End Select

                Else

                    ' CBM Prg Studio 65816 source rendering
                    szTracePrefix = Render65816Line(szArg1, szArg2, szArg3, szCode, tInstDet, nInstAddress, nAddress)

                    ' Operand bytes are only read while they stay inside the current data bank.
                    ' With DBReg = 1 the limit is $01FFFF. When the check fails, the argument
                    ' columns keep their blank "  " values.
                    nBankLimit = (DBReg << 16) + 65535

                    Select Case tInstDet.nArgs

                        Case 0
                            szArg1 = "  "
                            szArg2 = "  "

                        Case 1
                            If nInstAddress < nBankLimit Then
                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")
                                If szArg1.Length = 1 Then szArg1 = "0" & szArg1
                                szArg2 = "  "

                            End If
                        Case 2
                            ' A two-byte operand needs nInstAddress + 2 to be no greater than the
                            ' bank limit, hence the limit - 1.
                            If nInstAddress < nBankLimit - 1 Then
                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")

                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg2 = m_byBuffer(nInstAddress).ToString("X2")

                            End If
                        Case 3
                            ' A three-byte operand needs nInstAddress + 3 to be no greater than
                            ' the bank limit, hence the limit - 2.
                            If nInstAddress < nBankLimit - 2 Then
                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")

                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg2 = m_byBuffer(nInstAddress).ToString("X2")

                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg3 = m_byBuffer(nInstAddress).ToString("X2")

                            End If
                    End Select
                End If

                ' create the line
                nAddress16 = (nAddress And 65535)
                ' Only the low 16 bits are shown, so lines in different banks print the same
                ' four-digit address. The cursor search below only compares this text.
                szAddress = (nAddress16).ToString("X4").PadRight(4, "0")

                szLabelName = "".PadLeft(LABEL_PAD, " ")

                ' UPDATE/APPEND THE LABEL DATA PORTION OF THE RENDER LINE IF EXISTS
                ' find the label if it exists
                Dim nLabelScanAddress As Integer = nAddress

                ' This is a linear scan over every label for each line. When several labels share
                ' an address, the first one in the collection wins.
                For Each LabelData As cLabel In m_cLabels

                    If nLabelScanAddress = LabelData.GetAddress Then

                        szLabelName = LabelData.GetLabel.PadRight(LABEL_PAD, " ")

                        Exit For
                    End If
                Next

                ' The trace prefix has no separator after it because UpdateLONGAITransitions
                ' already pads it to five characters. Columns are: address, prefix+opcode, three
                ' operand bytes, label, code.
                szDebugStart = String.Format("{0} {1}{2} {3} {4} {5} {6} {7}", szAddress, szTracePrefix, szOpCode, szArg1, szArg2, szArg3, szLabelName, szCode)

                szaPreInstructions(nPreInstCount - 1) = szDebugStart

                ' nArgs may have been changed by Render65816Line for immediate operands. The
                ' displayed address therefore advances by the real length, e.g. LDA #$3100 in
                ' 16-bit A mode moves 3 bytes, not 2.
                nSingleLineOffset = (tInstDet.nArgs + 1)
                nAddress += nSingleLineOffset

                ' The buffer index is set to the next displayed address, so the buffer index and
                ' nAddress stay in step even when operand bytes were not read.
                nInstAddress = nAddress
                nPreIndex += 1
                ' The loop ends after nMaxDebugLines lines or once nAddress passes the last byte
                ' of the address space, whichever comes first.
                nPreInstCount += 1

            Loop While nPreInstCount <= nMaxDebugLines And nAddress <= nEndOfWindowLastByte

            If m_b6502SourceMode = False Then
                ' The search address gets the same bank treatment as the start address before it
                ' is turned into text.
                nSearchAddress = ((DBReg * 65536) + nSearchAddress)
            End If

            ' now find the cursor line
            szAddress = (nSearchAddress And 65535).ToString("X4")

            ' The counter is reused as the slot index for the search. It ends one before the
            ' matching slot.
            nPreInstCount = 0

            ' add back the address if we are exactly on if as opposed to trying to find the
            ' directly
            Dim bSlid As Boolean = False
            ' The window normally takes 21 lines before the cursor plus the cursor line. When the
            ' end of the rendered lines is hit, it takes 22 plus the empty slot.
            Dim nLineCursorStart As Integer = 21

            For nPreIndex = 0 To nMaxDebugLines - 1

                ' Reaching an unfilled slot means the window ended early. The cursor is then
                ' placed on that empty slot, so the last 22 real lines are shown above it.
                If szaPreInstructions(nPreInstCount) Is Nothing Then
                    nLineCursorStart = 22
                    nPreInstCount -= 1
                    bSlid = True
                    Exit For
                End If

                ' This is a text prefix match on the address column. An address that falls inside
                ' an instruction's operand bytes has no line of its own, so the scan carries on to
                ' later lines.
                If szaPreInstructions(nPreInstCount).StartsWith(szAddress) Then
                    nPreInstCount -= 1
                    bSlid = True
                    Exit For
                End If

                nPreInstCount += 1
            Next

            ' A match in slot 0 leaves -1 here. Clamping to 0 keeps the later +1 at a valid slot.
            If nPreInstCount < 0 Then nPreInstCount = 0

            ' grab the preceeding lines we wanted
            m_szBuffer.Length = 0

            ' Example: a match in slot 50 leaves 49, the +1 restores 50, and slots 29..50 give 22
            ' lines with the cursor last. A match in any of the first 21 slots starts the window
            ' at slot 0.
            If bSlid = True Then

                nPreInstCount += 1
                ' AppendLine on a Nothing slot adds an empty line. This is how the early-end case
                ' shows one blank line at the cursor.
                For nPreIndex = Math.Max(0, nPreInstCount - nLineCursorStart) To nPreInstCount

                    m_szBuffer.AppendLine(szaPreInstructions(nPreIndex))

                Next

            Else


                ' This text is returned to the caller and also stored as the saved window below,
                ' so a later exception will return "retry" as well.
                m_szBuffer.Append("retry")
            End If


        Catch ex As Exception
            ' m_szDebugWinSave is not updated on failure, so the last successful render stays
            ' available.
            Trace.WriteLine(ex.ToString)
            Return m_szDebugWinSave
        End Try

        ' The window is saved only on a complete pass, for use as the fallback on the next
        ' exception.
        m_szDebugWinSave = m_szBuffer.ToString

        Return m_szDebugWinSave

    End Function

    ''' <summary>
    ''' Sets the width flags a window starting at this 24-bit address begins with: the reset widths,
    ''' changed by every width event before it, in address order.
    ''' </summary>
    Private Sub SetLONGAIBefore(ByVal nAddress As Integer)
        m_bLongIActive = My.Settings.cfgLONGION
        m_bLongAActive = My.Settings.cfgLONGAON
        For Each nEventAddress As Integer In m_cTransitions.Select(Function(c) c.m_nAddress).Where(Function(n) n < nAddress).Distinct().OrderBy(Function(n) n)
            UpdateLONGAITransitions(nEventAddress)
        Next
    End Sub

    ''' <summary>
    ''' Applies every A/I width event recorded at this 24-bit address, in list order. It sets the
    ''' persistent width flags and returns a marker such as "A+I- " for the line. When two events of
    ''' the same kind share an address, the later one decides the flag.
    ''' </summary>
    Private Function UpdateLONGAITransitions(ByVal nAddress As Integer) As String
        Dim szTracePrefix As String = ""

        ' The flags are only changed here and in SetLONGAIBefore. Between matching addresses they
        ' keep the width from the last line rendered.
        For Each cEvent As cLongAITrans In m_cTransitions

            If cEvent.m_nAddress = nAddress Then


                ' Any event type other than LongA is treated as an index-register event.
                If cEvent.m_Type = cLongAITrans.eLongAI.LongA Then

                    szTracePrefix &= "A"

                    If cEvent.m_Status = cLongAITrans.eState.Positive Then
                        szTracePrefix &= "+"
                        m_bLongAActive = True
                    Else
                        szTracePrefix &= "-"
                        m_bLongAActive = False
                    End If

                Else
                    szTracePrefix &= "I"

                    If cEvent.m_Status = cLongAITrans.eState.Positive Then
                        szTracePrefix &= "+"
                        m_bLongIActive = True
                    Else
                        szTracePrefix &= "-"
                        m_bLongIActive = False
                    End If
                End If

            End If

        Next

        ' Padding to five keeps the columns aligned whether or not a marker is present. Example:
        ' an address with no event gives five spaces, and "A+I-" gives "A+I- ". More than two
        ' events at one address produce a longer string, because PadRight never truncates.
        Return szTracePrefix.PadRight(5, " ")

    End Function

    ''' <summary>
    ''' Fills the operand text and szCode for one 65816 instruction and returns the width marker for
    ''' it. tInstDet must be ByRef, because the imm_var case rewrites nArgs and the caller uses that
    ''' to step to the next instruction. nByteIndex is the buffer index of the opcode, and nAddress
    ''' is the displayed address.
    ''' </summary>
    Private Function Render65816Line(ByRef szOpArg1 As String, ByRef szOpArg2 As String, ByRef szOpArg3 As String, ByRef szCode As String, ByRef tInstDet As Constants.tInst, ByVal nByteIndex As Integer, ByVal nAddress As Integer)
        Dim szHardwareLabel As String
        Dim szOpCodePrefix As String = ""

        ' Branch targets and the transition lookup work on the bank-relative address. The bank is
        ' added back from DBReg in the next line.
        nAddress = nAddress And 65535

        ' This must run before the addressing-mode decode, so that a width change recorded at this
        ' address already applies to this line's immediate operand.
        szOpCodePrefix = UpdateLONGAITransitions((DBReg << 16) + nAddress)


        Select Case tInstDet.nAddrMode

            Case NT.accimp
                ' tya      

                ' we have Op only
                szCode = tInstDet.szInst

            Case NT.imm8
                ' we have Op and 1 arg
                szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                szCode = tInstDet.szInst & " $" & szOpArg1

            Case NT.dp_ind6
                ' sta 4,S

                ' we have Op and 1 arg
                szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                szCode = tInstDet.szInst & " $" & szOpArg1 & ",S"


            Case NT.ind_ind6
                ' sta (4,S),Y

                ' we have Op and 1 arg
                szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                szCode = tInstDet.szInst & " ($" & szOpArg1 & ",S),Y"


            Case NT.abs16
                ' we have Op and 2 Args
                szOpArg1 = m_byBuffer(nByteIndex + 2).ToString("X2")
                szOpArg2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                szCode = tInstDet.szInst & " $" & szOpArg1 & " ,$" & szOpArg2

            Case NT.abs24
                ' jsl $060014

                ' we have Op and 3 Args
                szOpArg1 = m_byBuffer(nByteIndex + 3).ToString("X2")
                ' The operand is stored low byte first, so bytes 14 00 06 print as $060014.
                szOpArg2 = m_byBuffer(nByteIndex + 2).ToString("X2")
                szOpArg3 = m_byBuffer(nByteIndex + 1).ToString("X2")
                szCode = tInstDet.szInst & " $" & szOpArg1 & szOpArg2 & szOpArg3

            Case NT.abs24x
                ' jsl $060016,X

                ' we have Op and 3 Args
                szOpArg1 = m_byBuffer(nByteIndex + 3).ToString("X2")
                szOpArg2 = m_byBuffer(nByteIndex + 2).ToString("X2")
                szOpArg3 = m_byBuffer(nByteIndex + 1).ToString("X2")

                szCode = tInstDet.szInst & " $" & szOpArg1 & szOpArg2 & szOpArg3 & ",X"


            Case NT.abs_ind_long
                ' jmp [$0600]

                ' we have Op and 2 Args
                szOpArg1 = m_byBuffer(nByteIndex + 2).ToString("X2")
                szOpArg2 = m_byBuffer(nByteIndex + 1).ToString("X2")

                szCode = tInstDet.szInst & " [$" & szOpArg1 & szOpArg2 & "]"

            Case NT.pcrel_long
                ' WDC Programming Manual p195 states that PER label is a 
                ' "Program Counter Relative Long" mode 
                ' (affects the instruction print and execute routines)

                If nByteIndex < 16777215 Then

                    szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szCode = tInstDet.szInst & " $" & szOpArg1

                End If

            Case NT.dp_ind
                ' lda ($12)

                ' we have Op and 1 arg
                szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                szCode = tInstDet.szInst & " ($" & szOpArg1 & ")"

            Case NT.dp_ind_long
                ' lda [$12]

                ' we have Op and 1 arg
                szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                szCode = tInstDet.szInst & " [$" & szOpArg1 & "]"

            Case NT.dp_ind_long_y
                ' lda [$12],Y

                ' we have Op and 1 arg
                szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                szCode = tInstDet.szInst & " [$" & szOpArg1 & "],Y"

            Case NT.imm_var
                ' When this check fails, nArgs keeps its table value instead of being set from the
                ' width flags.
                If nByteIndex < 16777215 Then

                    ' index register instructions follow the I width, all others the A width
                    If tInstDet.szInst.EndsWith("X") = True _
                        Or tInstDet.szInst.EndsWith("Y") = True Then

                        ' The width comes from state carried over from earlier lines, which
                        ' SetLONGAIBefore sets up for the window's start.
                        If m_bLongIActive = True Then
                            ' ldx #$3100
                            ' we have Op and 2 args
                            szOpArg1 = m_byBuffer(nByteIndex + 2).ToString("X2")
                            szOpArg2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                            szCode = tInstDet.szInst & " #$" & szOpArg1 & szOpArg2

                            ' necessary because we determine the argument count at run time
                            ' otherwise the next instruction disassembly will be off by 1
                            tInstDet.nArgs = 2
                        Else
                            ' ldx #$31
                            ' we have Op and 1 arg
                            szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                            szCode = tInstDet.szInst & " #$" & szOpArg1

                            tInstDet.nArgs = 1

                        End If
                    Else
                        ' Mnemonics not ending in X or Y follow the accumulator width. This
                        ' applies to LDA, ADC, AND, CMP and the like.
                        If m_bLongAActive = True Then
                            ' lda #$3100
                            ' we have Op and 2 args
                            szOpArg1 = m_byBuffer(nByteIndex + 2).ToString("X2")
                            szOpArg2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                            szCode = tInstDet.szInst & " #$" & szOpArg1 & szOpArg2

                            tInstDet.nArgs = 2
                        Else
                            ' lda #$31
                            ' we have Op and 1 arg
                            szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                            szCode = tInstDet.szInst & " #$" & szOpArg1

                            tInstDet.nArgs = 1
                        End If

                    End If

                End If

            Case NT.zp

                If nByteIndex < 16777215 Then

                    ' sta $31

                    ' we have Op and 1 arg
                    szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szCode = tInstDet.szInst & " $" & szOpArg1

                End If

            Case NT.zpx

                If nByteIndex < 16777215 Then

                    ' sty $23,X

                    ' we have Op and 1 arg
                    szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szCode = tInstDet.szInst & " $" & szOpArg1 & ",X"

                End If

            Case NT.abs

                If nByteIndex < 16777215 Then

                    ' stx $0010

                    ' we have Op and 2 Args
                    ' must reverse order of hi/lo
                    szOpArg1 = m_byBuffer(nByteIndex + 2).ToString("X2")
                    szOpArg2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szHardwareLabel = szOpArg1 & szOpArg2
                    If IsArgLabel(szHardwareLabel) = True Then
                        szCode = tInstDet.szInst & " " & szHardwareLabel
                    Else
                        szCode = tInstDet.szInst & " $" & szOpArg1 & szOpArg2
                    End If


                End If

            Case NT.absx

                If nByteIndex < 16777215 Then

                    ' sty $4005,X

                    ' we have Op and 2 Args
                    ' must reverse order of hi/lo
                    szOpArg1 = m_byBuffer(nByteIndex + 2).ToString("X2")
                    szOpArg2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szCode = tInstDet.szInst & " $" & szOpArg1 & szOpArg2 & ",X"

                End If

            Case NT.absy

                If nByteIndex < 16777215 Then

                    ' lda $6704, Y

                    ' we have Op and 2 Args
                    szOpArg1 = m_byBuffer(nByteIndex + 2).ToString("X2")
                    szOpArg2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szCode = tInstDet.szInst & " $" & szOpArg1 & szOpArg2 & ",Y"
                End If

            Case NT.izx

                If nByteIndex < 16777215 Then

                    ' sta ($70,X)

                    ' we have Op and 1 arg
                    szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szCode = tInstDet.szInst & " ($" & szOpArg1 & ",X)"

                End If

            Case NT.izy

                If nByteIndex < 16777215 Then

                    ' sta ($86),Y

                    ' we have Op and 1 arg
                    szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szCode = tInstDet.szInst & " ($" & szOpArg1 & "),Y"

                End If

            Case NT.acc
                ' lsr a

                ' we have Op only
                szCode = tInstDet.szInst

            Case NT.rel

                ' Offset bytes below 128 are added forward from the address after the two-byte
                ' branch: at $A000, $10 gives $A012. Larger bytes go backward by 254 minus the
                ' byte: at $A000, $FC gives $A000 - 2 = $9FFE, and $FE gives $A000 itself.
                If nByteIndex < 16777215 Then

                    ' bne 4800

                    ' we have Op and 1 arg

                    ' branch valid labels are only $100 of range (one page) so we can use 1-byte offset
                    ' we need to take into account that we 2 bytes minimum for a branch instruction
                    ' and will add 2 to reflect that
                    '  BPL - 10 Post Relocate
                    '  A000   10 FE      BPL  $A000
                    '  BPL - 7F Pre Relocate
                    '  A100   10 81      BPL  $A183
                    ' selection logic
                    If m_byBuffer(nByteIndex + 1) < 128 Then
                        ' a positive branch
                        szOpArg1 = (m_byBuffer(nByteIndex + 1) + nAddress + 2).ToString("X4")
                    Else
                        ' byte is negative
                        ' the algorithm for calculating the negative address difference 
                        ' is to subtract the difference between the actual offset
                        ' and the maximum negative 8-bit offset 
                        ' FE - (FE - 80) = 80 
                        szOpArg1 = (nAddress - (254 - m_byBuffer(nByteIndex + 1))).ToString("X4")
                    End If

                    ' When IsArgLabel accepts the hex text, the target is printed without the $
                    ' prefix.
                    If IsArgLabel(szOpArg1) = True Then
                        szCode = tInstDet.szInst & " " & szOpArg1
                    Else
                        szCode = tInstDet.szInst & " $" & szOpArg1
                    End If

                End If

            Case NT.rel16

                ' The target is the address after the three-byte instruction plus the
                ' little-endian 16-bit offset, taken as signed and wrapped within the bank. At
                ' $1000, bytes 20 00 give $1023.
                If nByteIndex < 16777215 Then

                    ' brl 0020
                    szOpArg1 = ((3 + nAddress + (((m_byBuffer(nByteIndex + 1) + (m_byBuffer(nByteIndex + 2) * 256)) Xor 32768) - 32768)) And 65535).ToString("X4")
                    If IsArgLabel(szOpArg1) = True Then
                        szCode = tInstDet.szInst & " " & szOpArg1

                    Else
                        szCode = tInstDet.szInst & " $" & szOpArg1
                    End If

                End If

            Case NT.impl16
                ' WDC Programming Manual p285 states that TYX, WAI and STP are 
                ' "Implied 16-bit" mode instructions.
                ' These are the 1 byte instructions TCD, TDC, TSC, TCS, TXY, TYX, 
                ' XBA, WAI and STP
                ' (affects the instruction print and execute routines)

                ' we have Op only
                szCode = tInstDet.szInst

            Case NT.ind

                If nByteIndex < 16777214 Then

                    ' jmp ($6700)

                    ' we have Op and 2 Args
                    ' must reverse order of hi/lo
                    szOpArg1 = m_byBuffer(nByteIndex + 2).ToString("X2")
                    szOpArg2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szCode = tInstDet.szInst & " ($" & szOpArg1 & szOpArg2 & ")"

                End If

            Case NT.zpy

                If nByteIndex < 16777215 Then

                    ' stx $40,Y

                    ' we have Op and 1 arg
                    szOpArg1 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szCode = tInstDet.szInst & " $" & szOpArg1 & ",Y"

                End If

            Case Else

                ' default to something so we don't night-mare on the rendering
                szCode = tInstDet.szInst


        End Select


        Return szOpCodePrefix

    End Function

    ''' <summary>
    ''' Renders 22 lines starting at nStartAddress, with the same bank rule as
    ''' ShowDisassemblyRenderEndWindow. The last line has no trailing line break. If an exception
    ''' occurs, the previous window is returned.
    ''' </summary>
    Public Function ShowDisassembly(ByVal nStartAddress As Integer) As String
        Dim nEndAddress As Integer
        Dim nStartAddress16 As Integer = 0
        Dim szAddress As String

        nStartAddress16 = 0
        ' An address below $FFFF gets the data bank added, so with m_DBReg = 2 the address $1000
        ' becomes $021000. $FFFF and above is used as it is.
        If nStartAddress < 65535 Then
            nStartAddress16 = (m_DBReg * 65536) + nStartAddress
        Else
            nStartAddress16 = nStartAddress
        End If
        If nStartAddress16 < 0 Then nStartAddress16 = 0
        SetLONGAIBefore((DBReg << 16) + nStartAddress16)
        nEndAddress = nStartAddress16 + 256

        Dim szRenderLine As String = ""
        Dim nInstAddress As Integer = nStartAddress16
        Dim nAddress As Integer = nStartAddress16
        Dim szDebug As String = ""
        Dim szLabelName As String = ""

        Dim szOpCode As String = "BD"
        Dim szDebugStart As String
        Dim szArg1 As String = "00"
        Dim szArg2 As String = "D4"
        Dim szArg3 As String = "00"
        Dim szCode As String = "STA $D400"
        Dim szInstArg1 As String
        Dim szInstArg2 As String
        Dim tInstDet As Constants.tInst
        Dim nSingleLineOffset As Integer
        Dim nAddress16 As Integer
        Dim nBankLimit As Integer
        Dim szTracePrefix As String
        Dim szHardwareLabel As String
        Dim nPreIndex As Integer = nInstAddress
        Dim nPreAddress As String = ""
        Dim nPreInstCount As Integer = 1
        Dim nDBRegXX As Integer
        nDBRegXX = DBReg
        Dim szDBReg = nDBRegXX.ToString("X2")
        ' The field stays False after this call until something else sets it. That also sends
        ' ShowDisassemblyRenderEndWindow down its 24-bit path.
        m_b6502SourceMode = False

        Try

            ' reset the debugging window save
            m_szBuffer.Length = 0

            Dim nMaxAddress As Integer

            If m_b6502SourceMode = True Then
                nMaxAddress = 65535
            Else
                nMaxAddress = 16777215
            End If

            Do
                szOpCode = m_byBuffer(nInstAddress).ToString("X2")
                tInstDet = GetInstructionDetails(m_byBuffer(nInstAddress))

                szTracePrefix = ""

                If m_b6502SourceMode = True Then

                    ' we are displaying a 6502 code window
                    Select Case tInstDet.nAddrMode

                        Case NT.imm_var
                            ' lda #$31

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " #$" & szInstArg1
                            End If

                        Case NT.zp
                            ' sta $31

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1
                            End If

                        Case NT.zpx
                            ' sty $23,X

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1 & ",X"
                            End If


                        Case NT.abs
                            ' stx $0010

                            ' we have Op and 2 Args
                            ' must reverse order of hi/lo
                            If nInstAddress < 65534 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 2).ToString("X2")
                                szInstArg2 = m_byBuffer(nInstAddress + 1).ToString("X2")

                                ' see if we can replace the address with a Code Label
                                szHardwareLabel = szInstArg1 & szInstArg2
                                If IsArgLabel(szHardwareLabel) = True Then
                                    szCode = tInstDet.szInst & " " & szHardwareLabel
                                Else
                                    szCode = tInstDet.szInst & " $" & szInstArg1 & szInstArg2
                                End If

                            End If

                        Case NT.absx
                            ' sty $4005,X

                            ' we have Op and 2 Args
                            ' must reverse order of hi/lo
                            If nInstAddress < 65534 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 2).ToString("X2")
                                szInstArg2 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1 & szInstArg2 & ",X"
                            End If

                        Case NT.absy
                            ' lda $6704, Y

                            ' we have Op and 2 Args
                            If nInstAddress < 65534 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 2).ToString("X2")
                                szInstArg2 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1 & szInstArg2 & ",Y"
                            End If

                        Case NT.izx
                            ' sta ($70,X)

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " ($" & szInstArg1 & ",X)"
                            End If

                        Case NT.izy
                            ' sta ($86),Y

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " ($" & szInstArg1 & "),Y"
                            End If

                        Case NT.acc
                            ' lsr a

                            ' we have Op only
                            szCode = tInstDet.szInst

                        Case NT.rel
                            ' bne 4800

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                ' branch valid labels are only $100 of range (one page) so we can use 1-byte offset
                                ' we need to take into account that we 2 bytes minimum for a branch instruction
                                ' and will add 2 to reflect that
                                '  BPL - 10 Post Relocate
                                '  A000   10 FE      BPL  $A000
                                '  BPL - 7F Pre Relocate
                                '  A100   10 81      BPL  $A183
                                ' selection logic
                                If m_byBuffer(nInstAddress + 1) < 128 Then
                                    ' a positive branch
                                    nAddress16 = (m_byBuffer(nInstAddress + 1) + nAddress + 2)
                                    szInstArg1 = nAddress16.ToString("X4")
                                Else
                                    ' byte is negative
                                    ' the algorithm for calculating the negative address difference 
                                    ' is to subtract the difference between the actual offset
                                    ' and the maximum negative 8-bit offset 
                                    ' FE - (FE - 80) = 80 
                                    nAddress16 = (nAddress - (254 - m_byBuffer(nInstAddress + 1)))
                                    szInstArg1 = nAddress16.ToString("X4")
                                End If

                                If IsArgLabel(szInstArg1) = True Then
                                    szCode = tInstDet.szInst & " " & szInstArg1
                                Else
                                    szCode = tInstDet.szInst & " $" & szInstArg1
                                End If

                            End If

                        Case NT.impl16
                            ' brk

                            ' we have Op only
                            szCode = tInstDet.szInst

                        Case NT.ind
                            ' jmp ($6700)

                            ' we have Op and 2 Args
                            ' must reverse order of hi/lo
                            If nInstAddress < 65534 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 2).ToString("X2")
                                szInstArg2 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " ($" & szInstArg1 & szInstArg2 & ")"
                            End If

                        Case NT.zpy
                            ' stx $40,Y

                            ' we have Op and 1 arg
                            If nInstAddress < 65535 Then
                                szInstArg1 = m_byBuffer(nInstAddress + 1).ToString("X2")
                                szCode = tInstDet.szInst & " $" & szInstArg1 & ",Y"
                            End If

                        Case Else
                            ' default to something so we don't night-mare on the rendering
                            szCode = tInstDet.szInst

                    End Select

                    ' update the instruction iterator by the args
                    Select Case tInstDet.nArgs

                        Case 0
                            szArg1 = "  "
                            szArg2 = "  "


                        Case 1
                            If nInstAddress < 65535 Then
                                nInstAddress += 1
                                nPreIndex += 1

                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")
                                If szArg1.Length = 1 Then szArg1 = "0" & szArg1
                                szArg2 = "  "

                            End If

                        Case 2
                            If nInstAddress < 65534 Then
                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")

                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg2 = m_byBuffer(nInstAddress).ToString("X2")

                            End If

                    End Select

                Else

                    ' The operand columns are reset before each decode, so a short instruction
                    ' never shows bytes left over from the previous line.
                    szArg1 = "  "
                    szArg2 = "  "
                    szArg3 = "  "

                    ' CBM Prg Studio 65816 source rendering
                    szTracePrefix = Render65816Line(szArg1, szArg2, szArg3, szCode, tInstDet, nInstAddress, nAddress)

                    ' Operand bytes are read only while they stay inside the current data bank.
                    nBankLimit = (DBReg << 16) + 65535

                    Select Case tInstDet.nArgs

                        Case 0
                            szArg1 = "  "
                            szArg2 = "  "
                            szArg3 = "  "

                        Case 1
                            ' Here a one-byte operand is read only when it lies below the bank
                            ' limit, so the last byte of the bank is never read as an operand.
                            If nInstAddress < nBankLimit - 1 Then
                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")
                                If szArg1.Length = 1 Then szArg1 = "0" & szArg1
                                szArg2 = "  "

                            End If
                        Case 2
                            ' A two-byte operand needs nInstAddress + 2 to stay below the bank
                            ' limit.
                            If nInstAddress < nBankLimit - 2 Then
                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")

                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg2 = m_byBuffer(nInstAddress).ToString("X2")

                            End If
                        Case 3
                            ' A three-byte operand needs nInstAddress + 3 to stay below the bank
                            ' limit.
                            If nInstAddress < nBankLimit - 3 Then
                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg1 = m_byBuffer(nInstAddress).ToString("X2")

                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg2 = m_byBuffer(nInstAddress).ToString("X2")

                                nInstAddress += 1
                                nPreIndex += 1
                                ' set the arg accordingly
                                szArg3 = m_byBuffer(nInstAddress).ToString("X2")

                            End If
                    End Select
                End If

                ' create the line
                nAddress16 = nAddress And 65535
                szAddress = (nAddress16).ToString("X4").PadRight(4, "0")

                szLabelName = "               "

                ' UPDATE/APPEND THE LABEL DATA PORTION OF THE RENDER LINE IF EXISTS
                ' find the label if it exists
                For Each LabelData As cLabel In m_cLabels

                    ' The label address is compared with the full 24-bit nAddress, bank included.
                    If nAddress = LabelData.GetAddress Then

                        szLabelName = LabelData.GetLabel.PadRight(LABEL_PAD, " ")

                        Exit For
                    End If
                Next

                szDebugStart = String.Format("{0} {1}{2} {3} {4} {5} {6} {7}", szAddress, szTracePrefix, szOpCode, szArg1, szArg2, szArg3, szLabelName, szCode)

                If nPreInstCount <> 22 Then
                    m_szBuffer.AppendLine(szDebugStart)
                Else
                    m_szBuffer.Append(szDebugStart)
                End If

                ' nArgs may have been set by the immediate-width logic, so this step uses the real
                ' instruction length, e.g. 3 for LDX #$3100 in 16-bit index mode.
                nSingleLineOffset = (tInstDet.nArgs + 1)
                nAddress += nSingleLineOffset

                nInstAddress = nAddress
                nPreIndex += 1
                nPreInstCount += 1

            Loop While nPreInstCount <= 22 And nAddress <= nMaxAddress


        Catch ex As Exception
            ' m_szDebugWinSave is left as it was, so the caller gets the last complete window.
            Trace.WriteLine(ex.ToString)
            Return m_szDebugWinSave
        End Try

        ' The window is saved only after a full pass, for use as the fallback on a later
        ' exception.
        m_szDebugWinSave = m_szBuffer.ToString

        Return m_szDebugWinSave

    End Function

End Class
