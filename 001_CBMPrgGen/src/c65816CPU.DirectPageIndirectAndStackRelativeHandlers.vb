' Emulates and decodes 65816 instructions that reach memory through a direct-page pointer, a
' 24-bit direct-page pointer, the stack pointer plus an offset, or a pointer indexed by X in the
' program bank, together with BRA, BRL and the switch between native and emulation mode. Most
' handlers read their operand bytes from m_byBuffer at m_PCReg and follow one shape: with
' m_bExecute set they form the address, and if m_bGetEffectiveAddress is also set they write a
' six-digit hex address or m_szEABlank to m_szEffectiveAddress and return with the PC untouched.
' Otherwise they change A, memory or the stack, set flags through SetNZFlags or Set65816Flags, and
' fill m_nLastInstructionCycles. With m_bExecute clear, the cycle count becomes zero and the PC
' steps over the instruction's bytes, so code can be walked without being run. Accumulator width
' is taken from In8BitEmuMode, and the carry adders and subtractors do the arithmetic for ADC and
' SBC.
Option Strict Off
Option Explicit On


Imports CBMDasm3.CDisassemblyUtils


Partial Public Class c65816CPU

#Region "65816 Instructions"
    ''' <summary>
    ''' Direct page indirect EOR: the operand byte itself is used as the location of a two-byte
    ''' pointer, low byte first. Operand $20 with $00 at $20 and $30 at $21 gives nAddress $3000,
    ''' which the query path reports as 003000.
    ''' </summary>
    Private Sub EORDirectPageIndirect()
        '65816 only instruction
        If m_bExecute = True Then

            Dim byTemp As Byte = m_byBuffer(m_byBuffer(m_PCReg + 1))
            Dim nAddress As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1) * &H100 + byTemp

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            m_nLastInstructionCycles = 5

            ' In 8-bit mode the result is cut to its low byte before NZ flags are set; with A
            ' $1234 and memory $0F this leaves $3B. The 16-bit path keeps every bit of A, sets
            ' flags through Set65816Flags and costs one extra cycle.
            If (In8BitEmuMode()) Then
                m_AReg = (m_AReg Xor m_byBuffer(nAddress)) And &HFF
                SetNZFlags(m_AReg)
            Else
                m_AReg = m_AReg Xor m_byBuffer(nAddress)
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles += 1
            End If

            ' Option Strict Off lets the Integer act as a condition: any nonzero low byte of the
            ' direct page register adds a cycle, so DP $0120 adds one and DP $2000 adds none.
            If (m_DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        ' Reached both after execution and when only decoding, so the two-byte instruction is
        ' stepped over either way; the query path returns before this line and leaves the PC on
        ' the opcode.
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Writes A through the same two-byte pointer, found at the operand byte, that
    ''' EORDirectPageIndirect reads.
    ''' </summary>
    Private Sub STADirectPageIndirect()
        '65816 only instruction
        If m_bExecute = True Then

            Dim byTemp As Byte = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nAddress As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1) * &H100 + byTemp

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            ' A 16-bit accumulator is stored low byte first.
            m_byBuffer(nAddress) = m_AReg And &HFF
            If Not In8BitEmuMode() Then
                m_byBuffer(nAddress + 1) = (m_AReg >> 8) And &HFF
            End If

            ' Cycles: 5, plus one for a 16-bit accumulator and one for a nonzero direct page low
            ' byte, so a 16-bit store with DP $0010 costs 7.
            m_nLastInstructionCycles = 5

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (m_DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub LDADirectPageIndirect()
        '65816 only instruction
        If m_bExecute = True Then

            Dim byTemp As Byte = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nAddress As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1) * &H100 + byTemp

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            ' A takes the single byte at nAddress; flags are set from it only after the cycle
            ' count is settled, which does not depend on the loaded value.
            m_AReg = m_byBuffer(nAddress)

            m_nLastInstructionCycles = 5

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (m_DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

            Set65816Flags(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Hands both the address and the comparison to CompareDirectPageIndirect, passing the current
    ''' A; the query path therefore reports m_szEABlank rather than an address.
    ''' </summary>
    Private Sub CMPDirectPageIndirect()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            CompareDirectPageIndirect(m_AReg)
            m_nLastInstructionCycles = 5

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            ' This handler tests DPReg, not the field m_DPReg that EORDirectPageIndirect reads; a
            ' nonzero low byte adds one cycle to the 5 or 6 set above.
            If (DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub PEIDirectPageIndirect()
        '65816 only instruction
        If m_bExecute = True Then

            ' The 16-bit value at the direct page register plus the operand is pushed. With DP
            ' $0100, operand $10 and bytes $34,$12 at $0110, this is $1234.
            Dim nPointer As Integer = (m_DPReg + m_byBuffer(m_PCReg + 1)) And &HFFFF
            ' nPointer is masked to 16 bits before the two bytes are read, so DP $FFF0 with
            ' operand $20 wraps to $0010.
            Dim nAddress As Integer = m_byBuffer(nPointer + 1) * &H100 + m_byBuffer(nPointer)

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            ' As in PEAAbsolute the high byte goes to m_SPReg and the low byte to m_SPReg-1, so a
            ' pull takes the low byte first.
            m_byBuffer(m_SPReg) = CByte((nAddress And &HFF00) >> 8)
            ' SP is lowered after each byte, so with SP $01FF the bytes land at $01FF and $01FE
            ' and SP ends at $01FD, the next free slot.
            m_SPReg -= 1
            m_byBuffer(m_SPReg) = CByte(nAddress And &HFF)
            m_SPReg -= 1

            ' Cost is 6 cycles plus one for a nonzero direct page low byte; the accumulator width
            ' plays no part here.
            m_nLastInstructionCycles = 6

            If (DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub SBCDirectPageIndirect()
        '65816 only instruction
        If m_bExecute = True Then

            Dim byTemp As Byte = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nAddress As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1) * &H100 + byTemp

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            ' Both widths read one byte and pick decimal or binary subtraction from the decimal
            ' flag; they differ only in the flag routine and the base cycle count, 5 in 8-bit mode
            ' and 6 otherwise, before the direct page cycle is added.
            If In8BitEmuMode() Then
                Dim byData As Integer = m_byBuffer(nAddress)
                If DecimalFlagSet() Then
                    SubBCDWithCarry(byData)
                Else
                    SubWithCarry(byData)
                End If
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 5
            Else
                Dim byData As Integer = m_byBuffer(nAddress)
                If DecimalFlagSet() Then
                    SubBCDWithCarry(byData)
                Else
                    SubWithCarry(byData)
                End If
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles = 6
            End If

            If (DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub ANDDirectPageIndirectLong()
        '65816 only instruction
        If m_bExecute = True Then

            ' Direct page indirect long: three bytes starting at the operand byte give a 24-bit
            ' address, low byte first. Operand $40 with $00, $20 and $01 at $40 to $42 gives
            ' $012000.
            Dim nLow As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nHigh As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nLongest As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2) 'high byte
            Dim nAddress As Integer = nLongest * &H10000 + nHigh * &H100 + nLow

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            m_AReg = m_AReg And m_byBuffer(nAddress)

            ' Cycles: 6, plus one for a 16-bit accumulator and one for a nonzero direct page low
            ' byte, so at most 8.
            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (m_DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

            Set65816Flags(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Uses the same 24-bit pointer, cycle rules and Set65816Flags call as
    ''' ANDDirectPageIndirectLong, with XOR as the operation.
    ''' </summary>
    Private Sub EORDirectPageIndirectLong()
        '65816 only instruction
        If m_bExecute = True Then

            Dim nLow As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nHigh As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nLongest As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2) 'high byte
            Dim nAddress As Integer = nLongest * &H10000 + nHigh * &H100 + nLow

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            m_AReg = m_AReg Xor m_byBuffer(nAddress)

            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (m_DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

            Set65816Flags(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Shares the 24-bit pointer, the 6-to-8 cycle count and the Set65816Flags call of the other
    ''' direct page indirect long handlers, with OR as the operation.
    ''' </summary>
    Private Sub ORADirectPageIndirectLong()
        '65816 only instruction
        If m_bExecute = True Then

            Dim nLow As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nHigh As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nLongest As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2) 'high byte
            Dim nAddress As Integer = nLongest * &H10000 + nHigh * &H100 + nLow

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            m_AReg = m_AReg Or m_byBuffer(nAddress)

            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (m_DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

            Set65816Flags(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub ADCDirectPageIndirectLong()
        '65816 only instruction
        If m_bExecute = True Then

            Dim nLow As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nHigh As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nLongest As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2) 'high byte
            Dim nAddress As Integer = nLongest * &H10000 + nHigh * &H100 + nLow

            ' The base count is stored before the query check, so a query return leaves 6 in
            ' m_nLastInstructionCycles instead of whatever the previous instruction left there.
            m_nLastInstructionCycles = 6

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            ' Decimal or binary addition is picked from the decimal flag in both widths; the
            ' widths differ only in the flag routine, NZ flags alone versus Set65816Flags.
            If In8BitEmuMode() Then
                Dim byData As Integer = m_byBuffer(nAddress)
                If (DecimalFlagSet()) Then
                    AddBCDWithCarry(byData)
                Else
                    AddWithCarry(byData)
                End If
                SetNZFlags(m_AReg)
            Else
                Dim byData As Integer = m_byBuffer(nAddress)
                If (DecimalFlagSet()) Then
                    AddBCDWithCarry(byData)
                Else
                    AddWithCarry(byData)
                End If
                Set65816Flags(m_AReg)
            End If


            ' The width is checked again after the addition and adds one cycle for 16-bit mode;
            ' with a nonzero direct page low byte as well, the total reaches 8.
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub STADirectPageIndirectLong()
        '65816 only instruction
        If m_bExecute = True Then

            Dim nLow As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nHigh As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nLongest As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2) 'high byte
            Dim nAddress As Integer = nLongest * &H10000 + nHigh * &H100 + nLow

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            ' The low byte goes to the 24-bit address and, in 16-bit mode, the high byte to the
            ' next one; A $ABCD stored at $012000 puts $CD there and $AB at $012001.
            m_byBuffer(nAddress) = m_AReg And &HFF
            If Not In8BitEmuMode() Then
                m_byBuffer(nAddress + 1) = (m_AReg >> 8) And &HFF
            End If

            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (m_DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub LDADirectPageIndirectLong()
        '65816 only instruction
        If m_bExecute = True Then

            Dim nLow As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nHigh As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nLongest As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2) 'high byte
            Dim nAddress As Integer = nLongest * &H10000 + nHigh * &H100 + nLow

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            ' A takes the one byte at the 24-bit address; Set65816Flags runs on it after the cycle
            ' count is settled.
            m_AReg = m_byBuffer(nAddress)

            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (m_DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

            Set65816Flags(m_AReg)

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub CMPDirectPageIndirectLong()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            ' CompareDirectPageIndirectLong does its own addressing, so this handler never forms
            ' the 24-bit address and its query reports m_szEABlank.
            CompareDirectPageIndirectLong(m_AReg)

            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub SBCDirectPageIndirectLong()
        '65816 only instruction
        If m_bExecute = True Then

            Dim nLow As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1)) 'direct page register is low byte: DPReg0DD
            Dim nHigh As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
            Dim nLongest As Integer = m_byBuffer(m_byBuffer(m_PCReg + 1) + 2) 'high byte
            Dim nAddress As Integer = nLongest * &H10000 + nHigh * &H100 + nLow

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            ' Mirrors SBCDirectPageIndirect with base counts one higher, 6 in 8-bit mode and 7
            ' otherwise, before the direct page cycle is added.
            If In8BitEmuMode() Then
                Dim byData As Integer = m_byBuffer(nAddress)
                If DecimalFlagSet() Then
                    SubBCDWithCarry(byData)
                Else
                    SubWithCarry(byData)
                End If
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 6
            Else
                Dim byData As Integer = m_byBuffer(nAddress)
                If DecimalFlagSet() Then
                    SubBCDWithCarry(byData)
                Else
                    SubWithCarry(byData)
                End If
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles = 7
            End If

            If (DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    Private Sub JMPIndirectX()
        '65816 only instruction
        If m_bExecute = True Then
            Dim arr As Byte() = m_byBuffer
            ' The operand plus X, within the program bank, points at the 16-bit target. For
            ' example, operand $3000 and X $0004 take the target from $3004 and $3005.
            Dim nPointer As Integer = (m_PCReg And &HFF0000) + ((arr(m_PCReg + 2) * &H100 + arr(m_PCReg + 1) + m_XReg) And &HFFFF)
            ' Because the &HFFFF mask is applied to operand plus X before the bank bits are added
            ' back, operand $FFFE with X $0004 takes the pointer from offset $0002 of the current
            ' bank, not the next bank.
            Dim byLow As Byte = arr(nPointer)
            Dim byHi As Byte = arr(nPointer + 1)

            ' The target stays in the program bank.
            Dim nAddress As Integer = (m_PCReg And &HFF0000) + byHi * &H100 + byLow

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
                Return
            End If

            ' A jump replaces the PC outright, so no instruction length is added; when not
            ' executing, the PC steps past the instruction instead.
            m_PCReg = nAddress
            ' Counted as 6 cycles whatever the register widths or direct page value.
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 3
        End If
    End Sub

    Private Sub JSRIndirectX()
        '65816 only instruction
        Dim arr As Byte() = m_byBuffer
        ' The target is read as in JMPIndirectX, from the operand plus X in the program bank.
        Dim nPointer As Integer = (m_PCReg And &HFF0000) + ((arr(m_PCReg + 2) * &H100 + arr(m_PCReg + 1) + m_XReg) And &HFFFF)
        Dim byLow As Byte = arr(nPointer)
        Dim byHi As Byte = arr(nPointer + 1)
        Dim nAddress As Integer = (m_PCReg And &HFF0000) + byHi * &H100 + byLow

        ' This query sits outside the m_bExecute test, so it is answered whether or not execution
        ' is on, and it returns before either PC change.
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEA + nAddress.ToString("X6")
            Return
        End If

        If (m_bExecute = True) Then
            ' The return address is the last byte of this three-byte instruction; RTS adds one.
            ' As in JSRAbs the high byte goes to SP and the low byte to SP-1, and only 16 bits are
            ' pushed.
            Dim nReturnAddress As Integer = m_PCReg + 2
            ' With PC $2000 and SP $01FF, $20 goes to $01FF, $02 to $01FE, and SP ends at $01FD.
            m_byBuffer(m_SPReg) = CByte((nReturnAddress >> 8) And &HFF)
            m_SPReg -= 1
            m_byBuffer(m_SPReg) = CByte(nReturnAddress And &HFF)
            m_SPReg -= 1
            m_PCReg = nAddress

            ' 8 cycles regardless of register widths; when not executing, the three-byte step
            ' below moves past the instruction instead of jumping.
            m_nLastInstructionCycles = 8
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 3
        End If
    End Sub

    Private Sub BRLProgramCounterRelativeLong()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            ' The two operand bytes form an unsigned 16-bit value, low byte first, and one is
            ' added before UpdatePCRelativeLong receives it; bytes $10,$00 give $0011 and $FF,$FF
            ' give $10000.
            Dim nNewPC As Integer = m_byBuffer(m_PCReg + 1) + m_byBuffer(m_PCReg + 2) * &H100 + 1
            UpdatePCRelativeLong(nNewPC)
            ' When executing, only UpdatePCRelativeLong moves the PC; the three-byte step below is
            ' taken only when decoding.
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 3
        End If
    End Sub

    Private Sub BRARelative()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            ' The operand byte goes to UpdatePCRelative as read, 0 to 255, with no sign conversion
            ' here; the PC is moved by that call alone when executing.
            UpdatePCRelative(m_byBuffer(m_PCReg + 1))

            ' Costs 4 cycles when In8BitEmuMode is true and 3 otherwise.
            If In8BitEmuMode() Then
                m_nLastInstructionCycles = 4
            Else
                m_nLastInstructionCycles = 3
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If
    End Sub

    ''' <summary>
    ''' Stack relative indirect indexed: the pointer is the word at SP + offset, and Y is added to
    ''' it. SP $01F0, offset $03, $00 $30 at $01F3 and Y $02 give $3002.
    ''' </summary>
    Private Function StackRelativeIndIndexYAddress(ByVal nOffset As Integer) As Integer
        ' No mask is applied to the sum, so a pointer of $FFFF with Y $0002 gives $10001 rather
        ' than wrapping to $0001.
        Return m_byBuffer(m_SPReg + nOffset) + m_byBuffer(m_SPReg + nOffset + 1) * 256 + m_YReg
    End Function

    'new in 65816 (denoted by sr,s)
    Private Sub ORAStackRelativeIndIndexY()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            ' The offset is the unsigned operand byte, 0 to 255, and StackRelativeIndIndexYAddress
            ' turns it and the current SP and Y into the final address.
            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            m_AReg = m_AReg Or m_byBuffer(StackRelativeIndIndexYAddress(byOffset))

            Set65816Flags(m_AReg)

            ' Cycles are 7 for an 8-bit accumulator and 8 for 16-bit; the direct page register
            ' plays no part.
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles = 8
            Else
                m_nLastInstructionCycles = 7
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub ANDStackRelativeIndIndexY()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            m_AReg = m_AReg And m_byBuffer(StackRelativeIndIndexYAddress(byOffset))

            Set65816Flags(m_AReg)

            ' Cycles: 5, plus one for 16-bit mode and one for a nonzero DPReg low byte, giving 5
            ' to 7.
            m_nLastInstructionCycles = 5

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub EORStackRelativeIndIndexY()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            ' Same addressing and 7-or-8 cycle rule as ORAStackRelativeIndIndexY, with XOR as the
            ' operation.
            m_AReg = m_AReg Xor m_byBuffer(StackRelativeIndIndexYAddress(byOffset))

            Set65816Flags(m_AReg)

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles = 8
            Else
                m_nLastInstructionCycles = 7
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub
    'new in 65816 (denoted by sr,s)
    Private Sub ADCStackRelativeIndIndexY()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            Dim byData As Integer = m_byBuffer(StackRelativeIndIndexYAddress(byOffset))

            m_nLastInstructionCycles = 7

            ' Four adders are chosen from two tests: the decimal flag picks BCD or binary, and
            ' In8BitEmuMode picks the 8-bit or the 16-bit routine.
            If (DecimalFlagSet()) Then
                If In8BitEmuMode() Then AddBCDWithCarry(byData) Else AddBCDWithCarry16Bit(byData)
            Else
                If In8BitEmuMode() Then AddWithCarry(byData) Else AddWithCarry16Bit(byData)
            End If

            Set65816Flags(m_AReg)

            ' Base 7 plus one for 16-bit mode; no direct page cycle is counted for this mode.
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub STAStackRelativeIndIndexY()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            ' The address is computed again for the high byte from the same SP, Y and offset, so
            ' the high byte lands one past the low byte; A $1234 stored at $3002 puts $34 there
            ' and $12 at $3003.
            m_byBuffer(StackRelativeIndIndexYAddress(byOffset)) = m_AReg And &HFF
            If Not In8BitEmuMode() Then
                m_byBuffer(StackRelativeIndIndexYAddress(byOffset) + 1) = (m_AReg >> 8) And &HFF
            End If

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles = 8
            Else
                m_nLastInstructionCycles = 7
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub LDAStackRelativeIndIndexY()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            ' A takes the single byte at the computed address, and flags are set from that value.
            m_AReg = m_byBuffer(StackRelativeIndIndexYAddress(byOffset))
            Set65816Flags(m_AReg)

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles = 8
            Else
                m_nLastInstructionCycles = 7
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub CMPStackRelativeIndIndexY()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            ' CompareStackRelativeIndIndexY receives A and does its own addressing, so this
            ' handler reads no operand itself and only sets the 7-or-8 cycle count.
            CompareStackRelativeIndIndexY(m_AReg)

            If In8BitEmuMode() Then
                m_nLastInstructionCycles = 7
            Else
                m_nLastInstructionCycles = 8
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub SBCStackRelativeIndIndexY()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            Dim byData As Integer = m_byBuffer(StackRelativeIndIndexYAddress(byOffset))

            ' Only the decimal flag picks the routine, and both choices are the 16-bit ones;
            ' accumulator width changes only the cycle count, 7 or 8.
            If DecimalFlagSet() Then
                SubBCDWithCarry16Bit(byData)
            Else
                SubWithCarry16Bit(byData)
            End If

            Set65816Flags(m_AReg)
            m_nLastInstructionCycles = 7

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub ORAStackRelative()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            ' Stack relative: the operand byte is added to SP with no mask, so SP $01F0 and offset
            ' $05 read $01F5.
            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            m_AReg = m_AReg Or m_byBuffer(m_SPReg + byOffset)
            Set65816Flags(m_AReg)

            ' 4 cycles for an 8-bit accumulator, 5 for 16-bit.
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles = 5
            Else
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub ANDStackRelative()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            ' Same SP-plus-offset address and 4-or-5 cycle rule as ORAStackRelative, with AND as
            ' the operation.
            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            m_AReg = m_AReg And m_byBuffer(m_SPReg + byOffset)
            Set65816Flags(m_AReg)

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles = 5
            Else
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub EORStackRelative()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            ' Same SP-plus-offset address and 4-or-5 cycle rule as ORAStackRelative, with XOR as
            ' the operation.
            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            m_AReg = m_AReg Xor m_byBuffer(m_SPReg + byOffset)
            Set65816Flags(m_AReg)

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles = 5
            Else
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub STAStackRelative()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            ' Low byte at SP plus offset, high byte at the next address in 16-bit mode; SP itself
            ' does not change.
            m_byBuffer(m_SPReg + byOffset) = m_AReg And &HFF
            If Not In8BitEmuMode() Then
                m_byBuffer(m_SPReg + byOffset + 1) = (m_AReg >> 8) And &HFF
            End If
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles = 5
            Else
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub ADCStackRelative()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            Dim byData As Integer = m_byBuffer(m_SPReg + byOffset)

            ' Counting starts at 4 before the add; one more is added for 16-bit mode and one more
            ' for a nonzero DPReg low byte, so 4 to 6. The adder is chosen as in
            ' ADCStackRelativeIndIndexY.
            m_nLastInstructionCycles = 4
            If (DecimalFlagSet()) Then
                If In8BitEmuMode() Then AddBCDWithCarry(byData) Else AddBCDWithCarry16Bit(byData)
            Else
                If In8BitEmuMode() Then AddWithCarry(byData) Else AddWithCarry16Bit(byData)
            End If

            Set65816Flags(m_AReg)

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If

            If (DPReg And &HFF) Then
                m_nLastInstructionCycles += 1
            End If

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub LDAStackRelative()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            ' A takes one byte from SP plus offset; the cost is 4 or 5 cycles by width.
            m_AReg = m_byBuffer(m_SPReg + byOffset)
            Set65816Flags(m_AReg)
            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles = 5
            Else
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub CMPStackRelative()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            ' CompareStackRelative does the addressing; this handler adds only the 4-or-5 cycle
            ' count and the PC step.
            CompareStackRelative(m_AReg)
            m_nLastInstructionCycles = 4

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    'new in 65816 (denoted by sr,s)
    Private Sub SBCStackRelative()
        '65816 only instruction
        If m_bExecute = True Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Return
            End If

            Dim byOffset As Integer = m_byBuffer(m_PCReg + 1)
            Dim byData As Integer = m_byBuffer(m_SPReg + byOffset)

            ' As in SBCStackRelativeIndIndexY, only the decimal flag chooses, between the two
            ' 16-bit subtractors; width raises the count from 4 to 5.
            If DecimalFlagSet() Then
                SubBCDWithCarry16Bit(byData)
            Else
                SubWithCarry16Bit(byData)
            End If

            Set65816Flags(m_AReg)
            m_nLastInstructionCycles = 4

            If Not In8BitEmuMode() Then
                m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Both directions truncate A, X and Y to their low 8 bits and set bit 8 of SP; into emulation
    ''' mode SP is also cut to page one. Carry is left as XCEImplied swapped it.
    ''' </summary>
    Private Sub ChangeEmulationMode(ByVal bNativeIntoEMUMode As Boolean)

        ' Both branches truncate the registers the same way; the second also sets m_nStackBase to
        ' $1FF and keeps SP's high byte, so SP $2050 becomes $2150 there rather than $0150.
        If (bNativeIntoEMUMode = True) Then
            m_AReg = m_AReg And &HFF
            m_XReg = m_XReg And &HFF
            m_YReg = m_YReg And &HFF
            ' SP is forced into page one, keeping its low byte, e.g. $2050 becomes $0150.
            m_SPReg = (m_SPReg And &HFF) Or &H100
        Else
            m_AReg = m_AReg And &HFF
            m_XReg = m_XReg And &HFF
            m_YReg = m_YReg And &HFF
            m_nStackBase = &H1FF
            m_SPReg = m_SPReg Or &H100
        End If
    End Sub

    ''' <summary>
    ''' Returns the current SP while In8BitEmuMode is false and the fixed value $100 while it is
    ''' true; with In8BitEmuMode false and SP $1FE0 the result is $1FE0.
    ''' </summary>
    Private Function StackBase() As Integer
        Dim nStackInEMU As Integer
        If (In8BitEmuMode() = False) Then
            nStackInEMU = m_SPReg
        Else
            nStackInEMU = &H100
        End If
        Return nStackInEMU
    End Function
#End Region

End Class
