' Implements 65816 instruction handlers for long absolute X-indexed addressing, direct-page
' indirect addressing (plain and long Y-indexed), block moves, test-and-set/reset bits, store
' zero, and accumulator increment and decrement, all working on the shared m_byBuffer memory and
' register fields. Most handlers follow one shape. When m_bExecute is false they only zero
' m_nLastInstructionCycles and step m_PCReg past the operand bytes. When m_bGetEffectiveAddress is
' set they put the computed address, as six hex digits after m_szEA or as m_szEABlank, into
' m_szEffectiveAddress and return before touching memory, registers or PC. Otherwise they run the
' operation, pick 8- or 16-bit behaviour from In8BitEmuMode, set flags and record a cycle count.
Imports System.Windows

Partial Public Class c65816CPU

    'Store Accumulator in Memory
    Private Sub STAAbsoluteLong()
        ' The three operand bytes follow the opcode low byte first: bytes 34 12 7E at PC+1..PC+3
        ' give &H7E*65536 + &H12*256 + &H34 = &H7E1234.
        If m_bExecute Then
            Dim nAddress As Integer = 0


            'Bank Addressing 0 - 255
            nAddress = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            ' This early exit skips the PC increment at the end of the method, so a caller that
            ' only asks for the address sees m_PCReg unchanged.
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X6")
                Exit Sub
            End If

            ' The 16-bit store is little-endian: with A=&H1234, &H34 goes to nAddress and &H12 to
            ' nAddress+1.
            If In8BitEmuMode() Then
                m_byBuffer(nAddress) = m_AReg And &HFF
            Else
                m_byBuffer(nAddress) = m_AReg And &HFF
                m_byBuffer(nAddress + 1) = (m_AReg >> 8) And &HFF
            End If

            ' Base of 5 cycles, with one more when the accumulator is 16 bits wide.
            m_nLastInstructionCycles = 5
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

        Else
            ' When not executing, only the instruction length matters, so the cycles are zeroed
            ' but PC still moves past the opcode and three address bytes.
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 4
    End Sub

    Private Sub ORAAbsoluteLongIndexedX()
        If m_bExecute Then
            ' X is added after the full 24-bit base is built, so a carry out of the low 16 bits
            ' reaches the bank: base &H01FFFF with X=2 gives &H020001.
            Dim nAddress As Integer = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + XReg
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X6")
                Exit Sub
            End If

            m_nLastInstructionCycles = 5
            If In8BitEmuMode() Then
                ' In 8-bit mode the OR result is masked to &HFF, which drops any upper accumulator
                ' byte before SetNZFlags sees it.
                m_AReg = (m_AReg Or m_byBuffer(nAddress)) And &HFF
                SetNZFlags(m_AReg)
            Else
                ' No mask here, so A keeps its upper byte; the flags come from Set65816Flags on
                ' the full value.
                m_AReg = m_AReg Or m_byBuffer(nAddress)
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 4
    End Sub

    Private Sub ANDAbsoluteLongIndexedX()
        If m_bExecute Then
            Dim nAddress As Integer = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + XReg
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X6")
                Exit Sub
            End If

            m_nLastInstructionCycles = 5
            If In8BitEmuMode() Then
                ' The &HFF mask clears A's upper byte in 8-bit mode: A=&H12F0 and memory &H3C give
                ' &HF0 And &H3C = &H30.
                m_AReg = m_AReg And m_byBuffer(nAddress) And &HFF
                SetNZFlags(m_AReg)
            Else

                m_AReg = m_AReg And m_byBuffer(nAddress)
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 4
    End Sub

    Private Sub EORAbsoluteLongIndexedX()
        If m_bExecute Then


            Dim nAddress As Integer = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + XReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X6")
                Exit Sub
            End If

            m_nLastInstructionCycles = 5
            If In8BitEmuMode() Then
                ' Example in 8-bit mode: A=&H0F and memory &HFF give &HF0, so N is set and Z is
                ' clear.
                m_AReg = (m_AReg Xor m_byBuffer(nAddress)) And &HFF
                SetNZFlags(m_AReg)
            Else
                m_AReg = m_AReg Xor m_byBuffer(nAddress)
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 4
    End Sub

    Private Sub ADCAbsoluteLongIndexedX()
        If m_bExecute Then
            ' The index comes straight from the m_XReg field here, while ORA, AND and EOR above
            ' read it through XReg.
            Dim nAddress As Integer = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X6")
                Exit Sub
            End If

            Dim value As Integer

            If In8BitEmuMode() Then
                value = m_byBuffer(nAddress)
                ' The decimal flag picks BCD or binary addition. The flags set afterwards are
                ' taken from m_AReg once the helper returns.
                If DecimalFlagSet() Then
                    AddBCDWithCarry(value)
                Else
                    AddWithCarry(value)
                End If
                SetNZFlags(m_AReg)
                ' The cycle count is set separately in each branch: 5 in 8-bit mode and 6 in
                ' 16-bit mode.
                m_nLastInstructionCycles = 5
            Else
                value = m_byBuffer(nAddress)
                If DecimalFlagSet() Then
                    AddBCDWithCarry(value)
                Else
                    AddWithCarry(value)
                End If
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 4
    End Sub

    Private Sub STAAbsoluteLongIndexedX()
        If m_bExecute Then
            Dim nAddress As Integer = 0

            'Bank Addressing 0 - 255
            nAddress = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X6")
                Exit Sub
            End If

            ' The low byte is written in both widths. The high byte goes to nAddress+1 only when
            ' the accumulator is 16 bits.
            m_byBuffer(nAddress) = m_AReg And &HFF
            If Not In8BitEmuMode() Then
                m_byBuffer(nAddress + 1) = (m_AReg >> 8) And &HFF
            End If
            m_nLastInstructionCycles = 5
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 4
    End Sub

    Private Sub LDAAbsoluteLongIndexedX()
        If m_bExecute Then
            Dim nAddress As Integer = 0

            'Bank Addressing 0 - 255
            nAddress = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X6")
                Exit Sub
            End If

            ' The byte read from memory replaces A whole, and Set65816Flags is used in both
            ' widths.
            m_AReg = m_byBuffer(nAddress)
            Set65816Flags(m_AReg)
            m_nLastInstructionCycles = 5
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 4
    End Sub

    Private Sub CMPAbsoluteLongIndexedX()
        If m_bExecute Then
            ' The address is reported as blank because this handler leaves the address work to
            ' CompareAbsoluteLongIndexedX.
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            End If
            ' Passing m_AReg lets the shared compare helper work for the accumulator. The operand
            ' fetch and the flag updates happen inside it.
            CompareAbsoluteLongIndexedX(m_AReg)
            m_nLastInstructionCycles = 5
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 4
    End Sub

    Private Sub SBCAbsoluteLongIndexedX()
        If m_bExecute Then
            Dim nAddress As Integer = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X6")
                Exit Sub
            End If

            Dim value As Integer

            ' Works like ADC above: the decimal flag chooses SubBCDWithCarry or SubWithCarry, and
            ' the width gives 5 or 6 cycles.
            If In8BitEmuMode() Then
                value = m_byBuffer(nAddress)
                If DecimalFlagSet() Then
                    SubBCDWithCarry(value)
                Else
                    SubWithCarry(value)
                End If
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 5
            Else
                value = m_byBuffer(nAddress)
                If DecimalFlagSet() Then
                    SubBCDWithCarry(value)
                Else
                    SubWithCarry(value)
                End If
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 4
    End Sub

    'JMP - Absolute Indirect Long 65816
    Private Sub JMPAbsoluteIndirectLong()
        If m_bExecute Then
            ' The pointer location uses m_DBReg as its bank, with the two operand bytes below it:
            ' DB=&H01 and operand 00 20 give &H012000.
            Dim lAddress As Integer = m_DBReg * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' The bank register is cleared before the jump, and the target is a 16-bit value read
            ' little-endian at the pointer.
            m_DBReg = 0
            ' PC is replaced outright, so the execute path adds no instruction length. For
            ' example, bytes 00 80 at the pointer set PC to &H8000.
            m_PCReg = m_byBuffer(lAddress + 1) * 256 + m_byBuffer(lAddress)
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
            ' When not executing, PC skips the opcode and its two operand bytes.
            m_PCReg += 3
        End If

    End Sub

    'JML - Absolute Indirect Long 65816 (lol)
    Private Sub JMLAbsoluteIndirectLong()
        If m_bExecute Then
            ' Builds the pointer location from m_DBReg and the two operand bytes, then jumps the
            ' same way as JMPAbsoluteIndirectLong.
            Dim lAddress As Integer = m_DBReg * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            m_DBReg = 0
            m_PCReg = m_byBuffer(lAddress + 1) * 256 + m_byBuffer(lAddress)
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
        End If

    End Sub


    ' Increment Accumulator 65816 (Not sure if correct)
    Private Sub INCAccumulator()
        If m_bExecute Then
            ' The instruction has no operand, so the reported effective address is blank.
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            End If

            If In8BitEmuMode() Then
                m_AReg += 1
                ' The value wraps from &HFF to 0 in 8-bit mode and from &HFFFF to 0 in 16-bit
                ' mode. N and Z are then set from the result.
                If m_AReg > &HFF Then
                    m_AReg = 0
                End If
                SetNZFlags(m_AReg)
            Else
                m_AReg += 1
                If m_AReg > &HFFFF Then
                    m_AReg = 0
                End If
                Set65816Flags(m_AReg)
            End If
            ' Takes 2 cycles in either width.
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        ' Single-byte instruction: only the opcode is skipped.
        m_PCReg += 1
    End Sub

    ' Decrement Accumulator 65816 (Not sure if correct)
    Private Sub DECAccumulator()
        If m_bExecute Then
            ' The instruction has no memory operand, so the reported effective address is blank.
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            End If

            If In8BitEmuMode() Then
                m_AReg -= 1
                ' The value wraps from 0 to &HFF in 8-bit mode and to &HFFFF in 16-bit mode. N and
                ' Z are then set from the result.
                If m_AReg < 0 Then
                    m_AReg = &HFF
                End If
                SetNZFlags(m_AReg)
            Else
                m_AReg -= 1
                If m_AReg < 0 Then
                    m_AReg = &HFFFF
                End If
                Set65816Flags(m_AReg)
            End If
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        ' Single-byte instruction with a fixed cost of 2 cycles.
        m_PCReg += 1

    End Sub

    'Decrement 65816 (Not sure if correct)
    Private Sub DEAAccumulator()
    End Sub

    ''' <summary>
    ''' Moves a block of memory one byte at a time, walking from the highest address down. X and Y
    ''' are the source and destination indices, and A holds the byte count less one.
    ''' </summary>
    Private Sub MVPBlockMove()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            End If

            ' X and Y are used as plain indices into m_byBuffer, with no bank added. The first
            ' operand byte at PC+1 is kept only to load the data bank register afterwards.
            Dim rawXRegSourceAddress As Integer = m_XReg
            Dim rawYRegDestinationAddress As Integer = m_YReg
            Dim rawYRegDestinationBank As Integer = m_byBuffer(m_PCReg + 1)

            ' A holds the byte count less one: the loop runs from 0 to m_AReg, so it copies
            ' m_AReg + 1 bytes, and one byte when m_AReg is 0.
            Dim count As Integer = m_AReg
            Dim i As Integer
            For i = 0 To count
                ' Copying from the top down means that when the destination range lies above an
                ' overlapping source range, each source byte is read before it is overwritten.
                m_byBuffer(rawYRegDestinationAddress) = m_byBuffer(rawXRegSourceAddress)
                rawYRegDestinationAddress -= 1
                rawXRegSourceAddress -= 1
            Next
            ' X and Y end one below the lowest byte copied. For example, X = &H1005 and A = 3
            ' copy &H1005..&H1002 and leave X = &H1001.
            m_XReg = rawXRegSourceAddress

            m_YReg = rawYRegDestinationAddress

            ' A is left at &HFFFF, the 16-bit value of the count register once it has run past
            ' zero.
            m_AReg = &HFFFF
            ' DB takes the destination bank byte from the operand.
            m_DBReg = rawYRegDestinationBank

            If In8BitEmuMode() Then
            End If

            ' The cycles are 7 times the entry value of A: A=3 moves four bytes and records 21.
            m_nLastInstructionCycles = 7 * count
        Else
            m_nLastInstructionCycles = 0
        End If
        ' Opcode plus two bank bytes.
        m_PCReg += 3
    End Sub

    'Block_Move_Negative
    Private Sub MVNBlockMove()
        If m_bExecute Then

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            End If

            ' The registers play the same roles as in MVPBlockMove, but the copy walks upward from
            ' X and Y.
            Dim rawXRegSourceAddress As Integer = m_XReg
            Dim rawYRegDestinationAddress As Integer = m_YReg
            Dim rawYRegDestinationBank As Integer = m_byBuffer(m_PCReg + 1)

            Dim count As Integer = m_AReg
            Dim i As Integer
            ' Ascending copy: X=&H1000, Y=&H2000 and A=1 copy two bytes and leave X=&H1002 and
            ' Y=&H2002.
            For i = 0 To count
                m_byBuffer(rawYRegDestinationAddress) = m_byBuffer(rawXRegSourceAddress)
                rawYRegDestinationAddress += 1
                rawXRegSourceAddress += 1
            Next
            ' X and Y end one past the highest byte copied.
            m_XReg = rawXRegSourceAddress

            m_YReg = rawYRegDestinationAddress

            ' As in MVPBlockMove, A ends at &HFFFF and DB takes the operand bank byte.
            m_AReg = &HFFFF
            m_DBReg = rawYRegDestinationBank

            If In8BitEmuMode() Then
            End If

            ' The cycle count is 7 times the entry value of A, computed the same way as in
            ' MVPBlockMove.
            m_nLastInstructionCycles = 7 * count
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub TSBDirectPage()

        If m_bExecute Then
            Dim lAddress As Integer
            ' The operand byte indexes m_byBuffer directly to fetch a 16-bit pointer, and lAddress
            ' is where that pointer points. DPReg is not added. For example, operand &H10 with
            ' bytes 00 30 at &H10/&H11 gives &H3000.
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            ' The cycles start at 2 before the effective-address exit, so a query also leaves this
            ' value behind. Later steps add 2 for 16-bit width and 1 for a nonzero DP low byte.
            m_nLastInstructionCycles = 2
            lAddress = nHighByte * 256 + nLowByte
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            If In8BitEmuMode() Then
                Dim NValue As Byte = m_byBuffer(lAddress)
                ' The bits of A are ORed into the memory byte, and Z reports whether the stored
                ' byte is zero.
                m_byBuffer(lAddress) = m_AReg Or NValue

                If m_byBuffer(lAddress) = 0 Then
                    SetZeroFlag()
                Else
                    ClearZeroFlag()
                End If

            Else
                ' The 16-bit word is built little-endian, ORed with A and written back as two
                ' bytes: memory 0F 00 and A=&H0100 store 0F 01.
                Dim NValue As Integer = m_byBuffer(lAddress) + m_byBuffer(lAddress + 1) * 256
                m_byBuffer(lAddress) = (m_AReg Or NValue) And &HFF
                m_byBuffer(lAddress + 1) = ((m_AReg Or NValue) And &HFF00) >> 8

                If (m_byBuffer(lAddress) Or m_byBuffer(lAddress + 1)) = 0 Then
                    SetZeroFlag()
                Else
                    ClearZeroFlag()
                End If

                m_nLastInstructionCycles += 2
            End If
            ' One extra cycle is added when the low byte of the direct page register is nonzero.
            If (DPReg And &H00FF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'Test 65816 Bits (Not sure if correct)
    Private Sub TRBDirectPage()
        If m_bExecute Then
            Dim lAddress As Integer
            ' Uses the same pointer lookup through the operand byte as TSBDirectPage, with DPReg
            ' not added.
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            ' Base of 6 cycles, plus 2 for 16-bit width and 1 for a nonzero DP low byte, applied
            ' below.
            m_nLastInstructionCycles = 6
            lAddress = nHighByte * 256 + nLowByte
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            If In8BitEmuMode() Then
                Dim NValue As Byte = m_byBuffer(lAddress)
                ' Bits set in A are cleared in memory, and Z comes from A And the original value
                ' rather than from the stored byte. For example, A=&H0F and memory &H3C store &H30
                ' and clear Z, since &H0F And &H3C = &H0C.
                m_byBuffer(lAddress) = (Not m_AReg) And NValue

                If (m_AReg And NValue) = 0 Then
                    SetZeroFlag()
                Else
                    ClearZeroFlag()
                End If
            Else
                Dim NValue As Integer = m_byBuffer(lAddress) + m_byBuffer(lAddress + 1) * 256
                ' Not on an Integer also sets every bit above bit 15, so each half is masked on
                ' its own: the low byte with &HFF, the high byte with &HFF00 and then shifted down
                ' by 8.
                m_byBuffer(lAddress) = (Not m_AReg) And NValue And &HFF
                m_byBuffer(lAddress + 1) = ((Not m_AReg) And NValue And &HFF00) >> 8

                If (m_AReg And NValue) = 0 Then
                    SetZeroFlag()
                Else
                    ClearZeroFlag()
                End If
            End If
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 2
            End If
            If (DPReg And &H00FF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    ' STZ with direct page addressing mode
    Private Sub STZDirectPage()
        If m_bExecute Then
            Dim lAddress As Integer
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)

            ' The target comes from the same two-byte pointer lookup through the operand byte as
            ' TSB and TRB.
            lAddress = nHighByte * 256 + nLowByte
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' Zero is written to one byte in 8-bit mode and to two bytes in 16-bit mode.
            If In8BitEmuMode() Then
                m_byBuffer(lAddress) = 0
            Else
                m_byBuffer(lAddress) = 0
                m_byBuffer(lAddress + 1) = 0
            End If
            ' Base of 3 cycles, plus 1 for 16-bit width and 1 for a nonzero DP low byte.
            m_nLastInstructionCycles = 3
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
            If (DPReg And &H00FF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub ORADirectPageIndirectLongIndexedY()
        If m_bExecute Then
            ' The operand byte indexes a three-byte pointer in m_byBuffer (low, middle, bank). Y
            ' is added after the 24-bit value is built, so it can carry into the bank: pointer 00
            ' FF 01 with Y=&H200 gives &H020100.
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nMidByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2)
            Dim lAddress As Integer = nHighByte * 65536 + nMidByte * 256 + nLowByte + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' No &HFF mask is applied in either width. The flags are set at the end from the full
            ' m_AReg.
            m_AReg = m_AReg Or m_byBuffer(lAddress)
            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
            ' This handler tests the m_DPReg field directly; some other handlers read DPReg
            ' instead.
            If (m_DPReg And &HFF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
            Set65816Flags(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub ANDDirectPageIndirectLongIndexedY()
        If m_bExecute Then
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nMidByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2)
            Dim lAddress As Integer = nHighByte * 65536 + nMidByte * 256 + nLowByte + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' The result is unmasked in both widths, and the flags are set after the cycle count.
            m_AReg = m_AReg And m_byBuffer(lAddress)
            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
            If (m_DPReg And &HFF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
            Set65816Flags(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub EORDirectPageIndirectLongIndexedY()
        If m_bExecute Then
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nMidByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2)
            Dim lAddress As Integer = nHighByte * 65536 + nMidByte * 256 + nLowByte + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' Same flow as ORA and AND above, with XOR: A=&H00F0 and memory &HFF give &H000F.
            m_AReg = m_AReg Xor m_byBuffer(lAddress)
            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
            If (m_DPReg And &HFF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If

            Set65816Flags(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub
    Private Sub ADCDirectPageIndirectLongIndexedY()
        If m_bExecute Then
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nMiddleByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2)
            ' The cycle count is set before the effective-address exit, so a query leaves 6 in
            ' m_nLastInstructionCycles.
            m_nLastInstructionCycles = 6
            Dim lAddress As Integer = nHighByte * 65536 + nMiddleByte * 256 + nLowByte + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If


            Dim value As Integer

            ' The decimal flag chooses BCD or binary addition. Only the flag routine differs
            ' between the widths.
            If In8BitEmuMode() Then
                value = m_byBuffer(lAddress)
                If DecimalFlagSet() Then
                    AddBCDWithCarry(value)
                Else
                    AddWithCarry(value)
                End If
                SetNZFlags(m_AReg)
            Else
                value = m_byBuffer(lAddress)
                If DecimalFlagSet() Then
                    AddBCDWithCarry(value)
                Else
                    AddWithCarry(value)
                End If
                Set65816Flags(m_AReg)
            End If
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
            If (DPReg And &H00FF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    Private Sub STADirectPageIndirectLongIndexedY()
        If m_bExecute Then
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nMidByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2)
            Dim lAddress As Integer = nHighByte * 65536 + nMidByte * 256 + nLowByte + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' Same store pattern as STAAbsoluteLongIndexedX: the low byte always, and the high
            ' byte at lAddress+1 when 16-bit.
            m_byBuffer(lAddress) = m_AReg And &HFF
            If Not In8BitEmuMode() Then
                m_byBuffer(lAddress + 1) = (m_AReg >> 8) And &HFF
            End If
            ' Base of 6 cycles, plus 1 for 16-bit width and 1 when the low byte of m_DPReg is
            ' nonzero.
            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
            If (m_DPReg And &HFF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    Private Sub LDADirectPageIndirectLongIndexedY()
        If m_bExecute Then
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nMidByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2)
            Dim lAddress As Integer = nHighByte * 65536 + nMidByte * 256 + nLowByte + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' The loaded byte replaces A, and the flags are set after the cycle adjustments.
            m_AReg = m_byBuffer(lAddress)
            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
            If (m_DPReg And &HFF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
            Set65816Flags(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub CMPDirectPageIndirectLongIndexedY()
        If m_bExecute Then
            ' The address is reported as blank because CompareDirectPageIndirectLongIndexedY does
            ' its own address work.
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            End If
            CompareDirectPageIndirectLongIndexedY(m_AReg)
            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
            If (DPReg And &HFF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub


    Private Sub SBCDirectPageIndirectLongIndexedY()
        If m_bExecute Then
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nMiddleByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2)
            Dim lAddress As Integer = nHighByte * 65536 + nMiddleByte * 256 + nLowByte + m_YReg

            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' Width sets the base cycles to 6 in 8-bit mode or 7 in 16-bit mode, and a nonzero DP
            ' low byte adds 1 after either branch.
            If In8BitEmuMode() Then
                Dim value As Integer = m_byBuffer(lAddress)
                If DecimalFlagSet() Then
                    SubBCDWithCarry(value)
                Else
                    SubWithCarry(value)
                End If
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 6
            Else
                Dim value As Integer = m_byBuffer(lAddress)
                If DecimalFlagSet() Then
                    SubBCDWithCarry(value)
                Else
                    SubWithCarry(value)
                End If
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles = 7
            End If
            If (DPReg And &H00FF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    ' ORA with direct page indirect addressing mode
    Private Sub ORADirectPageIndirect()
        If m_bExecute Then
            Dim lAddress As Integer
            ' The pointer here is only two bytes, so the bank is 0 and no index is added: operand
            ' &H20 with bytes 00 40 at &H20/&H21 gives &H004000.
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)

            lAddress = nHighByte * 256 + nLowByte
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' Base of 5 cycles, plus 1 in 16-bit mode and 1 for a nonzero low byte of m_DPReg.
            m_nLastInstructionCycles = 5
            If In8BitEmuMode() Then
                m_AReg = (m_AReg Or m_byBuffer(lAddress)) And &HFF
                SetNZFlags(m_AReg)
            Else
                m_AReg = m_AReg Or m_byBuffer(lAddress)
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles += 1
            End If
            If (m_DPReg And &HFF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    ' AND with direct page indirect addressing mode
    Private Sub ANDDirectPageIndirect()
        If m_bExecute Then
            Dim lAddress As Integer
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)

            lAddress = nHighByte * 256 + nLowByte
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' The cycle count here gets no direct page adjustment: 5 cycles, or 6 in 16-bit mode.
            m_nLastInstructionCycles = 5
            If In8BitEmuMode() Then
                ' In 8-bit mode the &HFF mask clears A's upper byte, in the same way as
                ' ANDAbsoluteLongIndexedX.
                m_AReg = m_AReg And m_byBuffer(lAddress) And &HFF
                SetNZFlags(m_AReg)
            Else
                m_AReg = m_AReg And m_byBuffer(lAddress)
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    ' ADC with direct page indirect addressing mode
    Private Sub ADCDirectPageIndirect()
        If m_bExecute Then
            Dim lAddress As Integer
            Dim nLowByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nHighByte As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)

            lAddress = nHighByte * 256 + nLowByte
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & lAddress.ToString("X6")
                Exit Sub
            End If

            ' Base of 5 cycles, plus 1 for 16-bit width and 1 for a nonzero DPReg low byte, added
            ' after the arithmetic.
            m_nLastInstructionCycles = 5
            Dim value As Integer
            ' The decimal flag chooses BCD or binary addition, and the width only changes which
            ' flag routine runs afterwards.
            If In8BitEmuMode() Then
                value = m_byBuffer(lAddress)
                If DecimalFlagSet() Then
                    AddBCDWithCarry(value)
                Else
                    AddWithCarry(value)
                End If
                SetNZFlags(m_AReg)
            Else
                value = m_byBuffer(lAddress)
                If DecimalFlagSet() Then
                    AddBCDWithCarry(value)
                Else
                    AddWithCarry(value)
                End If
                Set65816Flags(m_AReg)
            End If
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
            If (DPReg And &H00FF) <> 0 Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

End Class
