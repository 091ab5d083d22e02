' Implements 6510 instruction handlers for indirect-addressed loads, stores and arithmetic, the
' eight conditional branches and the accumulator shifts, along with the flag, page-crossing,
' compare and decimal-mode helpers they share. Each opcode handler reads its operand bytes at
' m_PCReg + 1 and + 2, so it must run before m_PCReg is advanced. Two shared flags steer every
' handler. m_bGetEffectiveAddress puts the operand address as text into m_szEffectiveAddress
' without moving m_PCReg. m_bExecute False only skips the instruction at zero cycles. Otherwise
' the handler uses m_byBuffer as memory, updates registers and status flags, and records
' m_nLastInstructionCycles. The branch and shift handlers test m_bGetEffectiveAddress first, while
' the indirect handlers test it only when m_bExecute is True.
Partial Public Class c6510CPU

#Region " Member Variables "

#End Region


#Region " Opcode Implementations "

    ''' <summary>
    ''' Subtracts the byte reached through a zero-page pointer formed from operand + X.
    ''' nHighByteAddress holds the target's low byte despite its name. Decimal mode selects the BCD
    ''' subtraction, and the cost is a fixed 6 cycles.
    ''' </summary>
    Private Sub SBCIndxInd()

        If m_bExecute = True Then

            Dim nLowByteAddress As Integer
            Dim nHighByteAddress As Integer
            Dim nEffectiveAddress As Integer

            nLowByteAddress = m_byBuffer(m_PCReg + 1) + m_XReg
            ' The pointer sum wraps within zero page: operand $FE with X = 3 gives $101 And 255 =
            ' $01, so the target address is read from $01 and $02.
            If nLowByteAddress > 255 Then nLowByteAddress = nLowByteAddress And 255

            nHighByteAddress = m_byBuffer(nLowByteAddress)
            ' The high-byte fetch wraps as well, so a pointer at $FF takes its high byte from $00.
            nEffectiveAddress = (m_byBuffer((nLowByteAddress + 1) And 255) * 256) + nHighByteAddress

            ' The early exit skips the m_PCReg step below, so m_PCReg still points at this
            ' instruction after the address is reported.
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                If (DecimalFlagSet() = True) Then
                    SubBCDWithCarry(m_byBuffer(nEffectiveAddress))
                Else
                    SubWithCarry(m_byBuffer(nEffectiveAddress))
                End If
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 6
            End If

        Else
            ' With m_bExecute False, zero cycles are charged but m_PCReg still moves past the
            ' two-byte instruction, and no effective address is produced.
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ''' <summary>
    ''' Stores A through the same wrapped operand + X zero-page pointer as SBCIndxInd. No flags
    ''' change, and the store always costs 6 cycles.
    ''' </summary>
    Private Sub STAIndxInd()

        If m_bExecute = True Then

            Dim nLowByteAddress As Integer
            Dim nHighByteAddress As Integer
            Dim nEffectiveAddress As Integer

            nLowByteAddress = m_byBuffer(m_PCReg + 1) + m_XReg
            If nLowByteAddress > 255 Then nLowByteAddress = nLowByteAddress And 255

            nHighByteAddress = m_byBuffer(nLowByteAddress)
            nEffectiveAddress = (m_byBuffer((nLowByteAddress + 1) And 255) * 256) + nHighByteAddress

            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nEffectiveAddress) = m_AReg
                m_nLastInstructionCycles = 6
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ''' <summary>
    ''' Adds with carry from the address held in a zero-page pointer plus Y. Y is added to the
    ''' 16-bit address the pointer holds, not to the pointer. For example, pointer bytes $F0, $12
    ''' with Y = $20 give $12F0 + $20 = $1310.
    ''' </summary>
    Private Sub ADCIndIndy()

        If m_bExecute = True Then

            Dim nLowByteAddress As Integer
            Dim nHighByteAddress As Integer
            Dim nEffectiveAddress As Integer

            nLowByteAddress = m_byBuffer(m_byBuffer(m_PCReg + 1))
            ' The pointer's second byte wraps within zero page, so operand $FF reads its high byte
            ' from $00.
            nHighByteAddress = m_byBuffer((m_byBuffer(m_PCReg + 1) + 1) And 255)
            nEffectiveAddress = (nHighByteAddress * 256) + nLowByteAddress + m_YReg

            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                ' Passing the un-indexed base lets the helper see the page change: $12F0 to $1310
                ' moves from page $12 to $13, which costs 6 cycles instead of 5. The add helpers
                ' do not set a cycle count, so this call is what sets it.
                CheckIndirectPageBoundary(((nHighByteAddress * 256) + nLowByteAddress), m_YReg)

                If (DecimalFlagSet() = True) Then
                    AddBCDWithCarry(m_byBuffer(nEffectiveAddress))
                Else
                    AddWithCarry(m_byBuffer(nEffectiveAddress))
                End If
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ''' <summary>
    ''' Uses the same pointer-plus-Y addressing as ADCIndIndy, with its cycle count from
    ''' CheckIndirectPageBoundary, and ANDs the byte into A.
    ''' </summary>
    Private Sub ANDIndIndx()

        If m_bExecute = True Then

            Dim nLowByteAddress As Integer
            Dim nHighByteAddress As Integer
            Dim nEffectiveAddress As Integer

            nLowByteAddress = m_byBuffer(m_byBuffer(m_PCReg + 1))
            nHighByteAddress = m_byBuffer((m_byBuffer(m_PCReg + 1) + 1) And 255)
            nEffectiveAddress = (nHighByteAddress * 256) + nLowByteAddress + m_YReg

            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                CheckIndirectPageBoundary(((nHighByteAddress * 256) + nLowByteAddress), m_YReg)

                m_AReg = m_AReg And m_byBuffer(nEffectiveAddress)
                SetNZFlags(m_AReg)
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ''' <summary>
    ''' This handler only passes A on, and the compare helper computes the address and flags.
    ''' </summary>
    Private Sub CMPIndIndx()

        If m_bExecute = True Then
            ' CompareIndIndx sets the cycle count from the zero-page pointer and Y.

            CompareIndIndx(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If

        ' m_PCReg moves only outside effective-address mode, which matches the early exit inside
        ' CompareIndIndx. So with m_bExecute False and effective-address mode on, m_PCReg stays
        ' where it is.
        If m_bGetEffectiveAddress = False Then m_PCReg += 2

    End Sub

    ''' <summary>
    ''' Exclusive-ORs A with the byte at the pointer-plus-Y address, costing 5 or 6 cycles.
    ''' </summary>
    Private Sub EORIndIndx()

        If m_bExecute = True Then

            Dim nLowByteAddress As Integer
            Dim nHighByteAddress As Integer
            Dim nEffectiveAddress As Integer

            nLowByteAddress = m_byBuffer(m_byBuffer(m_PCReg + 1))
            nHighByteAddress = m_byBuffer((m_byBuffer(m_PCReg + 1) + 1) And 255)
            nEffectiveAddress = (nHighByteAddress * 256) + nLowByteAddress + m_YReg

            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                CheckIndirectPageBoundary(((nHighByteAddress * 256) + nLowByteAddress), m_YReg)

                Dim nVal As Integer
                nVal = m_byBuffer(nEffectiveAddress)
                ' And 255 keeps A to 8 bits after the exclusive OR.
                m_AReg = (m_AReg Xor nVal) And 255
                SetNZFlags(m_AReg)
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ''' <summary>
    ''' Loads A from the pointer-plus-Y address. N and Z follow the loaded byte, and the cost is 5
    ''' cycles, or 6 when Y carries into the next page.
    ''' </summary>
    Private Sub LDAIndIndx()

        If m_bExecute = True Then

            Dim nLowByteAddress As Integer
            Dim nHighByteAddress As Integer
            Dim nEffectiveAddress As Integer

            nLowByteAddress = m_byBuffer(m_byBuffer(m_PCReg + 1))
            nHighByteAddress = m_byBuffer((m_byBuffer(m_PCReg + 1) + 1) And 255)
            nEffectiveAddress = (nHighByteAddress * 256) + nLowByteAddress + m_YReg

            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                CheckIndirectPageBoundary(((nHighByteAddress * 256) + nLowByteAddress), m_YReg)

                m_AReg = m_byBuffer(nEffectiveAddress)
                SetNZFlags(m_AReg)
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ''' <summary>
    ''' ORs the byte at the pointer-plus-Y address into A, with the same cycle rule as the other
    ''' indirect-Y reads.
    ''' </summary>
    Private Sub ORAIndIndx()

        If m_bExecute = True Then

            Dim nLowByteAddress As Integer
            Dim nHighByteAddress As Integer
            Dim nEffectiveAddress As Integer

            nLowByteAddress = m_byBuffer(m_byBuffer(m_PCReg + 1))
            nHighByteAddress = m_byBuffer((m_byBuffer(m_PCReg + 1) + 1) And 255)
            nEffectiveAddress = (nHighByteAddress * 256) + nLowByteAddress + m_YReg

            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                CheckIndirectPageBoundary(((nHighByteAddress * 256) + nLowByteAddress), m_YReg)

                Dim nVal As Integer
                nVal = m_byBuffer(nEffectiveAddress)
                m_AReg = (m_AReg Or nVal) And 255
                SetNZFlags(m_AReg)
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ''' <summary>
    ''' Uses the same pointer-plus-Y addressing as ADCIndIndy. The subtraction helpers already set N
    ''' and Z from A, so SetNZFlags here reproduces the same flags.
    ''' </summary>
    Private Sub SBCIndIndY()

        If m_bExecute = True Then

            Dim nLowByteAddress As Integer
            Dim nHighByteAddress As Integer
            Dim nEffectiveAddress As Integer

            nLowByteAddress = m_byBuffer(m_byBuffer(m_PCReg + 1))
            nHighByteAddress = m_byBuffer((m_byBuffer(m_PCReg + 1) + 1) And 255)
            nEffectiveAddress = (nHighByteAddress * 256) + nLowByteAddress + m_YReg

            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                CheckIndirectPageBoundary(((nHighByteAddress * 256) + nLowByteAddress), m_YReg)

                If (DecimalFlagSet() = True) Then
                    SubBCDWithCarry(m_byBuffer(nEffectiveAddress))
                Else
                    SubWithCarry(m_byBuffer(nEffectiveAddress))
                End If
                SetNZFlags(m_AReg)
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ''' <summary>
    ''' Stores A at the pointer-plus-Y address for a fixed 6 cycles. It calls no page check, so
    ''' m_bPageBoundaryCrossed is left as it was.
    ''' </summary>
    Private Sub STAIndIndx()

        If m_bExecute = True Then

            Dim nLowByteAddress As Integer
            Dim nHighByteAddress As Integer
            Dim nEffectiveAddress As Integer

            nLowByteAddress = m_byBuffer(m_byBuffer(m_PCReg + 1))
            nHighByteAddress = m_byBuffer((m_byBuffer(m_PCReg + 1) + 1) And 255)
            nEffectiveAddress = (nHighByteAddress * 256) + nLowByteAddress + m_YReg

            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nEffectiveAddress) = m_AReg
                m_nLastInstructionCycles = 6
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ''' <summary>
    ''' All branch handlers share one shape. In effective-address mode the text becomes m_szEABlank
    ''' and m_PCReg is left alone. A taken branch passes its offset byte to UpdatePCRelative, which
    ''' moves m_PCReg and sets 3 or 4 cycles. A branch not taken costs 2 cycles and steps over its
    ''' two bytes. This handler branches when carry is clear.
    ''' </summary>
    Private Sub BCCRel()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            If CarryFlagSet() = False Then
                UpdatePCRelative(m_byBuffer(m_PCReg + 1))
            Else
                m_nLastInstructionCycles = 2

                m_PCReg += 2
            End If
        Else
            m_nLastInstructionCycles = 0

            m_PCReg += 2
        End If
    End Sub

    ''' <summary>
    ''' Branches when carry is set.
    ''' </summary>
    Private Sub BCSRel()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            If CarryFlagSet() = True Then
                UpdatePCRelative(m_byBuffer(m_PCReg + 1))
            Else
                m_nLastInstructionCycles = 2

                m_PCReg += 2
            End If
        Else
            m_nLastInstructionCycles = 0

            m_PCReg += 2
        End If

    End Sub

    ''' <summary>
    ''' Branches when the zero flag is set.
    ''' </summary>
    Private Sub BEQRel()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            If ZeroFlagSet() = True Then
                UpdatePCRelative(m_byBuffer(m_PCReg + 1))
            Else
                m_nLastInstructionCycles = 2

                m_PCReg += 2
            End If
        Else
            m_nLastInstructionCycles = 0

            m_PCReg += 2
        End If

    End Sub

    ''' <summary>
    ''' Branches when the negative flag is set.
    ''' </summary>
    Private Sub BMIRel()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            If NegativeFlagSet() = True Then
                UpdatePCRelative(m_byBuffer(m_PCReg + 1))
            Else
                m_nLastInstructionCycles = 2

                m_PCReg += 2
            End If
        Else
            m_nLastInstructionCycles = 0

            m_PCReg += 2
        End If

    End Sub

    ''' <summary>
    ''' Branches when the zero flag is clear.
    ''' </summary>
    Private Sub BNERel()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            If ZeroFlagSet() = False Then
                UpdatePCRelative(m_byBuffer(m_PCReg + 1))
            Else
                m_nLastInstructionCycles = 2
                m_PCReg += 2
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If

    End Sub

    ''' <summary>
    ''' Branches when the negative flag is clear.
    ''' </summary>
    Private Sub BPLRel()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            If NegativeFlagSet() = False Then
                UpdatePCRelative(m_byBuffer(m_PCReg + 1))
            Else
                m_nLastInstructionCycles = 2
                m_PCReg += 2
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If

    End Sub

    ''' <summary>
    ''' Branches when the overflow flag is clear.
    ''' </summary>
    Private Sub BVCRel()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            If OverflowFlagSet() = False Then
                UpdatePCRelative(m_byBuffer(m_PCReg + 1))
            Else
                m_nLastInstructionCycles = 2
                m_PCReg += 2
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If

    End Sub

    ''' <summary>
    ''' Branches when the overflow flag is set.
    ''' </summary>
    Private Sub BVSRel()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            If OverflowFlagSet() = True Then
                UpdatePCRelative(m_byBuffer(m_PCReg + 1))
            Else
                m_nLastInstructionCycles = 2
                m_PCReg += 2
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If

    End Sub

    ''' <summary>
    ''' nReg is an Integer, so the bit shifted out of bit 7 reaches bit 8. The carry test reads bit
    ''' 8 of the value just stored in m_AReg, and SetNZFlags masks to 8 bits for its zero test. For
    ''' example, $81 shifts to $102, which leaves Z and N clear and sets carry.
    ''' </summary>
    Private Sub ASLAcc()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            Dim nReg As Integer
            nReg = m_AReg
            nReg = nReg << 1

            m_AReg = nReg
            SetNZFlags(m_AReg)

            If IsCarry(m_AReg) Then
                SetCarryFlag()
            Else
                ClearCarryFlag()
            End If
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    ''' <summary>
    ''' LogicalShiftRight already moves bit 0 into carry, so no carry step follows here. N always
    ''' ends clear because bit 7 of the result is 0.
    ''' </summary>
    Private Sub LSRAcc()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            Dim nReg As Integer
            nReg = m_AReg
            nReg = LogicalShiftRight(nReg)

            m_AReg = nReg
            SetNZFlags(m_AReg)

            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    ''' <summary>
    ''' Rotates left through carry: the old carry enters bit 0, and a bit leaving bit 7 makes the
    ''' value exceed 255. Carry is read at the top before it is overwritten. For example, A = $80
    ''' with carry set gives $101, so carry stays set and the low byte is $01.
    ''' </summary>
    Private Sub ROLAcc()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            Dim nReg As Integer
            nReg = m_AReg

            If CarryFlagSet() = True Then
                nReg = (nReg << 1) + 1
            Else
                nReg = nReg << 1
            End If

            If nReg > 255 Then
                SetCarryFlag()
            Else
                ClearCarryFlag()
            End If

            m_AReg = nReg
            SetNZFlags(m_AReg)

            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    ''' <summary>
    ''' RotateRight performs the rotation and sets carry from the old bit 0, so only N and Z are set
    ''' here.
    ''' </summary>
    Private Sub RORAcc()

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEABlank
        ElseIf m_bExecute = True Then
            Dim nReg As Integer
            nReg = m_AReg
            nReg = RotateRight(nReg)

            m_AReg = nReg
            SetNZFlags(m_AReg)

            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

#End Region


#Region " Page Boundary Checks "

    ''' <summary>
    ''' Compares the page of the absolute operand at m_PCReg + 1 and + 2 with the page after adding
    ''' X or Y. A crossing adds one cycle to nBaseCycles and sets m_bPageBoundaryCrossed. For
    ''' example, $10F0 + X $20 = $1110 puts the access on page $11, so a base of 4 becomes 5. Any
    ''' other register value charges nBaseCycles unchanged. The flag is only ever set here, never
    ''' cleared.
    ''' </summary>
    Private Sub CheckPageBoundary(ByVal nBaseCycles As Integer, ByVal eBoundaryReg As AssemblerConstants.BoundaryRegister)

        Dim nLowAddress As Integer
        Dim nHighAddress As Integer

        nLowAddress = 0
        nHighAddress = 0

        ' nLowAddress holds the page of the un-indexed operand and nHighAddress the page after
        ' indexing, not a low and high byte.
        nLowAddress = ((((m_byBuffer(m_PCReg + 2) * 256) + m_byBuffer(m_PCReg + 1)) And &HFF00) >> 8)

        Select Case eBoundaryReg
            Case AssemblerConstants.BoundaryRegister.XReg
                nHighAddress = (((((m_byBuffer(m_PCReg + 2) * 256) + m_byBuffer(m_PCReg + 1)) + m_XReg) And &HFF00) >> 8)
            Case AssemblerConstants.BoundaryRegister.YReg
                nHighAddress = (((((m_byBuffer(m_PCReg + 2) * 256) + m_byBuffer(m_PCReg + 1)) + m_YReg) And &HFF00) >> 8)
            Case Else
                nHighAddress = ((((m_byBuffer(m_PCReg + 2) * 256) + m_byBuffer(m_PCReg + 1)) And &HFF00) >> 8)
        End Select

        If nLowAddress <> nHighAddress Then
            m_nLastInstructionCycles = nBaseCycles + 1
            m_bPageBoundaryCrossed = True
        Else
            m_nLastInstructionCycles = nBaseCycles
        End If

    End Sub

    ''' <summary>
    ''' Sets the fixed costs for the zero-page-pointer-plus-Y forms: 5 cycles, or 6 when adding nReg
    ''' changes bits 8–15 of nBaseAddress. It sets m_bPageBoundaryCrossed on a crossing and never
    ''' clears it.
    ''' </summary>
    Private Sub CheckIndirectPageBoundary(ByVal nBaseAddress As Integer, ByVal nReg As Integer)

        If (nBaseAddress And &HFF00) <> ((nBaseAddress + nReg) And &HFF00) Then
            Me.m_nLastInstructionCycles = 6
            Me.m_bPageBoundaryCrossed = True
        Else
            Me.m_nLastInstructionCycles = 5
        End If

    End Sub

#End Region


#Region " Arithmetic Functions "

    ''' <summary>
    ''' Binary add of nValue and the carry into A, with carry out set when the sum leaves 0–255. For
    ''' example, $FF + $01 gives $100, so A = 0 with C and Z set.
    ''' </summary>
    Private Sub AddWithCarry(ByVal nValue As Integer)

        Dim nResult As Integer
        Dim n As Integer

        nResult = m_AReg + nValue
        If CarryFlagSet() = True Then nResult += 1

        If (nResult >= 0 And nResult <= 255) Then
            ClearCarryFlag()
        Else
            SetCarryFlag()
        End If

        ' V uses the sign rule: bit 7 is set in both Xors only when the two operands share a sign
        ' that the result lacks. For example, $50 + $50 = $A0 sets V and N and leaves C clear.
        n = (nResult Xor m_AReg) And ((nResult Xor nValue) And 128)

        If n <> 0 Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If

        m_AReg = nResult And 255
        SetNZFlags(m_AReg)

    End Sub

    ''' <summary>
    ''' Decimal-mode add: each byte is split into its two hex digits as text, and Val turns each
    ''' digit back into a number, so the operands are treated as packed BCD. For example, $45 + $38
    ''' gives a low sum of 13, which is stored as 3 with 1 carried, and a high sum of 8, so A = $83.
    ''' V is not changed.
    ''' </summary>
    Private Sub AddBCDWithCarry(ByVal nValue As Integer)

        Dim nRegLowNibble As String = Right(m_AReg.ToString("X2"), 1)
        Dim nValueLowNibble As String = Right(nValue.ToString("X2"), 1)
        Dim nRegHighNibble As String = Left(m_AReg.ToString("X2"), 1)
        Dim nValueHighNibble As String = Left(nValue.ToString("X2"), 1)

        Dim nResultLo As Integer = Val(nRegLowNibble) + Val(nValueLowNibble)
        Dim nResultHi As Integer
        Dim nResult As Integer
        Dim szTemp As String

        If (CarryFlagSet() = True) Then
            nResultLo += 1
        End If

        nResultHi = Val(nRegHighNibble) + Val(nValueHighNibble)


        If nResultLo >= 10 Then
            nResultHi += 1
            nResultLo -= 10
        End If


        nResult = (nResultHi * 16) + nResultLo

        ' A high sum above 9 sets carry and keeps only its units digit. For example, $75 + $38
        ' gives a high sum of 11, so A = $13 with carry set.
        If nResultHi > 9 Then
            SetCarryFlag()
            szTemp = Right(nResultHi.ToString("00"), 1)
            nResult = (Val(szTemp) * 16) + nResultLo
        Else
            ClearCarryFlag()
        End If

        m_AReg = nResult And 255
        SetNZFlags(m_AReg)

    End Sub

    ''' <summary>
    ''' A nibble-based variant: it adds the low and high nibbles separately, adds 1 to the high
    ''' nibble when the low sum exceeds 9, and zeroes the high nibble with carry set when it exceeds
    ''' 9. It ignores the incoming carry and, unlike AddBCDWithCarry, sets V with the binary sign
    ''' rule.
    ''' </summary>
    Private Sub AddBCDWithCarryBAK(ByVal nValue As Integer)

        Dim nResult As Integer = (m_AReg And &HF) + (nValue And &HF)
        Dim nRegHiNibble As Integer = (m_AReg And &HF0) >> 4
        Dim nRegLoNibble As Integer = m_AReg And &HF
        Dim nValueHiNibble As Integer = (nValue And &HF0) >> 4
        Dim nResultLoNibble As Integer = (nValue And &HF) + nRegLoNibble
        Dim nResultHiNibble As Integer = nValueHiNibble + nRegHiNibble

        If nResultLoNibble > 9 Then nResultHiNibble += 1

        If nResultHiNibble > 9 Then
            nResultHiNibble = 0
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nResult = (nResultHiNibble << 4) + nResultLoNibble

        If ((((nResult Xor m_AReg) And (nResult Xor nValue)) And &H80) <> 0) Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If

        Me.m_AReg = nResult And 255
        SetNZFlags(Me.m_AReg)

    End Sub

    ''' <summary>
    ''' Binary subtract with borrow, where a clear carry flag takes one extra off. The Integer
    ''' result can go below zero, and And 255 wraps it. For example, A = $10, value $20 with carry
    ''' set gives -16, which is stored as $F0 with carry clear and N set.
    ''' </summary>
    Private Sub SubWithCarry(ByVal nValue As Integer)

        nValue = nValue And 255
        Dim nResult As Integer = 0
        Dim nCarry As Integer = 0

        If CarryFlagSet() = False Then nCarry = 1

        nResult = m_AReg - nValue - nCarry

        Dim nResult2 As Integer = 0
        ' The borrow is derived a second time from the unchanged carry flag. Both reads must come
        ' before SetCarryFlag or ClearCarryFlag runs.
        If CarryFlagSet() = False Then nResult2 = 1

        ' Carry ends set only when no borrow was needed, that is, when the value plus borrow does
        ' not exceed A.
        If (nValue + nResult2) > m_AReg Then

            ClearCarryFlag()
        Else
            SetCarryFlag()
        End If

        ' A = $80 with a result of 127 sets V directly. All other cases set V when A and the value
        ' differ in sign and the result's sign differs from A.
        If nResult = 127 And m_AReg = 128 Then
            SetOverflowFlag()
        Else
            If ((m_AReg Xor nValue) And (m_AReg Xor nResult) And &H80) <> 0 Then
                SetOverflowFlag()
            Else
                ClearOverflowFlag()
            End If
        End If

        m_AReg = nResult And 255
        SetNZFlags(m_AReg)

    End Sub

    ''' <summary>
    ''' Decimal-mode subtract: each byte is read as a two-digit decimal number from its hex digits,
    ''' so $42 becomes 42. A clear carry takes 1 more off. A negative difference becomes 100 minus
    ''' its size and clears carry; otherwise carry is set. For example, $12 - $25 with carry set
    ''' gives -13, then 87, stored as $87 with carry clear. V is not changed.
    ''' </summary>
    Private Sub SubBCDWithCarry(ByVal nValue As Integer)

        Dim nLowNibbleReg As String = Right(m_AReg.ToString("X2"), 1)
        Dim nLowNibbleVal As String = Right(nValue.ToString("X2"), 1)
        Dim nHighNibbleReg As String = Left(m_AReg.ToString("X2"), 1)
        Dim nHighNibbleVal As String = Left(nValue.ToString("X2"), 1)


        Dim nCarry As Boolean = True
        Dim nResult As Integer
        Dim nRes As Integer

        nRes = Val(nHighNibbleReg) * 10.0 + Val(nLowNibbleReg)

        nRes = nRes - (Val(nHighNibbleVal) * 10.0 + Val(nLowNibbleVal))
        If CarryFlagSet() = False Then nRes -= 1

        If nRes < 0 Then
            nRes = 100 - Math.Abs(nRes)
            nCarry = False
        End If

        ' Repacks the decimal result as tens * 16 + units, so 87 becomes $87.
        nResult = Int(nRes / 10.0) * 16 + nRes Mod 10

        If nCarry = True Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        Me.m_AReg = nResult And 255
        SetNZFlags(Me.m_AReg)

    End Sub

