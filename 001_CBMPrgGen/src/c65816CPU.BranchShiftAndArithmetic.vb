' Emulates a set of 65816/6502 instructions over the flat memory array m_byBuffer:
' indirect-indexed loads, stores and logic, the eight conditional branches, the accumulator shifts
' and rotates, and the arithmetic and compare helpers these call. Each opcode handler follows one
' pattern driven by two flags. When m_bExecute is false, it only zeroes the cycle count and steps
' PC over the instruction. When m_bGetEffectiveAddress is true, it writes an address string into
' m_szEffectiveAddress and leaves PC where it is. Otherwise it updates registers, memory and
' flags, adjusts m_nLastInstructionCycles and then advances or retargets PC. In8BitEmuMode picks
' the register width on each call, and flags go through SetNZFlags for byte results or
' Set65816Flags for width-dependent ones.
Imports CBMPrgGen.AssemblerConstants

Partial Public Class c65816CPU
#Region "REGISTERS"

#End Region

    ''' <summary>
    ''' Compares the accumulator with memory reached through a zero-page pointer plus Y. The mode
    ''' selects the 8-bit or 16-bit compare helper. The effective-address query answers with the
    ''' blank string rather than an address.
    ''' </summary>
    Private Sub CMPIndIndx()
        If m_bExecute Then

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                If In8BitEmuMode() Then
                    CompareIndIndx(m_AReg)
                Else
                    CompareIndIndx16Bit(m_AReg)
                End If

                ' These increments add to whatever count m_nLastInstructionCycles already holds,
                ' because this handler sets no base count of its own.
                If Not In8BitEmuMode() Then
                    m_nLastInstructionCycles += 1
                End If


                ' A direct-page register whose low byte is non-zero costs one more cycle.
                If (Me.DPReg And &HFF) > 0 Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        ' The query path returned earlier, so only the executed and non-executed paths step PC
        ' past the opcode and operand byte.
        m_PCReg += 2
    End Sub

    Private Sub EORIndIndx()
        If m_bExecute Then
            ' The operand byte is a zero-page address: the pointer's low byte is read there, its
            ' high byte from the next byte, and then Y is added. Example: operand &HFB holding
            ' &H00 and &HC0, with Y=5, gives nEA=&HC005.
            Dim nLL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nEA As Integer = (nHL * 256) + nLL + m_YReg

            If m_bGetEffectiveAddress Then
                ' Reports the prefix text followed by the address as four hex digits, for example
                ' "C005", and returns before PC moves.
                m_szEffectiveAddress = m_szEA + nEA.ToString("X4")
                Return
            Else
                ' CheckIndirectPageBoundary gets the pointer without Y and Y itself, not the
                ' summed nEA.
                CheckIndirectPageBoundary((nHL * 256) + nLL, m_YReg)
                Dim nOriginalValue As Integer = m_byBuffer(nEA)
                ' Only one byte is fetched, and masking with &HFF leaves an 8-bit result in A
                ' before N and Z are set.
                m_AReg = (m_AReg Xor nOriginalValue) And &HFF

                SetNZFlags(m_AReg)

                If Not In8BitEmuMode() Then
                    m_nLastInstructionCycles += 1
                End If

                If (Me.DPReg And &HFF) > 0 Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    Private Sub LDAIndIndx()
        If m_bExecute Then
            Dim nLL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nEA As Integer = (nHL * 256) + nLL + m_YReg
            ' The address is built the same way as in EORIndIndx, and the query likewise returns
            ' without moving PC.
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA + nEA.ToString("X4")
                Return
            Else
                CheckIndirectPageBoundary((nHL * 256) + nLL, m_YReg)
                ' A single byte replaces the whole previous accumulator value.
                m_AReg = m_byBuffer(nEA)
                SetNZFlags(m_AReg)

                'In 16 bit mode we take an extra cycle
                If Not In8BitEmuMode() Then
                    m_nLastInstructionCycles += 1
                End If

                ' The direct-page surcharge applies regardless of accumulator width.
                If (Me.DPReg And &HFF) > 0 Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    Private Sub ORAIndIndx()
        If m_bExecute Then
            Dim nLL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nEA As Integer = (nHL * 256) + nLL + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA + nEA.ToString("X4")
                Return
            Else
                CheckIndirectPageBoundary((nHL * 256) + nLL, m_YReg)

                Dim nOriginalValue As Integer = m_byBuffer(nEA)
                ' ORs in the fetched byte and masks the result to 8 bits, so N and Z describe that
                ' low byte.
                m_AReg = (m_AReg Or nOriginalValue) And &HFF
                SetNZFlags(m_AReg)

                'In 16 bit mode we take an extra cycle
                If Not In8BitEmuMode() Then
                    m_nLastInstructionCycles += 1
                End If

                If (Me.DPReg And &HFF) > 0 Then
                    m_nLastInstructionCycles += 1
                End If

            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    Private Sub SBCIndIndy()
        If m_bExecute Then
            Dim nLL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nEA As Integer = (nHL * 256) + nLL + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA + nEA.ToString("X4")
                Return
            Else
                CheckIndirectPageBoundary((nHL * 256) + nLL, m_YReg)
                ' The decimal flag selects BCD subtraction; otherwise binary subtraction is used.
                ' Both helpers leave A masked to 8 bits.
                If DecimalFlagSet() Then
                    SubBCDWithCarry(m_byBuffer(nEA))
                Else
                    SubWithCarry(m_byBuffer(nEA))
                End If

                ' N and Z are taken again from the new A.
                SetNZFlags(m_AReg)

                'In 16 bit mode we take an extra cycle
                If Not In8BitEmuMode() Then
                    m_nLastInstructionCycles += 1
                End If

                If (Me.DPReg And &HFF) > 0 Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    Private Sub STAIndIndx()
        If m_bExecute Then
            Dim nLL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nEA As Integer = (nHL * 256) + nLL + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA + nEA.ToString("X4")
                Return
            Else
                ' The store sets its own base count of 6, and the extras below add to it.
                m_byBuffer(nEA) = m_AReg And &HFF
                ' In 16-bit mode the accumulator's high byte goes to nEA+1, giving little-endian
                ' order.
                If Not In8BitEmuMode() Then
                    m_byBuffer(nEA + 1) = (m_AReg >> 8) And &HFF
                End If
                m_nLastInstructionCycles = 6

                'In 16 bit mode we take an extra cycle
                If Not In8BitEmuMode() Then
                    m_nLastInstructionCycles += 1
                End If

                ' The direct-page extra adds to the base of 6, so the count ranges from 6 to 8.
                If (Me.DPReg And &HFF) > 0 Then
                    m_nLastInstructionCycles += 1
                End If

            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Branches when carry is clear. A taken branch lets UpdatePCRelative set PC and a 3 or 4 cycle
    ''' count. A branch not taken steps over the two-byte instruction and leaves the cycle count as
    ''' it was.
    ''' </summary>
    Private Sub BCCRel()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                ' The query returns no address and leaves PC in place, because the PC updates sit
                ' only in the other branches.
                m_szEffectiveAddress = m_szEABlank
            Else
                If CarryFlagSet() Then
                    m_PCReg += 2
                Else
                    UpdatePCRelative(m_byBuffer(m_PCReg + 1))
                End If
            End If
        Else
            ' When not executing, the branch is never taken: PC always steps over the opcode and
            ' offset.
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If
    End Sub

    ''' <summary>
    ''' Mirror of BCCRel: the branch is taken when carry is set.
    ''' </summary>
    Private Sub BCSRel()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
            Else
                If CarryFlagSet() Then
                    UpdatePCRelative(m_byBuffer(m_PCReg + 1))
                Else
                    m_PCReg += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If

    End Sub

    ''' <summary>
    ''' Taken when the zero flag is set, with the same PC and cycle handling as BCCRel.
    ''' </summary>
    Private Sub BEQRel()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
            Else
                If ZeroFlagSet() Then
                    UpdatePCRelative(m_byBuffer(m_PCReg + 1))
                Else
                    m_PCReg += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If


    End Sub

    ''' <summary>
    ''' Taken when the negative flag is set.
    ''' </summary>
    Private Sub BMIRel()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
            Else
                If NegativeFlagSet() Then
                    UpdatePCRelative(m_byBuffer(m_PCReg + 1))
                Else
                    m_PCReg += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If


    End Sub

    ''' <summary>
    ''' Taken when the zero flag is clear.
    ''' </summary>
    Private Sub BNERel()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
            Else
                If ZeroFlagSet() Then
                    m_PCReg += 2
                Else
                    UpdatePCRelative(m_byBuffer(m_PCReg + 1))
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If


    End Sub

    ''' <summary>
    ''' Taken when the negative flag is clear.
    ''' </summary>
    Private Sub BPLRel()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
            Else
                If NegativeFlagSet() Then
                    m_PCReg += 2
                Else
                    UpdatePCRelative(m_byBuffer(m_PCReg + 1))
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If


    End Sub

    ''' <summary>
    ''' Taken when the overflow flag is clear.
    ''' </summary>
    Private Sub BVCRel()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
            Else
                If OverflowFlagSet() Then
                    m_PCReg += 2
                Else
                    UpdatePCRelative(m_byBuffer(m_PCReg + 1))
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If


    End Sub

    ''' <summary>
    ''' Taken when the overflow flag is set.
    ''' </summary>
    Private Sub BVSRel()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
            Else
                If OverflowFlagSet() Then
                    UpdatePCRelative(m_byBuffer(m_PCReg + 1))
                Else
                    m_PCReg += 2
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If

    End Sub


    Private Sub ASLAcc()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                Dim nOriginalValue As Integer = m_AReg
                ' The shift is done on the full integer before masking, so the bit pushed out is
                ' still there for the carry test.
                nOriginalValue = nOriginalValue << 1
                m_AReg = nOriginalValue And If(In8BitEmuMode(), &HFF, &HFFFF)
                SetNZFlags(m_AReg)

                ' Carry comes from bit 8 of the unmasked shift. Example: A=&HC0 shifts to &H180,
                ' so carry sets and A becomes &H80.
                If IsCarry(nOriginalValue) Then
                    SetCarryFlag()
                Else
                    ClearCarryFlag()
                End If

                ' Accumulator shifts and rotates here always cost 2 cycles.
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        ' This is a one-byte instruction, so PC moves by 1 whether or not it executed.
        m_PCReg += 1

    End Sub

    Private Sub LSRAcc()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                Dim nOriginal As Integer = m_AReg
                ' A 16-bit accumulator is shifted whole, bit 0 going to carry.
                If In8BitEmuMode() Then
                    ' The 8-bit case passes only the low byte to LogicalShiftRight, and its return
                    ' value becomes the new accumulator.
                    nOriginal = LogicalShiftRight(CByte(nOriginal And &HFF))
                Else
                    ' Bit 0 is tested before the shift discards it. Example: &H8001 sets carry and
                    ' leaves &H4000.
                    If (nOriginal And 1) = 1 Then SetCarryFlag() Else ClearCarryFlag()
                    nOriginal = nOriginal >> 1
                End If

                m_AReg = nOriginal
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1
    End Sub

    Private Sub ROLAcc()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                Dim nOriginal As Integer = m_AReg
                If CarryFlagSet() Then
                    ' The old carry enters at bit 0. Example in 8-bit mode: A=&H81 with carry set
                    ' gives &H103, so carry sets and A becomes &H03.
                    nOriginal = (nOriginal << 1) + 1
                Else
                    nOriginal = nOriginal << 1
                End If

                If nOriginal > 255 Then
                    SetCarryFlag()
                Else
                    ClearCarryFlag()
                End If

                ' The mask trims the result to the current accumulator width after the carry test
                ' has seen the unmasked value.
                m_AReg = nOriginal And If(In8BitEmuMode(), &HFF, &HFFFF)
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    Private Sub RORAcc()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Return
            Else
                Dim nOriginal As Integer = m_AReg
                ' A 16-bit accumulator is rotated whole, the old carry entering at bit 15.
                If In8BitEmuMode() Then
                    ' The 8-bit case passes only the low byte to RotateRight, which supplies the
                    ' rotated value.
                    nOriginal = RotateRight(CByte(nOriginal And &HFF))
                Else
                    ' The incoming carry must be captured before bit 0 overwrites the flag.
                    ' Example: A=&H0003 with carry set becomes &H8001, and carry stays set.
                    Dim nCarryIn As Integer = If(CarryFlagSet(), &H8000, 0)
                    If (nOriginal And 1) = 1 Then SetCarryFlag() Else ClearCarryFlag()
                    nOriginal = (nOriginal >> 1) Or nCarryIn
                End If

                m_AReg = nOriginal
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1
    End Sub


    ''' <summary>
    ''' Binary add with carry for the 16-bit accumulator. Carry is set when the sum leaves the range
    ''' 0 to 65535. V is set when bit 15 of the result differs from bit 15 of both inputs. Example:
    ''' &amp;H7FFF plus 1 with carry clear gives &amp;H8000, carry clear, V set.
    ''' </summary>
    Private Sub AddWithCarry16Bit(ByVal nValue As Integer)

        Dim nResult As Integer = m_AReg + nValue

        If CarryFlagSet() Then
            nResult += 1
        End If

        If nResult >= 0 And nResult <= 65535 Then
            ClearCarryFlag()
        Else
            SetCarryFlag()
        End If

        ' The masked integer counts as True whenever it is non-zero.
        If ((nResult Xor m_AReg) And (nResult Xor nValue) And &H8000) Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If

        ' The mask depends on the mode. Set65816Flags then takes Z from 16 bits and N from bit 7
        ' or bit 15.
        m_AReg = (nResult And If(In8BitEmuMode(), &HFF, &HFFFF))
        Set65816Flags(m_AReg)


    End Sub


    ''' <summary>
    ''' Runs the same digit-by-digit decimal add as AddBCDWithCarry on the low bytes of A and the
    ''' operand, storing an 8-bit result.
    ''' </summary>
    Private Sub AddBCDWithCarry16Bit(ByVal nValue As Integer)
        Dim nResult As Integer = (m_AReg And &HF) + (nValue And &HF)
        If CarryFlagSet() Then
            nResult += 1
        End If
        If (nResult > 9) Then
            nResult += 6
        End If

        If (nResult <= &HF) Then
            nResult = (nResult And &HF) + (m_AReg And &HF0) + (nValue And &HF0)
        Else
            nResult = (nResult And &HF) + (m_AReg And &HF0) + (nValue And &HF0) + &H10
        End If

        If ((nResult Xor m_AReg) And (nResult Xor nValue) And &H80) Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If
        If (nResult And &H1F0) > &H90 Then
            nResult += &H60
        End If

        If (nResult > &H99) Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If
        m_AReg = nResult And &HFF
        SetNZFlags(m_AReg)
    End Sub

    ''' <summary>
    ''' Follows SubWithCarry step for step on the low byte, but finishes with Set65816Flags instead
    ''' of SetNZFlags.
    ''' </summary>
    Private Sub SubWithCarry16Bit(ByVal nValue As Integer)

        nValue = nValue Xor &HFF

        Dim nResult As Integer = m_AReg + nValue
        If CarryFlagSet() Then
            nResult += 1
        End If

        If nResult >= &H100 Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If
        If ((nResult Xor m_AReg) And (nResult Xor nValue) And &H80) Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If
        m_AReg = nResult And &HFF
        Set65816Flags(m_AReg)
    End Sub

    ''' <summary>
    ''' Same decimal subtraction as SubBCDWithCarry, with the flags finished through Set65816Flags.
    ''' </summary>
    Private Sub SubBCDWithCarry16Bit(ByVal nValue As Integer)
        Dim nResult As Integer = (m_AReg And &HF) - (nValue And &HF)
        If Not CarryFlagSet() Then
            nResult -= 1
        End If
        Dim bPositiveResult As Boolean = (nResult + (m_AReg And &HF0) - (nValue And &HF0)) >= 0
        If (nResult And &H10) > 0 Then
            nResult = ((nResult - 6) And &HF) Or ((m_AReg And &HF0) - (nValue And &HF0) - &H10)
        Else
            nResult = (nResult And &HF) Or ((m_AReg And &HF0) - (nValue And &HF0))
        End If
        If (nResult And &H100) > 0 Then
            nResult -= &H60
        End If
        m_AReg = nResult And &HFF
        If bPositiveResult Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If
        If ((nResult Xor m_AReg) And (nResult Xor nValue) And &H80) Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If
        Set65816Flags(m_AReg)
    End Sub

    ''' <summary>
    ''' 8-bit binary ADC. Example: &amp;H50 plus &amp;H50 with carry clear gives &amp;HA0. Both
    ''' inputs have bit 7 clear and the result has it set, so V sets, carry stays clear and N sets.
    ''' </summary>
    Private Sub AddWithCarry(ByVal nValue As Integer)

        Dim nResult As Integer = m_AReg + nValue

        If CarryFlagSet() Then
            nResult += 1
        End If

        If nResult >= 0 And nResult <= 255 Then
            ClearCarryFlag()
        Else
            SetCarryFlag()
        End If

        If ((nResult Xor m_AReg) And (nResult Xor nValue) And &H80) Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If

        m_AReg = (nResult And &HFF)

        SetNZFlags(m_AReg)
    End Sub


    ''' <summary>
    ''' 8-bit decimal ADC on packed BCD digits. Example: &amp;H58 plus &amp;H46 with carry clear:
    ''' the low digits give 14, which becomes 20 (&amp;H14). The high part becomes &amp;HA4, which
    ''' is corrected to &amp;H104. Carry sets and A becomes &amp;H04.
    ''' </summary>
    Private Sub AddBCDWithCarry(ByVal nValue As Integer)
        Dim nResult As Integer = (m_AReg And &HF) + (nValue And &HF)
        If CarryFlagSet() Then
            nResult += 1
        End If
        ' A low digit above 9 is pushed past &HF by adding 6, so a decimal carry shows up as a sum
        ' above &HF.
        If (nResult > 9) Then
            nResult += 6
        End If

        If (nResult <= &HF) Then
            nResult = (nResult And &HF) + (m_AReg And &HF0) + (nValue And &HF0)
        Else
            ' The &H10 carries the decimal carry out of the low digit into the high digit.
            nResult = (nResult And &HF) + (m_AReg And &HF0) + (nValue And &HF0) + &H10
        End If

        ' V is computed on the sum before the high-digit correction.
        If ((nResult Xor m_AReg) And (nResult Xor nValue) And &H80) Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If
        ' &H1F0 keeps the high digit and the ninth bit. Above &H90 the high digit has passed 9,
        ' and adding &H60 corrects it.
        If (nResult And &H1F0) > &H90 Then
            nResult += &H60
        End If

        If (nResult > &H99) Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If
        m_AReg = nResult And &HFF
        SetNZFlags(m_AReg)

    End Sub

    ''' <summary>
    ''' Subtracts by adding the one's complement plus carry, so carry set means no borrow. Example:
    ''' A=&amp;H10, operand &amp;H20, carry set gives &amp;H10+&amp;HDF+1=&amp;HF0. Carry clears
    ''' (borrow), A becomes &amp;HF0 and N sets.
    ''' </summary>
    Private Sub SubWithCarry(ByVal nValue As Integer)

        nValue = nValue Xor &HFF

        Dim nResult As Integer = m_AReg + nValue
        If CarryFlagSet() Then
            nResult += 1
        End If

        If nResult >= &H100 Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If
        ' V uses the inverted operand, so it flags a signed overflow of the subtraction.
        If ((nResult Xor m_AReg) And (nResult Xor nValue) And &H80) Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If

        m_AReg = (nResult And &HFF)


        SetNZFlags(m_AReg)
    End Sub

    ''' <summary>
    ''' 8-bit decimal SBC. Example: A=&amp;H42, operand &amp;H15, carry set: the low digits give -3,
    ''' corrected to 7. The high part gives &amp;H20, so A becomes &amp;H27 with carry set.
    ''' </summary>
    Private Sub SubBCDWithCarry(ByVal nValue As Integer)

        Dim nResult As Integer = (m_AReg And &HF) - (nValue And &HF)
        If Not CarryFlagSet() Then
            nResult -= 1
        End If
        ' Carry (no borrow) is decided from the whole difference before any decimal correction.
        Dim bPositiveResult As Boolean = (nResult + (m_AReg And &HF0) - (nValue And &HF0)) >= 0
        ' A negative low-digit difference has bit 4 set in two's complement. The digit then loses
        ' 6, and &H10 is borrowed from the high digits.
        If (nResult And &H10) > 0 Then
            nResult = ((nResult - 6) And &HF) Or ((m_AReg And &HF0) - (nValue And &HF0) - &H10)
        Else
            nResult = (nResult And &HF) Or ((m_AReg And &HF0) - (nValue And &HF0))
        End If
        ' Bit 8 set means the high digits went negative, and subtracting &H60 brings them back
        ' into 0 to 9. Example: A=&H10 minus &H20 with carry set gives -&H10, then a low byte of
        ' &H90 with carry clear.
        If (nResult And &H100) > 0 Then
            nResult -= &H60
        End If
        m_AReg = nResult And &HFF
        If bPositiveResult Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If
        If ((nResult Xor m_AReg) And (nResult Xor nValue) And &H80) Then
            SetOverflowFlag()
        Else
            ClearOverflowFlag()
        End If

        SetNZFlags(m_AReg)

    End Sub


    ''' <summary>
    ''' Moves PC to the target of a taken short branch and records its cycle cost.
    ''' </summary>
    Private Sub UpdatePCRelative(ByVal nOffset As Integer)

        ' Offsets above &H7F are negative. The target is the address after the two-byte branch
        ' plus the signed offset. So &HFE becomes 0 (a branch to itself), &H80 becomes -126, and a
        ' forward offset of 5 becomes +7.
        If nOffset > &H7F Then
            nOffset = (&HFF - nOffset) * -1 + 1
        Else
            nOffset = nOffset + 2
        End If
        Dim nPCReg As Integer = m_PCReg
        m_PCReg += nOffset

        ' Only the high bytes are compared. Landing in a different 256-byte page costs 4 cycles
        ' and sets m_bPageBoundaryCrossed; otherwise the cost is 3. This method never clears the
        ' flag.
        If (nPCReg And &HFF00) <> (m_PCReg And &HFF00) Then
            m_nLastInstructionCycles = 4
            m_bPageBoundaryCrossed = True
        Else
            m_nLastInstructionCycles = 3
        End If

    End Sub

    ''' <summary>
    ''' Same conversion for a 16-bit offset: &amp;HFFFE gives 0 and &amp;H0010 gives +18. The cycle
    ''' and page-crossing rules match UpdatePCRelative.
    ''' </summary>
    Private Sub UpdatePCRelativeLong(ByVal nOffset As Integer)
        If nOffset > &H7FFF Then
            nOffset = (&HFFFF - nOffset) * -1 + 1
        Else
            nOffset = nOffset + 2
        End If

        Dim nPCReg As Integer = m_PCReg
        m_PCReg += nOffset

        If (nPCReg And &HFF00) <> (m_PCReg And &HFF00) Then
            m_nLastInstructionCycles = 4
            m_bPageBoundaryCrossed = True
        Else
            m_nLastInstructionCycles = 3
        End If
    End Sub


    ''' <summary>
    ''' Tests bit 7 only, the sign bit of a byte.
    ''' </summary>
    Private Function IsNegative(ByVal nVal As Integer)
        If (nVal And &H80) = &H80 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Tests bit 8, the bit a left shift pushes out of a byte.
    ''' </summary>
    Private Function IsCarry(ByVal nVal As Integer)
        If (nVal And &H100) = &H100 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Z looks at all 16 low bits. The sign bit is bit 7 in 8-bit mode and bit 15 otherwise.
    ''' Example: &amp;H0080 in native mode sets neither Z nor N.
    ''' </summary>
    Private Sub Set65816Flags(ByVal nVal As Integer)
        If (nVal And &HFFFF) = 0 Then
            SetZeroFlag()
        Else
            ClearZeroFlag()
        End If
        If (nVal And If(In8BitEmuMode(), &H80, &H8000)) <> 0 Then
            SetNegativeFlag()
        Else
            ClearNegativeFlag()
        End If

    End Sub

    ''' <summary>
    ''' In emulation mode every call also turns on bit 5 of the status register, the 6502's unused
    ''' bit; in native mode that bit is the accumulator width (M) and stays as it is.
    ''' </summary>
    Private Sub SetNZFlags(ByVal nVal As Integer)
        If m_b6502EmulationMode Then m_SRReg = m_SRReg Or &H20
        ' Only the low byte decides Z, so a value such as &H100 counts as zero.
        If (nVal And &HFF) = 0 Then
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

    ''' <summary>
    ''' The compare helpers share one rule. Carry is set when nReg + 256 - operand exceeds &amp;HFF,
    ''' meaning the register is at least the operand, and N and Z come from the low byte of that
    ''' sum. Example: &amp;H20 against &amp;H20 gives &amp;H100, so carry and Z set.
    ''' </summary>
    Private Sub CompareAbsoluteLong(ByVal nReg As Integer)

        Dim nHH As Integer = m_byBuffer(m_PCReg + 2)
        Dim nHL As Integer = m_byBuffer(m_PCReg + 1)
        ' The data bank register supplies the bank, and the two operand bytes give the address
        ' within it.
        Dim nAddress As Integer = (m_DBReg * &H10000) + (nHH * 256) + nHL

        Dim nOriginal As Integer = m_byBuffer(nAddress)

        If (nReg + 256 - nOriginal) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginal = (nReg + 256 - nOriginal)

        SetNZFlags(nOriginal)
    End Sub

    Private Sub CompareAbsoluteLongIndexedX(ByVal nReg As Integer)

        Dim nHH As Integer = m_byBuffer(m_PCReg + 2)
        Dim nHL As Integer = m_byBuffer(m_PCReg + 1)
        ' X is added after the bank and address are combined, so indexing can carry into the bank
        ' byte.
        Dim nAddress As Integer = (m_DBReg * &H10000) + (nHH * 256) + nHL + m_XReg

        Dim nOriginal As Integer = m_byBuffer(nAddress)

        If (nReg + 256 - nOriginal) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginal = (nReg + 256 - nOriginal)

        SetNZFlags(nOriginal)
    End Sub

    Private Sub CompareDirectPageIndirect(ByVal nReg As Integer)

        ' The operand names a zero-page pointer whose two bytes give the address; no bank or index
        ' is added.
        Dim nLL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
        Dim nHL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)

        Dim nAddress As Integer = (nHL * 256) + nLL

        Dim nOriginal As Integer = m_byBuffer(nAddress)

        If (nReg + 256 - nOriginal) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginal = (nReg + 256 - nOriginal)

        SetNZFlags(nOriginal)
    End Sub

    Private Sub CompareDirectPageIndirectLong(ByVal nReg As Integer)

        Dim nLL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
        Dim nHL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
        ' A third pointer byte supplies the bank of the 24-bit address.
        Dim nHH As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2)

        Dim nAddress As Integer = (nHH * &H10000) + (nHL * 256) + nLL

        Dim nOriginal As Integer = m_byBuffer(nAddress)

        If (nReg + 256 - nOriginal) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginal = (nReg + 256 - nOriginal)

        SetNZFlags(nOriginal)
    End Sub

    Private Sub CompareDirectPageIndirectLongIndexedY(ByVal nReg As Integer)

        Dim nLL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
        Dim nHL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
        Dim nHH As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2)

        ' Y is added to the full 24-bit address read from the pointer.
        Dim nAddress As Integer = (nHH * &H10000) + (nHL * 256) + nLL + m_YReg

        Dim nOriginal As Integer = m_byBuffer(nAddress)

        If (nReg + 256 - nOriginal) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginal = (nReg + 256 - nOriginal)

        SetNZFlags(nOriginal)
    End Sub

    Private Sub CompareStackRelative(ByVal nReg As Integer)
        Dim nValue As Integer = m_byBuffer(m_PCReg + 1)

        ' The operand byte is an offset added to the stack pointer.
        Dim nStackValue As Integer = m_byBuffer(m_SPReg + nValue)
        Dim nOriginalValue As Integer = nStackValue

        If (nReg + 256 - nOriginalValue) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + 256 - nOriginalValue)

        SetNZFlags(nOriginalValue)

    End Sub

    Private Sub CompareStackRelativeIndIndexY(ByVal nReg As Integer)
        Dim nValue As Integer = m_byBuffer(m_PCReg + 1)

        ' StackRelativeIndIndexYAddress turns the operand byte into the address to read.
        Dim nLoc As Integer = StackRelativeIndIndexYAddress(nValue)

        Dim nOriginalValue As Integer = m_byBuffer(nLoc)

        If (nReg + 256 - nOriginalValue) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + 256 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub

    ''' <summary>
    ''' The two operand bytes form a little-endian value. Carry follows the shared rule widened with
    ''' &amp;H10000. Example: register &amp;H1234 against &amp;H1235 gives &amp;HFFFF, so carry
    ''' clears and N sets in native mode.
    ''' </summary>
    Private Sub CompareImmediate16Bit(ByVal nReg As Integer)
        Dim nHL As Integer = m_byBuffer(m_PCReg + 1)
        Dim nHH As Integer = m_byBuffer(m_PCReg + 2)

        Dim nValue As Integer = nHL + (nHH * 256)
        If (nReg + &H10000 - nValue) > &HFFFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nValue = (nReg + &H10000 - nValue)

        Set65816Flags(nValue)
    End Sub

    Private Sub CompareImmediate(ByVal nReg As Integer)

        Dim nOriginalValue As Integer = m_byBuffer(m_PCReg + 1)

        If (nReg + 256 - nOriginalValue) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + 256 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub


    Private Sub CompareAbs16Bit(ByVal nReg As Integer)

        Dim nHigh As Integer = m_byBuffer(m_PCReg + 2)
        Dim nLow As Integer = m_byBuffer(m_PCReg + 1)
        Dim nLoc As Integer = (nHigh * 256) + nLow

        ' Reads a little-endian word at the absolute address.
        Dim nOriginalValue As Integer = m_byBuffer(nLoc) + (m_byBuffer(nLoc + 1) * 256)

        If (nReg + &H10000 - nOriginalValue) > &HFFFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + &H10000 - nOriginalValue)

        Set65816Flags(nOriginalValue)
    End Sub

    Private Sub CompareAbs(ByVal nReg As Integer)

        Dim nHigh As Integer = m_byBuffer(m_PCReg + 2)
        Dim nLow As Integer = m_byBuffer(m_PCReg + 1)
        Dim nLoc As Integer = (nHigh * 256) + nLow

        Dim nOriginalValue As Integer = m_byBuffer(nLoc)

        If (nReg + 256 - nOriginalValue) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + 256 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub

    Private Sub CompareAbsX16Bit(ByVal nReg As Integer)

        Dim nHigh As Integer = m_byBuffer(m_PCReg + 2)
        Dim nLow As Integer = m_byBuffer(m_PCReg + 1)
        Dim nLoc As Integer = (nHigh * 256) + nLow + m_XReg
        ' Passes CheckPageBoundary a base of 4 and the X register before the operand is read.
        CheckPageBoundary(4, BoundaryRegister.XReg)

        Dim nOriginalValue As Integer = m_byBuffer(nLoc) + (m_byBuffer(nLoc + 1) * 256)

        If (nReg + &H10000 - nOriginalValue) > &HFFFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + &H10000 - nOriginalValue)

        Set65816Flags(nOriginalValue)
    End Sub

    Private Sub CompareAbsX(ByVal nReg As Integer)

        Dim nHigh As Integer = m_byBuffer(m_PCReg + 2)
        Dim nLow As Integer = m_byBuffer(m_PCReg + 1)
        Dim nLoc As Integer = (nHigh * 256) + nLow + m_XReg
        CheckPageBoundary(4, BoundaryRegister.XReg)

        Dim nOriginalValue As Integer = m_byBuffer(nLoc)

        If (nReg + 256 - nOriginalValue) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + 256 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub

    Private Sub CompareAbsY16Bit(ByVal nReg As Integer)

        Dim nHigh As Integer = m_byBuffer(m_PCReg + 2)
        Dim nLow As Integer = m_byBuffer(m_PCReg + 1)
        Dim nLoc As Integer = (nHigh * 256) + nLow + m_YReg
        ' Same as the X form, with Y as the index given to CheckPageBoundary.
        CheckPageBoundary(4, BoundaryRegister.YReg)
        Dim nOriginalValue As Integer = m_byBuffer(nLoc) + (m_byBuffer(nLoc + 1) * 256)

        If (nReg + &H10000 - nOriginalValue) > &HFFFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + &H10000 - nOriginalValue)

        Set65816Flags(nOriginalValue)
    End Sub

    Private Sub CompareAbsY(ByVal nReg As Integer)

        Dim nHigh As Integer = m_byBuffer(m_PCReg + 2)
        Dim nLow As Integer = m_byBuffer(m_PCReg + 1)
        Dim nLoc As Integer = (nHigh * 256) + nLow + m_YReg
        CheckPageBoundary(4, BoundaryRegister.YReg)
        Dim nOriginalValue As Integer = m_byBuffer(nLoc)

        If (nReg + 256 - nOriginalValue) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + 256 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub

    Private Sub CompareZeroPage16Bit(ByVal nReg As Integer)

        Dim nLoc As Integer = m_byBuffer(m_PCReg + 1)
        ' The word comes from the zero-page address and the byte after it.
        Dim nOriginalValue As Integer = m_byBuffer(nLoc) + (m_byBuffer(nLoc + 1) * 256)

        If (nReg + &H10000 - nOriginalValue) > &HFFFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + &H10000 - nOriginalValue)

        Set65816Flags(nOriginalValue)
    End Sub

    Private Sub CompareZeroPage(ByVal nReg As Integer)


        Dim nLoc As Integer = m_byBuffer(m_PCReg + 1)
        Dim nOriginalValue As Integer = m_byBuffer(nLoc)

        If (nReg + 256 - nOriginalValue) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + 256 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub

    Private Sub CompareZeroPageX(ByVal nReg As Integer)

        ' X is added to the operand byte to form the address.
        Dim nLoc As Integer = m_byBuffer(m_PCReg + 1) + m_XReg
        Dim nOriginalValue As Integer = m_byBuffer(nLoc)

        If (nReg + 256 - nOriginalValue) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + 256 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub

    Private Sub CompareIndxInd16Bit(ByVal nReg As Integer)

        ' X is added to the zero-page operand first; the pointer is read there, and then a word is
        ' read at the address it holds.
        Dim nLoc As Integer = m_byBuffer(m_PCReg + 1) + m_XReg
        Dim nLow As Integer = m_byBuffer(nLoc)
        Dim nHigh As Integer = m_byBuffer(nLoc + 1)

        Dim nManipLoc As Integer = (nHigh * 256) + nLow
        Dim nOriginalValue As Integer = m_byBuffer(nManipLoc) + (m_byBuffer(nManipLoc + 1) * 256)

        If (nReg + &H10000 - nOriginalValue) > &HFFFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + &H10000 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub

    Private Sub CompareIndxInd(ByVal nReg As Integer)


        Dim nLoc As Integer = m_byBuffer(m_PCReg + 1) + m_XReg
        Dim nLow As Integer = m_byBuffer(nLoc)
        Dim nHigh As Integer = m_byBuffer(nLoc + 1)

        Dim nManipLoc As Integer = (nHigh * 256) + nLow
        Dim nOriginalValue As Integer = m_byBuffer(nManipLoc)

        If (nReg + 256 - nOriginalValue) > &HFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + 256 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub

    Private Sub CompareIndIndx16Bit(ByVal nReg As Integer)

        Dim nLL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
        Dim nHL As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
        ' Y is added after the pointer is read, unlike the indexed-indirect form, where X is added
        ' before.
        Dim nManipLoc As Integer = (nHL * 256) + nLL + m_YReg
        CheckIndirectPageBoundary((nHL * 256) + nLL, m_YReg)

        Dim nOriginalValue As Integer = m_byBuffer(nManipLoc) + (m_byBuffer(nManipLoc + 1) * 256)

        If (nReg + &H10000 - nOriginalValue) > &HFFFF Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If

        nOriginalValue = (nReg + &H10000 - nOriginalValue)

        SetNZFlags(nOriginalValue)
    End Sub


End Class
