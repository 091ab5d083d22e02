Partial Public Class c6510CPU
#Region " Declarations "

#End Region

    ''' <summary>
    ''' Only documented opcodes are listed; anything else disassembles as "???". The size column
    ''' must agree with the addressing mode: RenderLine reads operands by mode but advances by size,
    ''' so a mismatch shifts every following line. Calling this again replaces the whole table.
    ''' </summary>
    Public Sub CreateInstructionList()
        cInsts = New Collection
        ' <INSTRUCTION> <VALUE> <SIZE IN BYTES> <ADDR MODE> <NUM CYCLES>
        cInsts.Add(New cInstruction("ADC", &H69, 2, AddressModes._IMM, 1)) ' ADC Immediate
        cInsts.Add(New cInstruction("ADC", &H65, 2, AddressModes._Z, 1)) ' ADC Zero Page
        cInsts.Add(New cInstruction("ADC", &H75, 2, AddressModes._ZX, 1)) ' ADC Zero Page, X
        cInsts.Add(New cInstruction("ADC", &H6D, 3, AddressModes._AB, 1)) ' ADC Absolute
        cInsts.Add(New cInstruction("ADC", &H7D, 3, AddressModes._ABX, 1)) ' ADC Absolute, X
        cInsts.Add(New cInstruction("ADC", &H79, 3, AddressModes._ABY, 1)) ' ADC Absolute, Y
        cInsts.Add(New cInstruction("ADC", &H61, 2, AddressModes._IZX, 1)) ' ADC Indexed = indirect
        cInsts.Add(New cInstruction("ADC", &H71, 2, AddressModes._IZY, 1)) ' ADC Indexed = indirect
        cInsts.Add(New cInstruction("AND", &H29, 2, AddressModes._IMM, 1)) ' AND Immediate
        cInsts.Add(New cInstruction("AND", &H25, 2, AddressModes._Z, 1)) ' AND Zero Page
        cInsts.Add(New cInstruction("AND", &H35, 2, AddressModes._ZX, 1)) ' AND Zero Page, X
        cInsts.Add(New cInstruction("AND", &H2D, 3, AddressModes._AB, 1)) ' AND Absolute
        cInsts.Add(New cInstruction("AND", &H3D, 3, AddressModes._ABX, 1)) ' AND Absolute, X
        cInsts.Add(New cInstruction("AND", &H39, 3, AddressModes._ABY, 1)) ' AND Absolute, Y
        cInsts.Add(New cInstruction("AND", &H21, 2, AddressModes._IZX, 1)) ' AND Indexed = indirect
        cInsts.Add(New cInstruction("AND", &H31, 2, AddressModes._IZY, 1)) ' AND Indexed = indirect
        cInsts.Add(New cInstruction("ASL", &HA, 1, AddressModes._ACC, 1)) ' ASL Accumulator
        cInsts.Add(New cInstruction("ASL", &H6, 2, AddressModes._Z, 1)) ' ASL Zero Page
        cInsts.Add(New cInstruction("ASL", &H16, 2, AddressModes._ZX, 1)) ' ASL Zero Page, X
        cInsts.Add(New cInstruction("ASL", &HE, 3, AddressModes._AB, 1)) ' ASL Absolute
        cInsts.Add(New cInstruction("ASL", &H1E, 3, AddressModes._ABX, 1)) ' ASL Absolute, X
        cInsts.Add(New cInstruction("BCC", &H90, 2, AddressModes._REL, 1)) ' BCC Relative
        cInsts.Add(New cInstruction("BCS", &HB0, 2, AddressModes._REL, 1)) ' BCS Relative
        cInsts.Add(New cInstruction("BEQ", &HF0, 2, AddressModes._REL, 1)) ' BEQ Relative
        cInsts.Add(New cInstruction("BIT", &H24, 2, AddressModes._Z, 1)) ' BIT Zero Page
        cInsts.Add(New cInstruction("BIT", &H2C, 3, AddressModes._AB, 1)) ' BIT Absolute
        cInsts.Add(New cInstruction("BMI", &H30, 2, AddressModes._REL, 1)) ' BMI Relative
        cInsts.Add(New cInstruction("BNE", &HD0, 2, AddressModes._REL, 1)) ' BNE Relative
        cInsts.Add(New cInstruction("BPL", &H10, 2, AddressModes._REL, 1)) ' BPL Relative
        cInsts.Add(New cInstruction("BRK", &H0, 1, AddressModes._IMP, 1)) ' BRK Implicit
        cInsts.Add(New cInstruction("BVC", &H50, 2, AddressModes._REL, 1)) ' BVC Relative
        cInsts.Add(New cInstruction("BVS", &H70, 2, AddressModes._REL, 1)) ' BVS Relative
        cInsts.Add(New cInstruction("CLC", &H18, 1, AddressModes._IMP, 1)) ' CLC Implicit
        cInsts.Add(New cInstruction("CLD", &HD8, 1, AddressModes._IMP, 1)) ' CLD Implicit
        cInsts.Add(New cInstruction("CLI", &H58, 1, AddressModes._IMP, 1)) ' CLI Implicit
        cInsts.Add(New cInstruction("CLV", &HB8, 1, AddressModes._IMP, 1)) ' CLV Implicit
        cInsts.Add(New cInstruction("CMP", &HC9, 2, AddressModes._IMM, 1)) ' CMP Immediate
        cInsts.Add(New cInstruction("CMP", &HC5, 2, AddressModes._Z, 1)) ' CMP Zero Page
        cInsts.Add(New cInstruction("CMP", &HD5, 2, AddressModes._ZX, 1)) ' CMP Zero Page, X
        cInsts.Add(New cInstruction("CMP", &HCD, 3, AddressModes._AB, 1)) ' CMP Absolute
        cInsts.Add(New cInstruction("CMP", &HDD, 3, AddressModes._ABX, 1)) ' CMP Absolute, X
        cInsts.Add(New cInstruction("CMP", &HD9, 3, AddressModes._ABY, 1)) ' CMP Absolute, Y
        cInsts.Add(New cInstruction("CMP", &HC1, 2, AddressModes._IZX, 1)) ' CMP Indexed = indirect
        cInsts.Add(New cInstruction("CMP", &HD1, 2, AddressModes._IZY, 1)) ' CMP Indexed = indirect
        cInsts.Add(New cInstruction("CPX", &HE0, 2, AddressModes._IMM, 1)) ' CPX Immediate
        cInsts.Add(New cInstruction("CPX", &HE4, 2, AddressModes._Z, 1)) ' CPX Zero Page
        cInsts.Add(New cInstruction("CPX", &HEC, 3, AddressModes._AB, 1)) ' CPX Absolute
        cInsts.Add(New cInstruction("CPY", &HC0, 2, AddressModes._IMM, 1)) ' CPY Immediate
        cInsts.Add(New cInstruction("CPY", &HC4, 2, AddressModes._Z, 1)) ' CPY Zero Page
        cInsts.Add(New cInstruction("CPY", &HCC, 3, AddressModes._AB, 1)) ' CPY Absolute
        cInsts.Add(New cInstruction("DEC", &HC6, 2, AddressModes._Z, 1)) ' DEC Zero Page
        cInsts.Add(New cInstruction("DEC", &HD6, 2, AddressModes._ZX, 1)) ' DEC Zero Page, X
        cInsts.Add(New cInstruction("DEC", &HCE, 3, AddressModes._AB, 1)) ' DEC Absolute
        cInsts.Add(New cInstruction("DEC", &HDE, 3, AddressModes._ABX, 1)) ' DEC Absolute, X
        cInsts.Add(New cInstruction("DEX", &HCA, 1, AddressModes._IMP, 1)) ' DEX Implicit
        cInsts.Add(New cInstruction("DEY", &H88, 1, AddressModes._IMP, 1)) ' DEY Implicit
        cInsts.Add(New cInstruction("EOR", &H49, 2, AddressModes._IMM, 1)) ' EOR Immediate
        cInsts.Add(New cInstruction("EOR", &H45, 2, AddressModes._Z, 1)) ' EOR Zero Page
        cInsts.Add(New cInstruction("EOR", &H55, 2, AddressModes._ZX, 1)) ' EOR Zero Page, X
        cInsts.Add(New cInstruction("EOR", &H4D, 3, AddressModes._AB, 1)) ' EOR Absolute
        cInsts.Add(New cInstruction("EOR", &H5D, 3, AddressModes._ABX, 1)) ' EOR Absolute, X
        cInsts.Add(New cInstruction("EOR", &H59, 3, AddressModes._ABY, 1)) ' EOR Absolute, Y
        cInsts.Add(New cInstruction("EOR", &H41, 2, AddressModes._IZX, 1)) ' EOR Indexed = indirect
        cInsts.Add(New cInstruction("EOR", &H51, 2, AddressModes._IZY, 1)) ' EOR Indexed = indirect
        cInsts.Add(New cInstruction("INC", &HE6, 2, AddressModes._Z, 1)) ' INC Zero Page
        cInsts.Add(New cInstruction("INC", &HF6, 2, AddressModes._ZX, 1)) ' INC Zero Page, X
        cInsts.Add(New cInstruction("INC", &HEE, 3, AddressModes._AB, 1)) ' INC Absolute
        cInsts.Add(New cInstruction("INC", &HFE, 3, AddressModes._ABX, 1)) ' INC Absolute, X
        cInsts.Add(New cInstruction("INX", &HE8, 1, AddressModes._IMP, 1)) ' INX Implicit
        cInsts.Add(New cInstruction("INY", &HC8, 1, AddressModes._IMP, 1)) ' INY Implicit
        cInsts.Add(New cInstruction("JMP", &H4C, 3, AddressModes._AB, 1)) ' JMP Absolute
        cInsts.Add(New cInstruction("JMP", &H6C, 3, AddressModes._IND, 1)) ' JMP Indirect
        cInsts.Add(New cInstruction("JSR", &H20, 3, AddressModes._AB, 1)) ' JSR Absolute
        cInsts.Add(New cInstruction("LDA", &HA9, 2, AddressModes._IMM, 1)) ' LDA Immediate
        cInsts.Add(New cInstruction("LDA", &HA5, 2, AddressModes._Z, 1)) ' LDA Zero Page
        cInsts.Add(New cInstruction("LDA", &HB5, 2, AddressModes._ZX, 1)) ' LDA Zero Page, X
        cInsts.Add(New cInstruction("LDA", &HAD, 3, AddressModes._AB, 1)) ' LDA Absolute
        cInsts.Add(New cInstruction("LDA", &HBD, 3, AddressModes._ABX, 1)) ' LDA Absolute, X
        cInsts.Add(New cInstruction("LDA", &HB9, 3, AddressModes._ABY, 1)) ' LDA Absolute, Y
        cInsts.Add(New cInstruction("LDA", &HA1, 2, AddressModes._IZX, 1)) ' LDA Indexed = indirect
        cInsts.Add(New cInstruction("LDA", &HB1, 2, AddressModes._IZY, 1)) ' LDA Indexed = indirect, Y
        cInsts.Add(New cInstruction("LDX", &HA2, 2, AddressModes._IMM, 1)) ' LDX Immediate
        cInsts.Add(New cInstruction("LDX", &HA6, 2, AddressModes._Z, 1)) ' LDX Zero Page
        cInsts.Add(New cInstruction("LDX", &HB6, 2, AddressModes._ZY, 1)) ' LDX Zero Page, Y
        cInsts.Add(New cInstruction("LDX", &HAE, 3, AddressModes._AB, 1)) ' LDX Absolute
        cInsts.Add(New cInstruction("LDX", &HBE, 3, AddressModes._ABY, 1)) ' LDX Absolute, Y
        cInsts.Add(New cInstruction("LDY", &HA0, 2, AddressModes._IMM, 1)) ' LDY Immediate
        cInsts.Add(New cInstruction("LDY", &HA4, 2, AddressModes._Z, 1)) ' LDY Zero Page
        cInsts.Add(New cInstruction("LDY", &HB4, 2, AddressModes._ZX, 1)) ' LDY Zero Page, X
        cInsts.Add(New cInstruction("LDY", &HAC, 3, AddressModes._AB, 1)) ' LDY Absolute
        cInsts.Add(New cInstruction("LDY", &HBC, 3, AddressModes._ABX, 1)) ' LDY Absolute, X
        cInsts.Add(New cInstruction("LSR", &H4A, 1, AddressModes._ACC, 1)) ' LSR Accumulator
        cInsts.Add(New cInstruction("LSR", &H46, 2, AddressModes._Z, 1)) ' LSR Zero Page
        cInsts.Add(New cInstruction("LSR", &H56, 2, AddressModes._ZX, 1)) ' LSR Zero Page, X
        cInsts.Add(New cInstruction("LSR", &H4E, 3, AddressModes._AB, 1)) ' LSR Absolute
        cInsts.Add(New cInstruction("LSR", &H5E, 3, AddressModes._ABX, 1)) ' LSR Absolute, X
        cInsts.Add(New cInstruction("NOP", &HEA, 1, AddressModes._IMP, 2)) ' NOP Implicit - two cycles
        cInsts.Add(New cInstruction("ORA", &H9, 2, AddressModes._IMM, 1)) ' ORA Immediate
        cInsts.Add(New cInstruction("ORA", &H5, 2, AddressModes._Z, 1)) ' ORA Zero Page
        cInsts.Add(New cInstruction("ORA", &H15, 2, AddressModes._ZX, 1)) ' ORA Zero Page, X
        cInsts.Add(New cInstruction("ORA", &HD, 3, AddressModes._AB, 1)) ' ORA Absolute
        cInsts.Add(New cInstruction("ORA", &H1D, 3, AddressModes._ABX, 1)) ' ORA Absolute, X
        cInsts.Add(New cInstruction("ORA", &H19, 3, AddressModes._ABY, 1)) ' ORA Absolute, Y
        cInsts.Add(New cInstruction("ORA", &H1, 2, AddressModes._IZX, 1)) ' ORA Indexed = indirect
        cInsts.Add(New cInstruction("ORA", &H11, 2, AddressModes._IZY, 1)) ' ORA Indexed = indirect
        cInsts.Add(New cInstruction("PHA", &H48, 1, AddressModes._IMP, 1)) ' PHA Implicit
        cInsts.Add(New cInstruction("PHP", &H8, 1, AddressModes._IMP, 1)) ' PHP Implicit
        cInsts.Add(New cInstruction("PLA", &H68, 1, AddressModes._IMP, 1)) ' PLA Implicit
        cInsts.Add(New cInstruction("PLP", &H28, 1, AddressModes._IMP, 1)) ' PLP Implicit
        cInsts.Add(New cInstruction("ROL", &H2A, 1, AddressModes._ACC, 1)) ' ROL Accumulator
        cInsts.Add(New cInstruction("ROL", &H26, 2, AddressModes._Z, 1)) ' ROL Zero Page
        cInsts.Add(New cInstruction("ROL", &H36, 2, AddressModes._ZX, 1)) ' ROL Zero Page, X
        cInsts.Add(New cInstruction("ROL", &H2E, 3, AddressModes._AB, 1)) ' ROL Absolute
        cInsts.Add(New cInstruction("ROL", &H3E, 3, AddressModes._ABX, 1)) ' ROL Absolute, X
        cInsts.Add(New cInstruction("ROR", &H6A, 1, AddressModes._ACC, 1)) ' ROR Accumulator
        cInsts.Add(New cInstruction("ROR", &H66, 2, AddressModes._Z, 1)) ' ROR Zero Page
        cInsts.Add(New cInstruction("ROR", &H76, 2, AddressModes._ZX, 1)) ' ROR Zero Page, X
        cInsts.Add(New cInstruction("ROR", &H6E, 3, AddressModes._AB, 1)) ' ROR Absolute
        cInsts.Add(New cInstruction("ROR", &H7E, 3, AddressModes._ABX, 1)) ' ROR Absolute, X
        cInsts.Add(New cInstruction("RTI", &H40, 1, AddressModes._IMP, 1)) ' RTI Implicit
        cInsts.Add(New cInstruction("RTS", &H60, 1, AddressModes._IMP, 1)) ' RTS Implicit
        cInsts.Add(New cInstruction("SBC", &HE9, 2, AddressModes._IMM, 1)) ' SBC Immediate
        cInsts.Add(New cInstruction("SBC", &HE5, 2, AddressModes._Z, 1)) ' SBC Zero Page
        cInsts.Add(New cInstruction("SBC", &HF5, 2, AddressModes._ZX, 1)) ' SBC Zero Page, X
        cInsts.Add(New cInstruction("SBC", &HED, 3, AddressModes._AB, 1)) ' SBC Absolute
        cInsts.Add(New cInstruction("SBC", &HFD, 3, AddressModes._ABX, 1)) ' SBC Absolute, X
        cInsts.Add(New cInstruction("SBC", &HF9, 3, AddressModes._ABY, 1)) ' SBC Absolute, Y
        cInsts.Add(New cInstruction("SBC", &HE1, 2, AddressModes._IZX, 1)) ' SBC Indexed = indirect
        cInsts.Add(New cInstruction("SBC", &HF1, 2, AddressModes._IZY, 1)) ' SBC Indexed = indirect
        cInsts.Add(New cInstruction("SEC", &H38, 1, AddressModes._IMP, 1)) ' SEC Implicit
        cInsts.Add(New cInstruction("SED", &HF8, 1, AddressModes._IMP, 1)) ' SED Implicit
        cInsts.Add(New cInstruction("SEI", &H78, 1, AddressModes._IMP, 1)) ' SEI Implicit
        cInsts.Add(New cInstruction("STA", &H85, 2, AddressModes._Z, 1)) ' STA Zero Page
        cInsts.Add(New cInstruction("STA", &H95, 2, AddressModes._ZX, 1)) ' STA Zero Page, X
        cInsts.Add(New cInstruction("STA", &H8D, 3, AddressModes._AB, 1)) ' STA Absolute
        cInsts.Add(New cInstruction("STA", &H9D, 3, AddressModes._ABX, 1)) ' STA Absolute, X
        cInsts.Add(New cInstruction("STA", &H99, 3, AddressModes._ABY, 1)) ' STA Absolute, Y
        cInsts.Add(New cInstruction("STA", &H81, 2, AddressModes._IZX, 1)) ' STA Indexed = indirect
        cInsts.Add(New cInstruction("STA", &H91, 2, AddressModes._IZY, 1)) ' STA Indexed = indirect
        cInsts.Add(New cInstruction("STX", &H86, 2, AddressModes._Z, 1)) ' STX Zero Page
        cInsts.Add(New cInstruction("STX", &H96, 2, AddressModes._ZY, 1)) ' STX Zero Page, Y
        cInsts.Add(New cInstruction("STX", &H8E, 3, AddressModes._AB, 1)) ' STX Absolute
        cInsts.Add(New cInstruction("STY", &H84, 2, AddressModes._Z, 1)) ' STY Zero Page
        cInsts.Add(New cInstruction("STY", &H94, 2, AddressModes._ZX, 1)) ' STY Zero Page, X
        cInsts.Add(New cInstruction("STY", &H8C, 3, AddressModes._AB, 1)) ' STY Absolute
        cInsts.Add(New cInstruction("TAX", &HAA, 1, AddressModes._IMP, 1)) ' TAX Implicit
        cInsts.Add(New cInstruction("TAY", &HA8, 1, AddressModes._IMP, 1)) ' TAY Implicit
        cInsts.Add(New cInstruction("TSX", &HBA, 1, AddressModes._IMP, 1)) ' TSX Implicit
        cInsts.Add(New cInstruction("TXA", &H8A, 1, AddressModes._IMP, 1)) ' TXA Implicit
        cInsts.Add(New cInstruction("TXS", &H9A, 1, AddressModes._IMP, 1)) ' TXS Implicit
        cInsts.Add(New cInstruction("TYA", &H98, 1, AddressModes._IMP, 1)) ' TYA Implicit

    End Sub

    ''' <summary>
    ''' Reads two bytes from the stack page at $100 + SP + 1 and $100 + SP + 2; the offsets are not
    ''' wrapped within the page, so an SP of $FE or $FF reads above $1FF.
    ''' </summary>
    Public Function CurrentReturnAddress() As Integer

        Dim nRAddr As Integer

        Dim byAddrLo As Byte
        Dim byAddrHi As Byte

        Dim nSPBase As Integer

        ' This gets the current return address on the stack.
        ' This is useful for displaying in a trace window.
        ' It's displaying the next byte for some reason,
        ' Seems like either:
        ' (Probably) not decrementing PC 2 bytes when hitting a BP
        ' After a certain point of rendering the PRG buffer to strings
        ' Seems the first one, as when I break, the address on the stack that I'm breaking on is
        ' 2 bytes prior and that's where the block of memory ends

        ' current stack value
        nSPBase = m_SPReg + 2

        byAddrHi = m_byBuffer(&H100 + nSPBase)

        nSPBase -= 1

        byAddrLo = m_byBuffer(&H100 + nSPBase)

        nRAddr = (byAddrHi * 256) + byAddrLo

        Return nRAddr

    End Function


    Public Function CurrentReturnAddressAsString() As String

        Dim nRAddr As Integer

        Dim byAddrLo As Byte
        Dim byAddrHi As Byte

        Dim nSPBase As Integer

        ' This gets the current return address on the stack.
        ' This is useful for displaying in a trace window.
        ' It's displaying the next byte for some reason,
        ' Seems like either:
        ' (Probably) not decrementing PC 2 bytes when hitting a BP
        ' After a certain point of rendering the PRG buffer to strings
        ' Seems the first one, as when I break, the address on the stack that I'm breaking on is
        ' 2 bytes prior and that's where the block of memory ends

        ' current stack value
        nSPBase = m_SPReg + 2

        byAddrHi = m_byBuffer(&H100 + nSPBase)

        nSPBase -= 1

        byAddrLo = m_byBuffer(&H100 + nSPBase)

        ' JSR pushes the address of its own last byte, high byte first, so the low byte sits at
        ' SP+1 and the high byte at SP+2, and adding 1 gives the instruction after the call. For
        ' example, a JSR at $C000 leaves $C002 on the stack and this returns "C003".
        nRAddr = (byAddrHi * 256) + byAddrLo + 1

        Return nRAddr.ToString("X4")

    End Function

    ''' <summary>
    ''' Linear search; the first table entry with the opcode wins. An opcode not in the table yields
    ''' "???", mode -1 and no operand bytes, so RenderLine shows it as a one-byte instruction.
    ''' cInsts must have been filled by CreateInstructionList, since For Each over Nothing throws.
    ''' </summary>
    Private Function GetInstructionDetails(ByVal nOpCode As Integer) As Constants.tInst

        Dim tInstDet As Constants.tInst

        tInstDet.szInst = "???"
        tInstDet.nAddrMode = -1
        tInstDet.nArgs = 0

        For Each cInst As cInstruction In cInsts

            Select Case cInst.GetOpCode

                Case nOpCode

                    tInstDet.szInst = cInst.GetMnemonic
                    tInstDet.nAddrMode = cInst.GetAddrMode
                    ' The table stores total size, opcode included; nArgs counts only operand
                    ' bytes, e.g. size 3 for absolute gives 2.
                    tInstDet.nArgs = cInst.GetNumBytes - 1
                    Return tInstDet

            End Select

        Next

        Return tInstDet

    End Function

    ''' <summary>
    ''' Checks enabled breakpoints in collection order and stops at the first whose condition holds;
    ''' returns False when none do or the collection is empty.
    ''' </summary>
    Private Function EvaluateBreakpoints() As Boolean

        Dim bHit As Boolean
        Dim nSourceVal As Integer
        Dim nBPVal As Integer

        bHit = False

        Dim i As Integer
        ' Collection positions start at 1; i tracks the position of oBP so a one-shot breakpoint
        ' can be removed by index.
        i = 1

        For Each oBP As cBreakpoint In m_cBreakPoints

            If oBP.bEnabled Then

                Select Case oBP.eSource

                    Case cBreakpoint.BreakPointSource.BPAcc
                        nSourceVal = m_AReg

                    Case cBreakpoint.BreakPointSource.BPMem
                        ' nSourceVal is a memory address here and must be a valid index into
                        ' m_byBuffer; the comparison is against the byte stored there, 0-255.
                        nSourceVal = oBP.nSourceVal
                        nSourceVal = m_byBuffer(nSourceVal)

                    Case cBreakpoint.BreakPointSource.BPPC
                        nSourceVal = m_PCReg

                    Case cBreakpoint.BreakPointSource.BPXReg
                        nSourceVal = m_XReg

                    Case cBreakpoint.BreakPointSource.BPYReg
                        nSourceVal = m_YReg

                    Case cBreakpoint.BreakPointSource.BPCycle
                        nSourceVal = m_CycleCount

                End Select

                ' Set the value from the BP that we want to check against
                nBPVal = oBP.nValue

                ' Registers and memory give 0-255, the PC up to 65535, cycles an open count;
                ' nValue is compared as a plain Integer with no masking.
                Select Case oBP.eType

                    Case cBreakpoint.BreakPointType.LessThan
                        bHit = (nSourceVal < nBPVal)

                    Case cBreakpoint.BreakPointType.LessThanOrEqualTo
                        bHit = (nSourceVal <= nBPVal)

                    Case cBreakpoint.BreakPointType.EqualTo
                        bHit = (nSourceVal = nBPVal)

                    Case cBreakpoint.BreakPointType.NotEqualTo
                        bHit = Not (nSourceVal = nBPVal)

                    Case cBreakpoint.BreakPointType.GreaterThanOrEqualTo
                        bHit = (nSourceVal >= nBPVal)

                    Case cBreakpoint.BreakPointType.GreaterThan
                        bHit = (nSourceVal > nBPVal)

                End Select

            End If

            ' bHit is never True on arrival at a later breakpoint, since a True exits the loop, so
            ' a disabled breakpoint, which leaves bHit untouched, cannot report a hit.
            If bHit Then

                ' The removal happens while the For Each is active; the Exit For that follows
                ' means the enumerator is never advanced after it.
                If oBP.bOneShot Then

                    ' If this is a one shot breakpoint, remove it from the list
                    m_cBreakPoints.Remove(i)

                End If

                ' As soon as one BP is hit, skip processing the rest
                Exit For

            End If

            ' Increment our collection index
            i += 1

        Next

        Return bHit

    End Function

    Private Function GetActiveText(ByVal oFCTB As FastColoredTextBoxNS.FastColoredTextBox) As String()

        ' Get the active options from the given FCTB control
        Dim oRange As New FastColoredTextBoxNS.Range(oFCTB)

        oRange.SelectAll()

        ' vbCrLf is passed where a Char is expected, so only its first character, CR, splits the
        ' text; the LF left at the start of each following piece is why the Replace calls below
        ' are needed.
        Dim szTmp() As String = oRange.Text.Split(vbCrLf)

        ' The array holds exactly LinesCount entries, so the split must not yield more pieces than
        ' the control reports lines.
        Dim szLines(oFCTB.LinesCount - 1) As String

        Dim nLine As Integer = 0

        For Each szStr As String In szTmp

            ' Clean up
            szStr = szStr.Replace(vbCr, "")
            szStr = szStr.Replace(vbLf, "")

            szLines(nLine) = szStr

            nLine += 1

        Next

        Return szLines

    End Function

    ''' <summary>
    ''' Formats one line for the instruction at nByteIndex and sets nByteAdjust to its length in
    ''' bytes (1 for an unknown opcode), which the caller adds to reach the next instruction. The
    ''' line must begin with the four-digit hex address, since RenderDebugWindow finds its target by
    ''' that prefix.
    ''' </summary>
    Private Function RenderLine(ByVal nByteIndex As Integer, ByRef nByteAdjust As Integer) As String

        Dim szLabel As String = ""
        Dim szByte1 As String = "BD"
        Dim szByte2 As String = "  "
        Dim szByte3 As String = "  "
        Dim szInst As String = "???"
        Dim szAddrAsStr As String
        Dim szByte As String
        Dim szCurrPC As String
        Dim szArg As String = ""
        Dim tInstDet As Constants.tInst

        ' Render the byte
        szByte1 = m_byBuffer(nByteIndex).ToString("X2")

        ' Get the instruction set of the given byte
        tInstDet = GetInstructionDetails(m_byBuffer(nByteIndex))

        ' write out the asm for it
        Select Case tInstDet.nAddrMode

            Case AddressModes._IMM
                ' #
                If (nByteIndex < &HFFFF) Then
                    szAddrAsStr = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szInst = tInstDet.szInst + " #$" + szAddrAsStr
                End If


            Case AddressModes._Z
                ' $ - 8 bits
                If (nByteIndex < &HFFFF) Then
                    szAddrAsStr = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szInst = tInstDet.szInst + " $" + szAddrAsStr
                End If


            Case AddressModes._ZX
                ' $,X
                If (nByteIndex < &HFFFF) Then
                    szAddrAsStr = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szInst = tInstDet.szInst + " $" + szAddrAsStr + ",X"
                End If


            Case AddressModes._AB
                ' 2 byte address
                If (nByteIndex < &HFFFE) Then
                    ' Operands are little-endian: the byte after the opcode is the low half, so
                    ' bytes 20 D2 FF render as $FFD2.
                    szAddrAsStr = m_byBuffer(nByteIndex + 2).ToString("X2")
                    szByte = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szArg = szAddrAsStr + szByte
                    ' Only absolute and relative operands are checked against labels; when
                    ' IsArgLabel accepts the hex text, the operand is written without its $
                    ' prefix.
                    If IsArgLabel(szArg) Then
                        szInst = tInstDet.szInst + " " + szArg
                    Else
                        szInst = tInstDet.szInst + " $" + szAddrAsStr + szByte
                    End If

                End If


            Case AddressModes._ABX
                If (nByteIndex < &HFFFE) Then
                    szAddrAsStr = m_byBuffer(nByteIndex + 2).ToString("X2")
                    szByte = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szInst = tInstDet.szInst + " $" + szAddrAsStr + szByte + ",X"
                End If

            Case AddressModes._ABY
                If (nByteIndex < &HFFFE) Then
                    szAddrAsStr = m_byBuffer(nByteIndex + 2).ToString("X2")
                    szByte = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szInst = tInstDet.szInst + " $" + szAddrAsStr + szByte + ",Y"
                End If

            Case AddressModes._IZX
                ' ($,X)
                If (nByteIndex < &HFFFF) Then
                    szAddrAsStr = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szInst = tInstDet.szInst + " ($" + szAddrAsStr + ",X)"
                End If

            Case AddressModes._IZY
                ' ($),Y
                If (nByteIndex < &HFFFF) Then
                    szAddrAsStr = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szInst = tInstDet.szInst + " ($" + szAddrAsStr + "),Y"
                End If


            Case AddressModes._ACC
                ' Accumulator
                szInst = tInstDet.szInst

            Case AddressModes._REL
                Dim nDest As Integer

                If (nByteIndex < &HFFFF) Then
                    ' The operand is a signed offset counted from the address after the two-byte
                    ' branch. For bytes $80 and up the formula equals nByteIndex + 2 + (byte -
                    ' 256); for example $FE gives nByteIndex itself, a branch to its own opcode,
                    ' and $80 gives nByteIndex - 126.
                    If Not (m_byBuffer(nByteIndex + 1) >= &H80) Then
                        nDest = CInt(m_byBuffer(nByteIndex + 1)) + nByteIndex + 2
                        szAddrAsStr = nDest.ToString("X4")
                    Else
                        nDest = (nByteIndex) - (254 - m_byBuffer(nByteIndex + 1))
                        szAddrAsStr = nDest.ToString("X4")
                    End If
                    If IsArgLabel(szAddrAsStr) Then
                        szInst = tInstDet.szInst + " " + szAddrAsStr
                    Else
                        szInst = tInstDet.szInst + " $" + szAddrAsStr
                    End If

                End If

            Case AddressModes._IMP
                szInst = tInstDet.szInst

            Case AddressModes._IND
                ' Indirect
                If (nByteIndex < &HFFFE) Then
                    szAddrAsStr = m_byBuffer(nByteIndex + 2).ToString("X2")
                    szByte = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szInst = tInstDet.szInst + " ($" + szAddrAsStr + szByte + ")"
                End If

            Case AddressModes._ZY
                ' $,Y
                If (nByteIndex < &HFFFF) Then
                    szAddrAsStr = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szInst = tInstDet.szInst + " $" + szAddrAsStr + ",Y"
                End If

            Case Else
                szInst = tInstDet.szInst

        End Select

        ' Write out the args, as bytes
        Select Case tInstDet.nArgs

            Case 0
                szByte2 = "  "
                szByte3 = "  "

            Case 1
                If nByteIndex < &HFFFF Then
                    szByte2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    If szByte2.Length = 1 Then szByte2 = "0" & szByte2
                    szByte3 = "  "
                End If

            Case 2
                If (nByteIndex < &HFFFE) Then
                    szByte2 = m_byBuffer(nByteIndex + 1).ToString("X2")
                    szByte3 = m_byBuffer(nByteIndex + 2).ToString("X2")
                End If

        End Select

        ' Render the PC
        szCurrPC = nByteIndex.ToString("X4").PadRight(4, "0")

        szLabel = "               "
        ' The first label with this address wins. Shorter labels are padded to 15 characters to
        ' keep the instruction column aligned; a longer one is kept whole and pushes the
        ' instruction right.
        For Each oLabel As cLabel In m_cLabels
            If nByteIndex = oLabel.GetAddress Then
                szLabel = oLabel.GetLabel.PadRight(15, " ")
                Exit For
            End If
        Next

        nByteAdjust = tInstDet.nArgs + 1

        ' Columns are address, three spaces, three two-character byte fields, label, instruction;
        ' e.g. address C000, bytes 20 D2 FF, blank label, JSR $FFD2.
        Return $"{szCurrPC}   {szByte1} {szByte2} {szByte3} {szLabel} {szInst}"

    End Function

    ''' <summary>
    ''' Returns about 22 disassembly lines starting one line above nStartAddress. Decoding begins up
    ''' to 50 bytes earlier so preceding instructions show. Because instructions vary in length,
    ''' that start can fall inside an instruction and never produce a line at nStartAddress; the
    ''' start is then moved forward a byte and decoding repeats. On any exception the text from the
    ''' last successful call is returned.
    ''' </summary>
    Public Function RenderDebugWindow(ByVal nStartAddress As Integer) As String

        Dim nNumLines As Integer = 200
        ' Clamped at 0 below, so addresses under 50 start decoding at the bottom of memory.
        Dim nCountStart As Integer = nStartAddress - 50

        If nCountStart < 0 Then nCountStart = 0
        Dim nCount As Integer = 0
        Dim nStartRender As Integer = nCountStart
        ' An upper bound of nNumLines gives 201 slots, matching the inner loop, which stops once
        ' nCount passes nNumLines.
        Dim cRLines(nNumLines) As String
        Dim nAdjust As Integer = 0
        Dim szSA As String = ""
        Dim nStartOffset As Integer = 0

        Try

            m_szBuffer.Length = 0

            Dim bFoundMe As Boolean = False

            Do

                nCount = 0

                Do

                    ' Decoding also stops once the address passes $FFFF, leaving later slots
                    ' Nothing on a first pass or stale from an earlier one; StartsWith on a
                    ' Nothing slot throws and lands in the Catch.
                    cRLines(nCount) = RenderLine(nStartRender, nAdjust)
                    nStartRender += nAdjust
                    nCount += 1

                Loop Until (nCount > nNumLines) Or (nStartRender > 65535)

                ' Find the line that starts with the address we want
                ' This is because our instruction can be multiple bytes
                ' Yes this could be more efficient with a stringreader (WAG)
                ' but nah, good enough
                szSA = nStartAddress.ToString("X4")

                nCount = 0
                ' Only the first nNumLines slots are searched. nCountStart + nStartOffset reaches
                ' nStartAddress after at most 50 retries, and the first line then matches, which
                ' bounds the outer loop.
                For nIdx As Integer = 0 To nNumLines - 1

                    If cRLines(nIdx).StartsWith(szSA) Then
                        bFoundMe = True
                        Exit For
                    Else
                        nCount += 1
                    End If

                Next

                If Not bFoundMe Then

                    ' Let's try offsetting our start address until
                    ' NOTE: This isn't going to pick up self-modifying code
                    nStartOffset += 1
                    ' Each retry offsets from the first start, not the previous one, so alignments
                    ' are tried one byte apart in order.
                    nStartRender = nCountStart + nStartOffset
                End If

            Loop Until bFoundMe

            If nCount < 0 Then nCount = 0

            m_szBuffer.Length = 0

            ' Backing up one line shows the target second with one line of context; when the
            ' target is at index 1 it is shown first and index 0 is dropped.
            If nCount > 1 Then nCount -= 1

            ' Copies 22 lines, indexes nCount to nCount + 21; a target found near the end of
            ' cRLines runs past index 200, which throws and returns the saved text.
            For nIdx As Integer = nCount To nCount + 21
                m_szBuffer.AppendLine(cRLines(nIdx))
            Next


        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            ' m_szDebugWinSave is Nothing until one render succeeds, so a failure before that
            ' returns Nothing.
            Return (m_szDebugWinSave)
        End Try

        m_szDebugWinSave = m_szBuffer.ToString

        Return m_szDebugWinSave

    End Function

End Class