#End Region


#Region " Basic CPU Operations "

    ''' <summary>
    ''' Applies a taken branch's offset byte. For bytes above 127, the adjusted value nOffset - 254
    ''' already includes the two-byte step past the branch. So $FE gives 0 and lands back on the
    ''' branch itself, and $80 gives -126. Bytes 0–127 get 2 added, so $05 moves m_PCReg 7 bytes
    ''' forward.
    ''' </summary>
    Private Sub UpdatePCRelative(ByVal nOffset As Integer)

        Dim nOldPC As Integer
        Dim nNewPC As Integer

        If (nOffset > 127) Then

            nOffset = ((255 - nOffset) * -1) + 1

        Else
            nOffset += 2

        End If

        nOldPC = Me.m_PCReg + 2
        m_PCReg += nOffset
        nNewPC = Me.m_PCReg

        ' The page test compares the address after the branch with the target. A taken branch
        ' costs 3 cycles, or 4 when the high bytes differ.
        If (((nOldPC And &HFF00) <> (nNewPC And &HFF00))) Then

            Me.m_nLastInstructionCycles = 4
            m_bPageBoundaryCrossed = True
        Else
            Me.m_nLastInstructionCycles = 3
        End If

    End Sub

    ''' <summary>
    ''' Tests bit 7 only, so values wider than a byte work too; for example, $1A0 counts as
    ''' negative.
    ''' </summary>
    Private Function IsNegative(ByVal nVal As Integer)

        If (nVal And &H80) = &H80 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Tests bit 8, where a left shift or a 9-bit sum leaves the carry out.
    ''' </summary>
    Private Function IsCarry(ByVal nVal As Integer)

        If (nVal And &H100) = &H100 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Each call also forces bit 5 ($20) of m_SRReg on; this is the 6502 status bit that always
    ''' reads as 1. Zero is judged on the low 8 bits only, so the compare helpers' 9-bit difference
    ''' of 256 counts as zero.
    ''' </summary>
    Private Sub SetNZFlags(ByVal nVal As Integer)


        m_SRReg = (m_SRReg Or &H20)

        If ((nVal And &HFF) = 0) Then
            SetZeroFlag()
        Else
            ClearZeroFlag()
        End If

        If IsNegative(nVal) Then
            SetNegativeFlag()
        Else
            ClearNegativeFlag()
        End If

    End Sub

