Imports CBMPrgGen.AssemblerConstants

Partial Public Class c65816CPU

    '   STA	 Store Accumulator in Memory
    '   N Z C I D V
    '   - - - - - -
    '   1 - 1 - - -
    '
    '   ABSOLUTE,Y	    STA $3000,Y	   STA ($3000),Y	99 00 30	3 instructions    5byte instruction
    '   Flags Affected: None
    '   Note: 5 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub STAAbsIndY()
        ' The two operand bytes form a base address, with the low byte at PC+1, and Y is added
        ' without wrapping. A base of $3000 with Y=$05 stores to $3005. m_PCReg advances by 3.
        Dim nEffectiveAddress As Integer
        Dim nIndirectAddress As Integer

        If m_bExecute Then
            nEffectiveAddress = 0
            nIndirectAddress = 0

            ' The bytes are little-endian, so $00,$30 after the opcode give $3000.
            nIndirectAddress = m_byBuffer((m_PCReg + 2)) * 256 + m_byBuffer((m_PCReg + 1))
            nEffectiveAddress = (nIndirectAddress + m_YReg)

            If (m_bGetEffectiveAddress = True) Then
                ' "X4" pads to at least four hex digits, so $54 shows as 0054. Sums above $FFFF
                ' show five digits.
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                ' Returning here skips the m_PCReg advance at the end, so a query leaves the
                ' debugger on the same instruction.
                Exit Sub
            Else
                m_byBuffer(nEffectiveAddress) = m_AReg And &HFF
                If Not In8BitEmuMode() Then
                    m_byBuffer(nEffectiveAddress + 1) = (m_AReg >> 8) And &HFF
                End If
                m_nLastInstructionCycles = 5    'Native mode with accumulator flag set to 1
                ' The base is 5 cycles, and 1 more outside 8-bit/emulation mode gives 6.
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1  'native and flag set to 0 (16 bit) - 
                    'STA ABS,Y = 5 cycles.
                End If
            End If
        Else
            ' When not executing the cost is zero, but m_PCReg still moves past the instruction.
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 3
    End Sub

    '   BIT:ZeroPageIndexedXAddressing	
    Private Sub BITZeroPageX()
        ' BIT takes N and V straight from bits 7 and 6 of the memory byte, and Z from A And
        ' memory. A itself is never changed.
        Dim nEffectiveAddress As Integer
        Dim nResult As Integer
        Dim nNum As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nResult = 0
            nNum = 0

            ' The address is the byte at PC+1, and X is then added
            ' to it.
            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                nNum = m_byBuffer(nEffectiveAddress)
                ' N is decided by bit 7 of the memory byte, not of the AND result. A memory value
                ' of $C0 sets both N and V even when A is 0.
                If ((nNum And &H80) = 128) Then ' 1000 0000
                    SetNegativeFlag()
                Else
                    ClearNegativeFlag()
                End If
                If ((nNum And &H40) = 64) Then ' 0100 0000
                    SetOverflowFlag()
                Else
                    ClearOverflowFlag()
                End If
                ' With A=$0F and memory $F0 the AND is 0, so Z is set while N and V still follow
                ' memory.
                nResult = (m_AReg And nNum)
                If (nResult = 0) Then
                    SetZeroFlag()
                Else
                    ClearZeroFlag()
                End If
                ' This is the zero-page,X cost pattern shared by the handlers below. It starts
                ' from a base count, adds 1 outside 8-bit/emulation mode, and adds 1 more when the
                ' low byte of the direct page register is non-zero. For example, DP=$2001 in
                ' native 16-bit mode gives 4+1+1=6, while DP=$2000 gives 5.
                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2
    End Sub

    '   STZ	 Store Zero in Memory
    '   N	Z	C	I	D	V
    '   -	- - - - - -
    '   1	1
    '   WDC65C02 only
    '   ZERO PAGE,X	    STZ $44,X	 	64 55	2 instructions    3byte instruction
    '   Flags Affected: None
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub STZZeroPageX()
        ' Writes one zero byte in 6502 emulation mode and two, at the address and address+1,
        ' otherwise. No flags are touched.
        Dim nEffectiveAddress As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                If (m_b6502EmulationMode = True) Then
                    m_byBuffer(nEffectiveAddress) = 0
                Else
                    m_byBuffer(nEffectiveAddress) = 0
                    ' This is the high byte of the 16-bit zero, at the next address.
                    m_byBuffer(nEffectiveAddress + 1) = 0
                End If
                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    '   ADC	 Memory and Carry to Accumulator
    '   N	Z	C	I	D	V
    '   *	- *	- - *
    '   * Add operand + C to Accumulator:
    '   ZERO PAGE,X	    ADC $40,X	 	75 40	2 instructions 2 bytes
    '   Flags Affected: N Z C
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    '
    Private Sub ADCZPX()
        ' The zero-page,X handlers from here on read one operand byte and add X without masking
        ' the sum to 8 bits. Operand $F0 with X=$20 addresses $0110.
        Dim nEffectiveAddress As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                If (DecimalFlagSet() = True) Then
                    AddBCDWithCarry(m_byBuffer(nEffectiveAddress))
                Else
                    AddWithCarry(m_byBuffer(nEffectiveAddress))
                End If

                ' This must follow the addition so that N and Z describe the new A.
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    '   AND	 Memory with Accumulator
    '   N	Z	C	I	D	V
    '   *	*	-	- - -
    '   ZERO PAGE,X	    AND $44,X	 	35 44	2 instructions    2byte instruction
    '   Flags Affected: N Z
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    '
    Private Sub ANDZPX()
        Dim nEffectiveAddress As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                ' No mask is needed, because And with a byte already limits A to 0–255.
                m_AReg = (m_AReg And (m_byBuffer(nEffectiveAddress)))
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   ASL	 Shift Left One Bit (Memory or Accumulator)
    '   N	Z	C	I	D	V
    '   *	*	*	- - -
    '   ZERO PAGE,X	    ASL $44,X	 	16 44	2 instructions 2 byte instruction
    '   Flags Affected: Negative Zero Carry
    '   Note: 6 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub ASLZPX()
        Dim nEffectiveAddress As Integer
        Dim nBuffer As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nBuffer = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                ' The shift is kept in an Integer so bit 8 survives for the carry test. $81 << 1 =
                ' $102, so memory gets $02 and carry is set.
                nBuffer = CInt(m_byBuffer(nEffectiveAddress))
                nBuffer = nBuffer << 1
                m_byBuffer(nEffectiveAddress) = CByte((nBuffer And &HFF))

                ' SetNZFlags receives the unmasked value ($102 in the example above), not the byte
                ' that was stored.
                SetNZFlags(nBuffer)

                If (IsCarry(nBuffer)) Then
                    SetCarryFlag()
                Else
                    ClearCarryFlag()
                End If

                ' Read-modify-write instructions add 2 cycles, not 1, outside 8-bit/emulation
                ' mode.
                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   CMP	 Compare Memory and Accumulator
    '   N	Z	C	I	D	V
    '   *	*	*	- - -
    '   ZERO PAGE,X	    CMP $44,X	 	D5 44	2 instructions    2byte instruction
    '   Flags Affected: N Z C
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub CMPZPX()
        If (m_bExecute = True) Then
            If (m_bGetEffectiveAddress = True) Then
                ' The address is worked out inside CompareZeroPageX, so a query reports
                ' m_szEABlank instead.
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' Only A is passed in. The operand and the effective address are handled inside
                ' CompareZeroPageX; this handler only sets the cycle count and advances m_PCReg.
                CompareZeroPageX(m_AReg)
                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   DEC	 Decrement Memory by One
    '   N	Z	C	I	D	V
    '   *	*	-	- - -
    '   ZERO PAGE,X	    DEC $44,X	 	D6 44	2 instructions    2byte instruction
    '   Flags Affected: N Z
    '   Note: 6 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub DECZPX()
        Dim nEffectiveAddress As Integer
        Dim nValue As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nValue = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                nValue = m_byBuffer(nEffectiveAddress)
                ' $00 - 1 gives -1, which the mask below turns into $FF.
                nValue -= 1
                ' truncate to byte
                nValue = nValue And &HFF
                m_byBuffer(nEffectiveAddress) = CByte(nValue)
                SetNZFlags(nValue)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   EOR	 Memory with Accumulator
    '   N	Z	C	I	D	V
    '   *	*	-	- - -
    '   ZERO PAGE,X	    EOR $44,X	 	55 44	2 instructions    2byte instruction
    '   Flags Affected: N Z
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub EORZPX()
        Dim nEffectiveAddress As Integer
        Dim nValue As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nValue = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                nValue = m_byBuffer(nEffectiveAddress)
                ' Masking keeps A within a byte, so SetNZFlags and later CByte stores see only
                ' 0–255.
                m_AReg = (m_AReg Xor nValue) And &HFF
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   INC	 Increment Memory by One
    '   N	Z	C	I	D	V
    '   *	*	-	- - -
    '   ZERO PAGE,X	    INC $44,X	 	F6 44	2 instructions    2byte instruction
    '   Flags Affected: N Z
    '   Note: 6 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub INCZPX()
        Dim nEffectiveAddress As Integer
        Dim nValue As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nValue = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                nValue = m_byBuffer(nEffectiveAddress)
                ' $FF + 1 = $100, which the mask below turns into $00, so Z is set.
                nValue += 1
                ' truncate to byte
                nValue = nValue And &HFF
                m_byBuffer(nEffectiveAddress) = CByte(nValue)
                SetNZFlags(nValue)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   LDA	 Load Accumulator with Memory
    '   N	Z	C	I	D	V
    '   *	*	-	- - -
    '   ZERO PAGE,X	    LDA $44,X	 	B5 44	2 instructions    2byte instruction
    '   Flags Affected: N Z
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub LDAZPX()
        Dim nEffectiveAddress As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = m_byBuffer(nEffectiveAddress)
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   LDY	 Load Index Y with Memory
    '   N	Z	C	I	D	V
    '   *	*	-	- - -
    '   ZERO PAGE,X	    LDY $44,X	 	B4 44	2 instructions    2byte instruction
    '   Flags Affected: N Z
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the X Flag is 0 (16-bit)
    Private Sub LDYZPX()
        Dim nEffectiveAddress As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                m_YReg = m_byBuffer(nEffectiveAddress)
                SetNZFlags(m_YReg)

                m_nLastInstructionCycles = 4
                ' The width of Y follows the index-register flag, so the extra cycle tests
                ' IndexRegisterSet rather than the accumulator width.
                If (IndexRegisterSet() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   LSR	 Shift One Bit Right (Memory or Accumulator)
    '   N	Z	C	I	D	V
    '   0	*	*	- - -
    '   ZERO PAGE,X	    LSR $44,X	 	56 44	2 instructions    2 byte instruction
    '   Flags Affected: Negative Zero Carry
    '   Note: 6 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub LSRZPX()
        Dim nEffectiveAddress As Integer
        Dim nValue As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nValue = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                nValue = m_byBuffer(nEffectiveAddress)
                ' LogicalShiftRight's result is stored with CByte, so it has to be in 0–255.
                nValue = LogicalShiftRight(nValue)
                m_byBuffer(nEffectiveAddress) = CByte(nValue)
                SetNZFlags(nValue)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   ORA	 OR Memory with Accumulator
    '   N	Z	C	I	D	V
    '   *	*	-	- - -
    '   ZERO PAGE,X	    ORA $44,X	 	15 44	2 instructions    2byte instruction
    '   Flags Affected: Negative Zero
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub ORAZPX()
        Dim nEffectiveAddress As Integer
        Dim nValue As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nValue = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                nValue = m_byBuffer(nEffectiveAddress)
                ' Masked for the same reason as EOR, keeping A within 0–255.
                m_AReg = (m_AReg Or nValue) And &HFF
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    '   ROL	 Rotate One Bit Left (Memory or Accumulator)
    '   N	Z	C	I	D	V
    '   *	*	*	- - -
    '   ZERO PAGE,X	    ROL $44,X	 	36 44	2 instructions    2byte instruction
    '   Flags Affected: Negative Zero Carry
    '   Note: 6 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub ROLZPX()
        Dim nEffectiveAddress As Integer
        Dim nBuffer As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nBuffer = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                nBuffer = m_byBuffer(nEffectiveAddress)
                If (CarryFlagSet() = True) Then
                    '   Carry Flag Set when doing the shift
                    nBuffer = (nBuffer << 1) + 1
                Else
                    nBuffer = nBuffer << 1
                End If
                ' Bit 8 of the widened value is the bit rotated out. For example, $80 with carry
                ' set gives ($80 << 1) + 1 = $101, so carry is set and memory gets $01.
                If (nBuffer > &HFF) Then
                    SetCarryFlag()
                Else
                    ClearCarryFlag()
                End If
                m_byBuffer(nEffectiveAddress) = CByte(nBuffer And &HFF)

                ' The unmasked value is passed here, as in ASLZPX.
                SetNZFlags(nBuffer)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub


    '   ROR	 Rotate One Bit Right (Memory or Accumulator)
    '   N	Z	C	I	D	V
    '   *	*	*	- - -
    '   ZERO PAGE,X	    ROR $44,X	 	76 44	2 instructions    2byte instruction
    '   Flags Affected: Negative Zero Carry
    '   Note: 6 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub RORZPX()
        Dim nEffectiveAddress As Integer
        Dim nValue As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nValue = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                nValue = m_byBuffer(nEffectiveAddress)
                nValue = RotateRight(nValue)
                m_byBuffer(nEffectiveAddress) = CByte(nValue)

                SetNZFlags(nValue)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 2
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    '   SBC	 Subtract Memory from Accumulator with Borrow
    '   N	Z	C	I	D	V
    '   *	*	*	- - *
    '   * Add 1's complement of operand to Accumulator in Binary Mode (SED instruction not executed)
    '   ZERO PAGE,X	    SBC $44,X	 	F5 44	2 instructions    2byte instruction
    '   Flags Affected: Negative Zero Carry Overflow
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub SBCZPX()
        Dim nEffectiveAddress As Integer
        Dim nBuffer As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nBuffer = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                nBuffer = m_byBuffer(nEffectiveAddress)

                If (DecimalFlagSet() = True) Then
                    SubBCDWithCarry(nBuffer)
                Else
                    SubWithCarry(nBuffer)
                End If
                ' This must follow the subtraction so that N and Z describe the new A.
                SetNZFlags(m_AReg)

                'this code is to check if there was an overflow condition
                'when adding the X reg to the effective address.  If the high-order
                'byte of the effective address changes we need to add 1 cycle
                CheckPageBoundary(4, BoundaryRegister.XReg)

                ' No base count is assigned in this handler; it comes from CheckPageBoundary
                ' above, and these increments add to whatever that call leaves.
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    '   STA	 Store Accumulator in Memory
    '   N	Z	C	I	D	V
    '   -	-	-	- - -
    '   ZERO PAGE,X	    STA $44,X	 	95 44	2 instructions    2byte instruction
    '   Flags Affected: None
    '   Note: 4 + 1 cycles as described above are added if in Native mode and the Acumulator Flag is 0 (16-bit)
    Private Sub STAZPX()
        Dim nEffectiveAddress As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nEffectiveAddress) = m_AReg And &HFF
                If Not In8BitEmuMode() Then
                    m_byBuffer(nEffectiveAddress + 1) = (m_AReg >> 8) And &HFF
                End If
                m_nLastInstructionCycles = 4

                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ' STY Store index register Y into Memory
    Private Sub STYZPX()
        Dim nEffectiveAddress As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_XReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nEffectiveAddress) = m_YReg And &HFF
                If Not IndexRegisterSet() Then
                    m_byBuffer(nEffectiveAddress + 1) = (m_YReg >> 8) And &HFF
                End If
                m_nLastInstructionCycles = 4
                ' As with LDY, the extra cycle follows the index-register flag.
                If (IndexRegisterSet() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ' LDX load index register X from memory - zero page y
    Private Sub LDXZPY()
        Dim nEffectiveAddress As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0

            ' This is the zero-page,Y form: the operand byte plus Y, an unmasked sum like the X
            ' forms.
            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_YReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                m_XReg = m_byBuffer(nEffectiveAddress)
                SetNZFlags(m_XReg)

                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If

                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Stores X at the operand byte plus Y and advances m_PCReg by 2.
    ''' </summary>
    Private Sub STXZPY()
        Dim nEffectiveAddress As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0

            nEffectiveAddress = m_byBuffer((m_PCReg + 1)) + m_YReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nEffectiveAddress) = m_XReg And &HFF
                If Not IndexRegisterSet() Then
                    m_byBuffer(nEffectiveAddress + 1) = (m_XReg >> 8) And &HFF
                End If
                m_nLastInstructionCycles = 4
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' This is the (dp,X) form. X is added to the operand byte, a pointer is read there with the
    ''' low byte first, and that pointer is the target. For example, operand $20 with X=$04 reads
    ''' the pointer at $24/$25, and $00/$30 there gives $3000. m_PCReg moves by 2 in either mode;
    ''' only a query leaves it where it was.
    ''' </summary>
    Private Sub ADCIndxInd()
        Dim nEffectiveAddress As Integer
        Dim nIndirectAddress As Integer
        Dim nLowByte As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nIndirectAddress = 0
            nLowByte = 0

            nEffectiveAddress = (m_byBuffer((m_PCReg + 1))) + m_XReg
            nLowByte = CInt(m_byBuffer(nEffectiveAddress))
            ' The pointer's high byte is read from the address after the low byte. For example,
            ' pointer bytes $00,$30 give $3000.
            nIndirectAddress = (m_byBuffer((nEffectiveAddress + 1))) * 256 + nLowByte

            If (m_bGetEffectiveAddress = True) Then
                ' No Exit Sub is needed because the Else branch holds every state change,
                ' including the m_PCReg advance. A query therefore leaves m_PCReg unchanged.
                m_szEffectiveAddress = m_szEA + nIndirectAddress.ToString("X4")
            Else
                ' 6 cycles
                m_nLastInstructionCycles = 6

                If (In8BitEmuMode() = True) Then
                    If (DecimalFlagSet() = True) Then
                        AddBCDWithCarry(m_byBuffer(nIndirectAddress))
                    Else
                        AddWithCarry(m_byBuffer(nIndirectAddress))
                    End If
                    m_PCReg += 2
                    ' Two byte instruction	
                Else
                    Dim nValue As Integer
                    ' In native width a little-endian 16-bit operand is read from the target and
                    ' the byte after it.
                    nValue = m_byBuffer(nIndirectAddress) + m_byBuffer(nIndirectAddress + 1) * 256
                    If (DecimalFlagSet() = True) Then
                        AddBCDWithCarry16Bit(nValue)
                    Else
                        AddWithCarry16Bit(nValue)
                    End If
                    m_PCReg += 2
                    ' Two byte instruction	
                End If

                ' The mode is read again here, so the base of 6 becomes 7 in native 16-bit mode,
                ' and 8 with a non-zero DP low byte.
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                    '  Native mode with accumulator flag set to 0 (16 bit), adds 1 cycle
                End If

                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If

        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If
    End Sub

    ''' <summary>
    ''' This is the (dp,X) form with an 8-bit AND; a pointer at operand+X is read low byte first.
    ''' </summary>
    Private Sub ANDIndxInd()
        Dim nEffectiveAddress As Integer
        Dim nIndirectAddress As Integer
        Dim nLowByte As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nIndirectAddress = 0
            nLowByte = 0

            nEffectiveAddress = (m_byBuffer((m_PCReg + 1))) + m_XReg
            nLowByte = m_byBuffer(nEffectiveAddress)
            nIndirectAddress = (m_byBuffer((nEffectiveAddress + 1))) * 256 + nLowByte

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nIndirectAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = (m_AReg And m_byBuffer(nIndirectAddress))
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If

                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' The address is handled inside the compare routines, so a query reports m_szEABlank. The
    ''' 16-bit compare is chosen outside 8-bit/emulation mode.
    ''' </summary>
    Private Sub CMPIndxInd()
        If (m_bExecute = True) Then
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = True) Then
                    CompareIndxInd(m_AReg)
                Else
                    CompareIndxInd16Bit(m_AReg)
                End If
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    Private Sub EORIndxInd()
        Dim nEffectiveAddress As Integer
        Dim nIndirectAddress As Integer
        Dim nLowByte As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nIndirectAddress = 0
            nLowByte = 0

            nEffectiveAddress = (m_byBuffer((m_PCReg + 1))) + m_XReg
            nLowByte = m_byBuffer(nEffectiveAddress)
            nIndirectAddress = (m_byBuffer((nEffectiveAddress + 1))) * 256 + nLowByte

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nIndirectAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = (m_AReg Xor m_byBuffer(nIndirectAddress)) And &HFF '  8 bit	
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    Private Sub LDAIndxInd()
        Dim nEffectiveAddress As Integer
        Dim nIndirectAddress As Integer
        Dim nLowByte As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nIndirectAddress = 0
            nLowByte = 0

            nEffectiveAddress = (m_byBuffer((m_PCReg + 1))) + m_XReg
            nLowByte = m_byBuffer(nEffectiveAddress)
            nIndirectAddress = (m_byBuffer((nEffectiveAddress + 1))) * 256 + nLowByte

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nIndirectAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = m_byBuffer(nIndirectAddress)
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    Private Sub ORAIndxInd()
        Dim nEffectiveAddress As Integer
        Dim nIndirectAddress As Integer
        Dim nLowByte As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nIndirectAddress = 0
            nLowByte = 0

            nEffectiveAddress = (m_byBuffer((m_PCReg + 1))) + m_XReg
            nLowByte = m_byBuffer(nEffectiveAddress)
            nIndirectAddress = (m_byBuffer((nEffectiveAddress + 1))) * 256 + nLowByte

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nIndirectAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = (m_AReg Or m_byBuffer(nIndirectAddress)) And &HFF '  8 bit	
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    Private Sub SBCIndxInd()
        Dim nEffectiveAddress As Integer
        Dim nIndirectAddress As Integer
        Dim nLowByte As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nIndirectAddress = 0
            nLowByte = 0

            nEffectiveAddress = (m_byBuffer((m_PCReg + 1))) + m_XReg
            nLowByte = m_byBuffer(nEffectiveAddress)
            nIndirectAddress = (m_byBuffer((nEffectiveAddress + 1))) * 256 + nLowByte

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nIndirectAddress.ToString("X4")
                Exit Sub
            Else
                If (DecimalFlagSet() = True) Then
                    SubBCDWithCarry(m_byBuffer(nIndirectAddress))
                Else
                    SubWithCarry(m_byBuffer(nIndirectAddress))
                End If
                SetNZFlags(m_AReg)

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Stores A at the (dp,X) target. A 16-bit accumulator is stored low byte first.
    ''' </summary>
    Private Sub STAIndxInd()
        Dim nEffectiveAddress As Integer
        Dim nIndirectAddress As Integer
        Dim nLowByte As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nIndirectAddress = 0
            nLowByte = 0

            nEffectiveAddress = (m_byBuffer((m_PCReg + 1))) + m_XReg
            nLowByte = m_byBuffer(nEffectiveAddress)
            nIndirectAddress = (m_byBuffer((nEffectiveAddress + 1))) * 256 + nLowByte

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nIndirectAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nIndirectAddress) = m_AReg And &HFF
                If Not In8BitEmuMode() Then
                    m_byBuffer(nIndirectAddress + 1) = (m_AReg >> 8) And &HFF
                End If

                m_nLastInstructionCycles = 6
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' This is the (dp),Y form. A pointer is read at the operand byte and the address after it, low
    ''' byte first, and Y is then added. For example, operand $40, with $00 at $40 and $30 at $41
    ''' and Y=$05, gives $3005. As in ADCIndxInd, m_PCReg moves by 2 in either mode.
    ''' </summary>
    Private Sub ADCIndIndy()
        Dim nEffectiveAddress As Integer
        Dim nRegister As Integer
        Dim nHighByte As Integer
        Dim nLowByte As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nRegister = 0
            nLowByte = 0
            nHighByte = 0

            ' nEffectiveAddress first holds the pointer's low byte and nRegister its high byte.
            ' Both are renamed below before the real address is formed.
            nEffectiveAddress = CInt(m_byBuffer(CInt(m_byBuffer((m_PCReg + 1)))))
            nRegister = CInt(m_byBuffer((CInt(m_byBuffer((m_PCReg + 1))) + 1)))
            nLowByte = nEffectiveAddress
            nHighByte = nRegister
            nEffectiveAddress = nHighByte * 256 + nLowByte + m_YReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
            Else
                m_nLastInstructionCycles = 5
                '5 cycles for most instructions
                If (In8BitEmuMode() = True) Then
                    '   crossing a page boundary will cause the instruction to take 6 cycles
                    CheckIndirectPageBoundary(nHighByte * 256 + nLowByte, m_YReg)

                    If (DecimalFlagSet() = True) Then
                        AddBCDWithCarry(m_byBuffer(nEffectiveAddress))
                    Else
                        AddWithCarry(m_byBuffer(nEffectiveAddress))
                    End If
                    '*  Add memory to Accumulator with Carry
                    SetNZFlags(m_AReg)
                    m_PCReg += 2
                Else
                    ' This is the same page-boundary check as in the 8-bit path, made before the
                    ' 16-bit read. It receives the un-indexed pointer and Y separately.
                    CheckIndirectPageBoundary(nHighByte * 256 + nLowByte, m_YReg)
                    Dim nValue As Integer
                    ' A 16-bit operand is read, low byte at the target and high byte at the next
                    ' address.
                    nValue = m_byBuffer(nEffectiveAddress) + m_byBuffer(nEffectiveAddress + 1) * 256
                    If (DecimalFlagSet() = True) Then
                        '   BCD Mode
                        AddBCDWithCarry16Bit(nValue)
                    Else
                        AddWithCarry16Bit(nValue)
                    End If
                    ' This comes after the 16-bit add so that N and Z reflect the new A.
                    SetNZFlags(m_AReg)

                    m_PCReg += 2
                    '*  Add memory to Accumulator with Carry	
                End If

                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                    ' <----- only if M Flag is 0  (16 bit mode)
                End If

                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 2
        End If
    End Sub

    ''' <summary>
    ''' A pointer is read at the operand byte and the address after it, and Y is then added, as in
    ''' ADCIndIndy. m_PCReg advances by 2.
    ''' </summary>
    Private Sub ANDIndIndx()
        Dim nEffectiveAddress As Integer
        Dim nRegister As Integer
        Dim nLowByte As Integer
        Dim nHighByte As Integer

        If (m_bExecute = True) Then
            nEffectiveAddress = 0
            nRegister = 0
            nLowByte = 0
            nHighByte = 0

            nEffectiveAddress = CInt(m_byBuffer(CInt(m_byBuffer((m_PCReg + 1)))))
            nRegister = CInt(m_byBuffer((CInt(m_byBuffer((m_PCReg + 1))) + 1)))
            nLowByte = nEffectiveAddress
            nHighByte = nRegister
            nEffectiveAddress = (nHighByte * 256 + nLowByte) + m_YReg

            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddress.ToString("X4")
                Exit Sub
            Else
                CheckIndirectPageBoundary(nHighByte * 256 + nLowByte, m_YReg)

                m_AReg = (m_AReg And m_byBuffer(nEffectiveAddress))
                SetNZFlags(m_AReg)

                ' No base count is assigned in this handler; these increments add to whatever
                ' m_nLastInstructionCycles holds after CheckIndirectPageBoundary.
                If (In8BitEmuMode() = False) Then
                    m_nLastInstructionCycles += 1
                End If
                If ((DPReg And &HFF) <> 0) Then
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub
End Class
