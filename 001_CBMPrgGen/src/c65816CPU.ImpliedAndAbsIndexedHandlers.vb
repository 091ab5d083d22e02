' Executes and sizes 65816 instructions in three groups: implied mode (stack pushes and pulls,
' returns, flag sets, register transfers), indirect JMP, and absolute indexed by X or Y. Each
' group reads operands and data from the shared m_byBuffer and updates the register fields and
' m_nLastInstructionCycles. Every handler branches the same way on m_bExecute and
' m_bGetEffectiveAddress. Without execution it zeroes the cycle count and only steps m_PCReg past
' the opcode and operands; with an address request it fills m_szEffectiveAddress and returns
' before the program counter moves; otherwise it performs the operation and records its cycles.
' Indexed handlers build the address from the little-endian operand at PC+1 and PC+2 plus the
' index, and CheckPageBoundary rereads that same operand, so it must run before the final PC
' increment. CheckPageBoundary also assigns m_nLastInstructionCycles outright, so any extra
' wide-mode cycle is added only after it returns.
Partial Public Class c65816CPU

    'Accumulator.

    'Index Register X
    'Index Register Y

    'Stack Pointer

    'Status Register

    'Program Counter

    'Data Bank Register (DBR)

    'Memory Buffer

    'Last instruction cycles.  Used with static no-memory execution.
    'Boolean flag determining if we've crossed a page boundary 
    '(used with indexes)

    ''' <summary>
    '''   PHP - Push Status Register
    '''   Operation : SR  -> (Ps)+
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 3
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PHPImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' Bit &H20 is ORed into the live status register, so it stays set after the push,
                ' not just in the stored copy. The byte stored at $100+SP also carries &H10, while
                ' the slot at index SP gets the register value alone. The slot at index SP is the
                ' one PLA, PLP and RTI read back from.
                m_SRReg = m_SRReg Or &H20
                m_byBuffer(&H100 + m_SPReg) = m_SRReg Or &H10
                m_byBuffer(m_SPReg) = m_SRReg
                ' SP is decremented after the store, so it points at the next free slot. The pulls
                ' in this class increment before reading, which pairs with this order so a push
                ' followed by a pull returns the same slot.
                m_SPReg -= 1
                m_nLastInstructionCycles = 3
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    '''   PLA - Pull Accumulator
    '''   Operation : (Ps) -> A 
    '''               AddrMode    - Implied
    '''               ByteCount - 1
    '''               CycleCount  - 4
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PLAImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' The pull increments SP first, then reads, leaving SP on the byte just pulled.
                ' Only one byte is read even when the accumulator is wider, and SetNZFlags is
                ' given that byte.
                m_SPReg += 1
                m_AReg = m_byBuffer(m_SPReg)
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 4
                ' Costs 4 cycles in 8-bit emulation mode and 5 otherwise; no page-crossing check
                ' applies to stack pulls.
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    '''   PLP - Pull Processor Status
    '''   Operation : (Ps) -> P 
    '''               AddrMode    - 
    '''               ByteCount   - 1
    '''               CycleCount  - 4
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PLPImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' The pull uses the same pre-increment order as PLAImp and reads from the unoffset
                ' slot at index SP.
                m_SPReg = m_SPReg + 1
                m_SRReg = m_byBuffer(m_SPReg)
                ' Bit &H20 is forced on after the pull, so a stored status with that bit clear
                ' still comes back set. Example: a pulled $C3 becomes $E3.
                m_SRReg = m_SRReg Or &H20
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    '''   RTI - Return from Interrupt
    '''   Operation : (Ps) -> P, (PC) -> PCL, (Ps) -> PCH
    '''               AddrMode    - 
    '''               ByteCount   - 1
    '''               CycleCount  - 6
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RTIImp()
        Dim byHi As Byte
        Dim byLo As Byte

        ' In this handler only the static pass advances m_PCReg. An address request leaves it
        ' where it is, and execution replaces it with the address pulled from the stack.
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
            Else
                ' Three pulls in order: the status first, then the two address bytes, each read
                ' after incrementing SP. The status gets bit &H20 forced on, as in PLPImp.
                m_SPReg += 1
                m_SRReg = m_byBuffer(m_SPReg)
                m_SRReg = m_SRReg Or &H20
                m_SPReg += 1
                byHi = m_byBuffer(m_SPReg)
                m_SPReg += 1
                byLo = m_byBuffer(m_SPReg)
                ' The first byte pulled after the status is used as the low byte, and nothing is
                ' added, unlike RTS. Example: pulls of $34 then $12 give $1234.
                m_PCReg = byLo * 256 + byHi
                m_nLastInstructionCycles = 6
                ' The extra cycle depends on m_b6502EmulationMode rather than In8BitEmuMode as in
                ' the other handlers. The result is 6 cycles in 6502 emulation and 7 otherwise.
                If (m_b6502EmulationMode = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 1
        End If
    End Sub

    ''' <summary>
    '''   RTS - Return from subroutine
    '''   Operation : (Ps) -> PCL, (Ps) -> PCH
    '''               AddrMode    - <none>
    '''               ByteCount   - 1
    '''               CycleCount  - 6
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RTSImp()
        Dim byHi As Byte
        Dim byLo As Byte

        ' As in RTIImp, the program counter is stepped only in the static pass. Executing
        ' overwrites it with the pulled address plus one, and an address request leaves it
        ' unchanged.
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
            Else
                m_SPReg += 1
                byHi = m_byBuffer(m_SPReg)
                m_SPReg += 1
                byLo = m_byBuffer(m_SPReg)
                ' The first byte pulled is used as the low byte and the second as the high byte,
                ' and one is added because the pushed address points at the last byte of the
                ' calling instruction. The bank is kept from the current program counter. Example: pulls
                ' of $FF then $12 with bank 0 give $1300.
                m_PCReg = (m_PCReg And &HFF0000) + byLo * 256 + byHi + 1
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 1
        End If
    End Sub

    ''' <summary>
    '''   SEC - Set Carry Flag
    '''   Operation : 1 -> C
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SECImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' The flag helpers touch only the status register. SEC, SED and SEI are each one
                ' byte and a fixed two cycles in every width mode.
                SetCarryFlag()
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    '''   SED - Set Decimal Flag
    '''   Operation : 1 -> D
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SEDImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                SetDecimalFlag()
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    '''   SEI - Set Interrupt Disable Status
    '''   Operation : 1 -> I
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SEIImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                SetInterruptFlag()
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub


    ''' <summary>
    '''   TAX - Transfer accumulator to index X
    '''   Operation : A -> X
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TAXImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' When IndexRegisterSet reports the index-width flag, only the low byte of A is
                ' copied; otherwise A is copied whole. Example: A = $1234 gives X = $34 with the
                ' flag set and X = $1234 without it.
                If (IndexRegisterSet()) Then
                    m_XReg = m_AReg And &HFF
                Else
                    m_XReg = m_AReg
                End If
                SetNZFlags(m_XReg)
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub


    ''' <summary>
    '''   TAY - Transfer accumulator to index Y
    '''   Operation : A -> Y
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TAYImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' The same width rule as TAXImp is applied to Y: the low byte of A only while the
                ' index-width flag is set.
                If (IndexRegisterSet()) Then
                    m_YReg = m_AReg And &HFF
                Else
                    m_YReg = m_AReg
                End If
                SetNZFlags(m_YReg)
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    '''   TSX - Transfer stack pointer to index X
    '''   Operation : S -> X
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TSXImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' The stack pointer is copied with no masking, whatever the index width, and N and
                ' Z are set from the copied value.
                m_XReg = m_SPReg
                SetNZFlags(m_XReg)
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    '''   TXA - Transfer index X to accumulator
    '''   Operation : X -> A
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TXAImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' The width test here also uses the index flag, not the accumulator width. So A
                ' receives only X's low byte whenever indexes are 8-bit, e.g. X = $0180 gives A =
                ' $80.
                If (IndexRegisterSet()) Then
                    m_AReg = m_XReg And &HFF
                Else
                    m_AReg = m_XReg
                End If
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    '''   TXS - Transfer index X to stack register
    '''   Operation : X -> S
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TXSImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' X goes to SP whole and no flags change, unlike the other transfers in this
                ' group, which all call SetNZFlags.
                m_SPReg = m_XReg
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    '''   TYA - Transfer index Y to accumulator
    '''   Operation : Y -> A
    '''               AddrMode    - Implied
    '''               ByteCount   - 1
    '''               CycleCount  - 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TYAImp()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                ' The same rule as TXAImp, with Y as the source: A gets Y's low byte when the
                ' index-width flag is set.
                If (IndexRegisterSet()) Then
                    m_AReg = m_YReg And &HFF
                Else
                    m_AReg = m_YReg
                End If
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' The operand is a pointer, and the jump target is read from the byte at that pointer and the
    ''' byte after it. Example: operand bytes $20 $30 point to $3020; with $00 at $3020 and $C0 at
    ''' $3021 the jump goes to $C000.
    ''' </summary>
    Private Sub JMPIndAbs()
        Dim nRealAddress As Integer
        Dim nJumpAddress As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            ' The second pointer byte is read from nRealAddress + 1 as a plain sum, so a pointer
            ' such as $30FF takes its high byte from $3100.
            nJumpAddress = m_byBuffer(nRealAddress + 1) * 256 + m_byBuffer(nRealAddress)
            ' Both memory reads happen before this test, so an address request shows the final
            ' target in four hex digits, not the pointer.
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nJumpAddress.ToString("X4")
            Else
                ' m_PCReg is replaced by the target, so the +3 below runs only in the static pass.
                ' The count is a fixed 5 cycles.
                m_PCReg = nJumpAddress
                m_nLastInstructionCycles = 5
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 3
        End If
    End Sub


    ''' <summary>
    ''' Sets m_nLastInstructionCycles to nBaseCycles, or one more when adding the chosen index
    ''' changes the high byte of the operand address. It reads the operand from PC+1 and PC+2
    ''' itself, so callers must invoke it before m_PCReg moves. Example: operand $12F0 with X = $20
    ''' gives $1310; the high bytes $12 and $13 differ, so a base of 4 becomes 5.
    ''' </summary>
    Private Sub CheckPageBoundary(ByVal nBaseCycles As Integer, _
                                  ByVal eBoundaryReg As AssemblerConstants.BoundaryRegister)
        Dim nHiByte1 As Integer
        Dim nHiByte2 As Integer

        ' In Visual Basic, addition binds tighter than And, so the whole sum is masked with &HFF00
        ' before the shift. This yields bits 8 to 15 of the address.
        nHiByte1 = (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) And &HFF00) >> 8
        nHiByte2 = 0
        Select Case (eBoundaryReg)
            Case AssemblerConstants.BoundaryRegister.XReg
                nHiByte2 = (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg And &HFF00) >> 8
            Case AssemblerConstants.BoundaryRegister.YReg
                nHiByte2 = (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_YReg And &HFF00) >> 8
            ' Any register other than X or Y repeats the unindexed high byte, so that case always
            ' takes the base count and never records a crossing.
            Case Else
                nHiByte2 = (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) And &HFF00) >> 8
        End Select

        If (nHiByte1 <> nHiByte2) Then
            m_nLastInstructionCycles = nBaseCycles + 1
            ' This sets m_bPageBoundaryCrossed to True on a crossing; nothing in these methods
            ' sets it back to False.
            m_bPageBoundaryCrossed = True
        Else
            m_nLastInstructionCycles = nBaseCycles
        End If
    End Sub

    ''' <summary>
    ''' Applies the same crossing test as CheckPageBoundary, but to a base address and register
    ''' value passed in, with fixed counts of 5 and 6 cycles. Example: base $20FF plus 1 gives
    ''' $2100, a new page, so 6 cycles and the crossing flag is set.
    ''' </summary>
    Private Sub CheckIndirectPageBoundary(ByVal nBaseAddress As Integer, _
                                          ByVal nReg As Integer)
        If ((nBaseAddress And &HFF00) <> ((nBaseAddress + nReg) And &HFF00)) Then
            m_nLastInstructionCycles = 6
            m_bPageBoundaryCrossed = True
        Else
            m_nLastInstructionCycles = 5
        End If
    End Sub

    ''' <summary>
    ''' Adds the operand at absolute+X, in BCD or binary depending on the decimal flag, at byte or
    ''' word width depending on In8BitEmuMode.
    ''' </summary>
    Private Sub ADCAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                ' In the 8-bit path one byte is passed to the add helpers and flags come from
                ' SetNZFlags. The wide path passes a word and takes flags from Set65816Flags.
                If (In8BitEmuMode()) Then
                    CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                    If (DecimalFlagSet()) Then
                        AddBCDWithCarry(m_byBuffer(nRealAddress))
                    Else
                        AddWithCarry(m_byBuffer(nRealAddress))
                    End If
                    SetNZFlags(m_AReg)
                Else
                    CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                    ' The word is little-endian: the low byte at the address and the high byte at
                    ' the next address. Example: $CD at the address and $AB after it give $ABCD.
                    nValue = m_byBuffer(nRealAddress) + (m_byBuffer(nRealAddress + 1) * 256)
                    If (DecimalFlagSet()) Then
                        AddBCDWithCarry16Bit(nValue)
                    Else
                        AddWithCarry16Bit(nValue)
                    End If
                    Set65816Flags(m_AReg)
                End If
                ' This must follow CheckPageBoundary, which overwrites the count. The total is 4,
                ' plus 1 for a page crossing, plus 1 outside 8-bit emulation; e.g. a crossing in
                ' wide mode gives 6.
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    '''   ANDAbsIndX - Bitwise and 65816 Absolute Indexed X
    '''   Operation : A & M -> A
    '''               ByteCount   - 3
    '''               CycleCount  - 4 *
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ANDAbsIndX()
        Dim nRealAddress As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                ' One byte is read and ANDed in either width mode. The cycle rule matches
                ' ADCAbsIndX: boundary result, plus one outside 8-bit emulation.
                m_AReg = m_AReg And m_byBuffer(nRealAddress)
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub ASLAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                ' The shift is done in an Integer, so bit 7 moves to bit 8 instead of being lost.
                ' IsCarry and SetNZFlags are given the unmasked value, while memory receives only
                ' the low byte. Example: $81 becomes $102, $02 is stored, and the carry test sees
                ' bit 8.
                nValue = m_byBuffer(nRealAddress)
                nValue = nValue << 1

                m_byBuffer(nRealAddress) = (nValue And &HFF)
                SetNZFlags(nValue)
                If (IsCarry(nValue)) Then
                    SetCarryFlag()
                Else
                    ClearCarryFlag()
                End If
                ' Read-modify-write takes a fixed 7 cycles, or 9 outside 8-bit emulation mode. No
                ' page-crossing check is made for it.
                m_nLastInstructionCycles = 7
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Unlike the other indexed handlers, an address request yields m_szEABlank rather than a
    ''' computed address. The compare helper is chosen by IndexRegisterSet, not In8BitEmuMode.
    ''' </summary>
    Private Sub CMPAbsIndX()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                If (IndexRegisterSet()) Then
                    CompareAbsX(m_AReg)
                    ' The boundary check runs after the compare and assigns the cycle count, so
                    ' any count stored before it is replaced. One more cycle is added afterwards
                    ' outside 8-bit emulation.
                    CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                Else
                    CompareAbsX16Bit(m_AReg)
                    CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                End If
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub DECAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                nValue = m_byBuffer(nRealAddress)
                ' The result wraps within a byte: $00 minus 1 is -1, and masking with &HFF stores
                ' $FF. SetNZFlags is given that masked value.
                nValue -= 1
                nValue = nValue And &HFF
                m_byBuffer(nRealAddress) = nValue
                SetNZFlags(nValue)
                ' The cycle rule is the same fixed 7 or 9 as ASLAbsIndX, with no page-crossing
                ' check.
                m_nLastInstructionCycles = 7
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    '''   EOR - Bitwise Exclusive OR Absolute Indexed X
    '''   Operation : A ^ M -> A
    '''               ByteCount   - 3
    '''               CycleCount  - 4
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EORAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                nValue = m_byBuffer(nRealAddress)
                ' The result is masked to its low byte before it is stored in A, in either width
                ' mode. The cycles follow the boundary check plus one outside 8-bit emulation.
                m_AReg = (m_AReg Xor nValue) And &HFF
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub INCAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                nValue = m_byBuffer(nRealAddress)
                ' $FF plus 1 is $100, which masks to $00, so SetNZFlags receives zero and memory
                ' holds $00.
                nValue = nValue + 1
                nValue = nValue And &HFF
                m_byBuffer(nRealAddress) = nValue
                SetNZFlags(nValue)
                m_nLastInstructionCycles = 7
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    '''   LDA - Load accumulator from memory
    '''   Operation : M -> A
    '''               AddrMode    - Absolute Indexed X
    '''               ByteCount   - 3
    '''               CycleCount  - 4
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LDAAbsIndX()
        If (m_bExecute) Then
            Dim nRealAddress As Integer = 0
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                ' One byte is loaded into A. The cycle count is the boundary result, plus one
                ' outside 8-bit emulation.
                m_AReg = m_byBuffer(nRealAddress)
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    '''   LDY - Load index Y from memory
    '''   Operation : M -> Y
    '''               AddrMode    - Absolute Indexed X
    '''               ByteCount   - 3
    '''               CycleCount  - 4
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LDYAbsIndX()
        If (m_bExecute) Then
            Dim nRealAddress As Integer = 0
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                m_YReg = m_byBuffer(nRealAddress)
                SetNZFlags(m_YReg)
                ' The extra cycle depends on the index-width flag rather than the emulation mode.
                ' So Y loaded across a page with 16-bit indexes costs 6.
                If (IndexRegisterSet() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub LSRAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                nValue = m_byBuffer(nRealAddress)
                ' The byte is narrowed with CType before LogicalShiftRight, and the helper's
                ' result is stored back and given to SetNZFlags. This handler sets no carry
                ' itself.
                nValue = LogicalShiftRight(CType(nValue, Byte))

                m_byBuffer(nRealAddress) = nValue
                SetNZFlags(nValue)
                m_nLastInstructionCycles = 7
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub ORAAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                nValue = m_byBuffer(nRealAddress)
                ' The OR result keeps only the low byte of A, as in EORAbsIndX, and takes the same
                ' cycle rule.
                m_AReg = (m_AReg Or nValue) And &HFF
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub ROLAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                nValue = m_byBuffer(nRealAddress)

                ' Carry enters at bit 0, and the old bit 7 moves out to bit 8 of the Integer,
                ' where the test below reads it as the new carry.
                If (CarryFlagSet()) Then
                    nValue = ((nValue << 1) + 1)
                Else
                    nValue = nValue << 1
                End If

                ' Example: $80 with carry set gives $101, so the carry becomes set, $01 is stored,
                ' and SetNZFlags is given the unmasked $101.
                If (nValue > &HFF) Then
                    SetCarryFlag()
                Else
                    ClearCarryFlag()
                End If
                m_byBuffer(nRealAddress) = nValue And &HFF
                SetNZFlags(nValue)
                m_nLastInstructionCycles = 7
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub RORAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                nValue = m_byBuffer(nRealAddress)
                ' The rotate itself is left to RotateRight. Only its result is stored and passed
                ' to SetNZFlags here, and no carry is set in this handler itself.
                nValue = RotateRight(CType(nValue, Byte))

                m_byBuffer(nRealAddress) = nValue
                SetNZFlags(nValue)
                m_nLastInstructionCycles = 7
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub SBCAbsIndX()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                ' The operand is fetched before the boundary check. The check only reads memory
                ' and sets cycles and the crossing flag, so this order does not change the result.
                nValue = m_byBuffer(nRealAddress)
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                ' SubBCDWithCarry or SubWithCarry is chosen by the decimal flag, and one byte is
                ' passed in either width mode.
                If (DecimalFlagSet()) Then
                    SubBCDWithCarry(nValue)
                Else
                    SubWithCarry(nValue)
                End If
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Stores are not charged for page crossings: the count is a fixed 5, or 6 outside 8-bit
    ''' emulation.
    ''' </summary>
    Private Sub STAAbsIndX()
        If (m_bExecute) Then
            Dim nRealAddress As Integer = 0
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                ' The low byte goes to the address and, outside 8-bit emulation, the high byte to
                ' the next address, in little-endian order. Example: A = $1234 writes $34, then
                ' $12 at the following address.
                m_byBuffer(nRealAddress) = m_AReg And &HFF
                If Not In8BitEmuMode() Then
                    m_byBuffer(nRealAddress + 1) = (m_AReg >> 8) And &HFF
                End If
                m_nLastInstructionCycles = 5
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Mirrors ADCAbsIndX with Y as the index for both the address and the boundary check.
    ''' </summary>
    Private Sub ADCAbsIndY()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_YReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                If (In8BitEmuMode()) Then
                    CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                    If (DecimalFlagSet()) Then
                        AddBCDWithCarry(m_byBuffer(nRealAddress))
                    Else
                        AddWithCarry(m_byBuffer(nRealAddress))
                    End If
                    SetNZFlags(m_AReg)
                Else
                    CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                    nValue = m_byBuffer(nRealAddress) + (m_byBuffer(nRealAddress + 1) * 256)
                    If (DecimalFlagSet()) Then
                        AddBCDWithCarry16Bit(nValue)
                    Else
                        AddWithCarry16Bit(nValue)
                    End If
                    Set65816Flags(m_AReg)
                    ' The extra wide-mode cycle is added inside the wide branch instead of by a
                    ' separate In8BitEmuMode test. This gives the same count as ADCAbsIndX.
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    '''   ANDAbsIndY - Bitwise and 65816 Absolute Indexed Y
    '''   Operation : A & M -> A
    '''               ByteCount   - 3
    '''               CycleCount  - 4 *
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ANDAbsIndY()
        Dim nRealAddress As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_YReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                ' Same single-byte AND and cycle rule as ANDAbsIndX, indexed by Y.
                m_AReg = m_AReg And m_byBuffer(nRealAddress)
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Works like CMPAbsIndX with Y, except that one boundary check after the compare serves both
    ''' widths. An address request again gives m_szEABlank.
    ''' </summary>
    Private Sub CMPAbsIndY()
        If (m_bExecute) Then
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                If (IndexRegisterSet()) Then
                    CompareAbsY(m_AReg)
                Else
                    CompareAbsY16Bit(m_AReg)
                End If
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub EORAbsIndY()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_YReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                nValue = m_byBuffer(nRealAddress)
                ' Same masked exclusive OR as EORAbsIndX, indexed by Y.
                m_AReg = (m_AReg Xor nValue) And &HFF
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    '''   LDA - Load accumulator from memory
    '''   Operation : M -> A
    '''               AddrMode    - Absolute Indexed Y
    '''               ByteCount   - 3
    '''               CycleCount  - 4
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LDAAbsIndY()
        If (m_bExecute) Then
            Dim nRealAddress As Integer = 0
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_YReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                ' One byte is loaded into A, with the same cycle rule as LDAAbsIndX.
                m_AReg = m_byBuffer(nRealAddress)
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    '''   LDX - Load index X from memory
    '''   Operation : M -> X
    '''               AddrMode    - Absolute Indexed Y
    '''               ByteCount   - 3
    '''               CycleCount  - 4
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LDXAbsIndY()
        If (m_bExecute) Then
            Dim nRealAddress As Integer = 0
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_YReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                m_XReg = m_byBuffer(nRealAddress)
                SetNZFlags(m_XReg)
                ' As in LDYAbsIndX, the extra cycle follows the index-width flag, since the
                ' destination is an index register.
                If (IndexRegisterSet() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub ORAAbsIndY()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_YReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                nValue = m_byBuffer(nRealAddress)
                ' Same masked OR and cycle rule as ORAAbsIndX, indexed by Y.
                m_AReg = (m_AReg Or nValue) And &HFF
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    Private Sub SBCAbsIndY()
        Dim nRealAddress As Integer
        Dim nValue As Integer

        If (m_bExecute) Then
            nRealAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_YReg
            If (m_bGetEffectiveAddress) Then
                m_szEffectiveAddress = m_szEA & nRealAddress.ToString("X4")
                Return
            Else
                ' The operand is read before the boundary check, as in SBCAbsIndX. The decimal
                ' flag picks the BCD or binary subtract helper.
                nValue = m_byBuffer(nRealAddress)
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                If (DecimalFlagSet()) Then
                    SubBCDWithCarry(nValue)
                Else
                    SubWithCarry(nValue)
                End If
                SetNZFlags(m_AReg)
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

End Class