#End Region


#Region " Comparison Functions "

    ''' <summary>
    ''' The compare helpers compute nReg + 256 - nVal. This exceeds 255 exactly when nReg &gt;=
    ''' nVal, which sets carry, and its low byte gives N and Z. For example, A = $05 against $07
    ''' gives 254, so carry and Z are clear and N is set; equal values give 256, so carry and Z are
    ''' set. No register changes and no cycle count is set here.
    ''' </summary>
    Private Sub CompareImmediate(ByVal nReg As Integer)

        Dim nVal As Integer

        nVal = m_byBuffer(m_PCReg + 1)

        If ((nReg + 256 - nVal) > 255) Then SetCarryFlag() Else ClearCarryFlag()

        nVal = (nReg + 256 - nVal)
        SetNZFlags(nVal)

    End Sub

    ''' <summary>
    ''' Reads the compared byte from the absolute address in the two operand bytes, low byte first.
    ''' </summary>
    Private Sub CompareAbs(ByVal nReg As Integer)

        Dim nAddress As Integer
        Dim nVal As Integer

        nAddress = (m_byBuffer(m_PCReg + 2) * 256) + m_byBuffer(m_PCReg + 1)
        nVal = m_byBuffer(nAddress)

        If ((nReg + 256 - nVal) > 255) Then SetCarryFlag() Else ClearCarryFlag()

        nVal = (nReg + 256 - nVal)
        SetNZFlags(nVal)

    End Sub

    ''' <summary>
    ''' Adds X to the absolute address. Outside effective-address mode, CheckPageBoundary charges 4
    ''' cycles, or 5 on a page crossing, before the compare.
    ''' </summary>
    Private Sub CompareAbsX(ByVal nReg As Integer)

        Dim nAddress As Integer
        Dim nVal As Integer

        nAddress = (m_byBuffer(m_PCReg + 2) * 256) + m_byBuffer(m_PCReg + 1) + m_XReg


        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
            Exit Sub
        Else
            CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
        End If

        nVal = m_byBuffer(nAddress)

        If ((nReg + 256 - nVal) > 255) Then SetCarryFlag() Else ClearCarryFlag()

        nVal = (nReg + 256 - nVal)
        SetNZFlags(nVal)

    End Sub

    ''' <summary>
    ''' Same as CompareAbsX but indexed by Y, with the same 4-or-5 cycle rule.
    ''' </summary>
    Private Sub CompareAbsY(ByVal nReg As Integer)

        Dim nAddress As Integer
        Dim nVal As Integer

        nAddress = (m_byBuffer(m_PCReg + 2) * 256) + m_byBuffer(m_PCReg + 1) + m_YReg


        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
            Exit Sub
        Else
            CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
        End If

        nVal = m_byBuffer(nAddress)

        If ((nReg + 256 - nVal) > 255) Then SetCarryFlag() Else ClearCarryFlag()

        nVal = (nReg + 256 - nVal)
        SetNZFlags(nVal)

    End Sub

    ''' <summary>
    ''' Uses the single operand byte as a zero-page address. The effective-address text is still
    ''' written as four hex digits.
    ''' </summary>
    Private Sub CompareZeroPage(ByVal nReg As Integer)

        Dim nAddress As Integer
        Dim nVal As Integer

        nAddress = m_byBuffer(m_PCReg + 1)

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
            Exit Sub
        End If

        nVal = m_byBuffer(nAddress)

        If ((nReg + 256 - nVal) > 255) Then SetCarryFlag() Else ClearCarryFlag()

        nVal = (nReg + 256 - nVal)
        SetNZFlags(nVal)

    End Sub

    ''' <summary>
    ''' Adding X wraps within zero page, so $F0 + $20 reads address $10.
    ''' </summary>
    Private Sub CompareZeroPageX(ByVal nReg As Integer)

        Dim nAddress As Integer
        Dim nVal As Integer

        nAddress = m_byBuffer(m_PCReg + 1) + m_XReg
        If nAddress > 255 Then nAddress = nAddress And 255

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
            Exit Sub
        End If

        nVal = m_byBuffer(nAddress)

        If ((nReg + 256 - nVal) > 255) Then SetCarryFlag() Else ClearCarryFlag()

        nVal = (nReg + 256 - nVal)
        SetNZFlags(nVal)

    End Sub

    ''' <summary>
    ''' Uses the same wrapped operand + X pointer fetch as SBCIndxInd. This helper sets no cycle
    ''' count.
    ''' </summary>
    Private Sub CompareIndxInd(ByVal nReg As Integer)

        Dim nLowByteAddress As Integer
        Dim nHighByteAddress As Integer
        Dim nEffectiveAddress As Integer

        nLowByteAddress = m_byBuffer(m_PCReg + 1) + m_XReg
        If nLowByteAddress > 255 Then nLowByteAddress = nLowByteAddress And 255

        nHighByteAddress = m_byBuffer(nLowByteAddress)
        nEffectiveAddress = (m_byBuffer((nLowByteAddress + 1) And 255) * 256) + nHighByteAddress

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
        Else
            Dim nVal As Integer
            nVal = m_byBuffer(nEffectiveAddress)
            If ((nReg + 256 - nVal) > 255) Then SetCarryFlag() Else ClearCarryFlag()
            nVal = (nReg + 256 - nVal)
            SetNZFlags(nVal)
        End If

    End Sub

    ''' <summary>
    ''' Uses pointer-plus-Y addressing as in ADCIndIndy. The effective-address exit comes before the
    ''' page check, so no cycles are charged in that mode.
    ''' </summary>
    Private Sub CompareIndIndx(ByVal nReg As Integer)

        Dim nLowByteAddress As Integer
        Dim nHighByteAddress As Integer
        Dim nEffectiveAddress As Integer

        nLowByteAddress = m_byBuffer(m_byBuffer(m_PCReg + 1))
        nHighByteAddress = m_byBuffer((m_byBuffer(m_PCReg + 1) + 1) And 255)
        nEffectiveAddress = (nHighByteAddress * 256) + nLowByteAddress + m_YReg

        If m_bGetEffectiveAddress = True Then
            m_szEffectiveAddress = m_szEA & nEffectiveAddress.ToString("X4")
            Exit Sub
        Else
            CheckIndirectPageBoundary(((nHighByteAddress * 256) + nLowByteAddress), m_YReg)
        End If

        Dim nVal As Integer

        nVal = m_byBuffer(nEffectiveAddress)

        If ((nReg + 256 - nVal) > 255) Then SetCarryFlag() Else ClearCarryFlag()

        nVal = (nReg + 256 - nVal)
        SetNZFlags(nVal)

    End Sub

#End Region


#Region " Utility Functions "

    ''' <summary>
    ''' Trims A, X, Y and SP to their low 8 bits, dropping any bit 8 left by shifts or sums. The
    ''' status register and PC are not touched.
    ''' </summary>
    Private Sub ConvertRegisters()

        m_AReg = m_AReg And &HFF
        m_XReg = m_XReg And &HFF
        m_YReg = m_YReg And &HFF
        m_SPReg = m_SPReg And &HFF

    End Sub

    ''' <summary>
    ''' The old bit 0 is captured before the shift, and the carry flag is read before it is
    ''' replaced. So the old carry moves into bit 7 while bit 0 moves out to carry. For example, $01
    ''' with carry set returns $80 with carry set.
    ''' </summary>
    Private Function RotateRight(ByVal byValue As Byte) As Byte

        Dim byTemp As Byte = byValue
        Dim bLowBit As Boolean

        bLowBit = (byTemp And &H1) = 1
        byTemp = byTemp >> 1

        If CarryFlagSet() = True Then byTemp += &H80

        If bLowBit = True Then SetCarryFlag() Else ClearCarryFlag()

        Return byTemp And &HFF

    End Function

    ''' <summary>
    ''' Bit 0 goes to carry and bit 7 of the result is always 0. For example, $81 returns $40 with
    ''' carry set.
    ''' </summary>
    Private Function LogicalShiftRight(ByVal byValue As Byte) As Byte

        Dim byTemp As Byte = byValue
        Dim bLowBit As Boolean
        Dim bRes As Byte

        bLowBit = (byTemp And &H1) = 1
        bRes = (byTemp >> 1) And &H7F


        If bLowBit = True Then SetCarryFlag() Else ClearCarryFlag()

        Return bRes And &HFF

    End Function

#End Region

End Class
