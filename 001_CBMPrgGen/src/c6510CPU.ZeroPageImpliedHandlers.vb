' Implements the 6510 instruction handlers for absolute, zero-page and implied addressing, plus
' indirect JMP and two absolute-X handlers. They all work on shared state: m_byBuffer as the 64K
' memory, the A, X, Y, SP, SR and PC registers, and m_nLastInstructionCycles. Most handlers follow
' a three-way pattern. With m_bGetEffectiveAddress set, they only format the operand address into
' m_szEffectiveAddress and return with m_PCReg untouched. With m_bExecute set, they perform the
' instruction and record its cycle count. Otherwise they report zero cycles and step m_PCReg past
' the instruction bytes.
Option Explicit On

Partial Public Class c6510CPU

    ' 6510 CPU Registers

    ' CPU Control

    ' Last Instruction Cycles

    ' Execute code, or get effective addresses


#Region "Absolute Instructions"

    ''' <summary>
    ''' Rotates a memory byte right through RotateRight and writes it back. The operand is a full
    ''' 16-bit address, so the instruction is 3 bytes long. With m_bExecute False the rotate is
    ''' skipped, but the 3 bytes are still stepped over so the caller can walk through code without
    ''' changing memory.
    ''' </summary>
    Private Sub RORAbs()
        Dim nAddress As Integer
        ' The operand is little-endian, with the low byte at PC+1 and the high byte at PC+2. For
        ' example, bytes $00 and $D0 give $D0*256+$00 = $D000.
        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            ' X4 always pads to four hex digits after the m_szAA prefix, so 53248 is shown as
            ' "D000". The early Exit Sub leaves m_PCReg on this opcode.
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            ' The value returned by RotateRight is written back to memory before N and Z are set
            ' from it.
            nValue = RotateRight(nValue)
            m_byBuffer(nAddress) = nValue
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Subtracts a memory byte from A. The decimal flag chooses between SubBCDWithCarry and
    ''' SubWithCarry. This method changes no register or flag itself; it only passes the byte read
    ''' from the absolute address.
    ''' </summary>
    Private Sub SBCAbs()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            If (DecimalFlagSet()) Then
                SubBCDWithCarry(nValue)
            Else
                SubWithCarry(nValue)
            End If
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Stores A at a 16-bit address. Stores change no flags: 4 cycles, 3 bytes.
    ''' </summary>
    Private Sub STAAbs()
        Dim nAddress As Integer = 0
        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_byBuffer(nAddress) = m_AReg
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Stores X at a 16-bit address, the same as STAAbs apart from the source register.
    ''' </summary>
    Private Sub STXAbs()
        Dim nAddress As Integer = 0
        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_byBuffer(nAddress) = m_XReg
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Stores Y at a 16-bit address, the same as STAAbs apart from the source register.
    ''' </summary>
    Private Sub STYAbs()
        Dim nAddress As Integer = 0
        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_byBuffer(nAddress) = m_YReg
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

#End Region

#Region "Zero Page Instructions"

    ''' <summary>
    ''' Adds a zero-page byte to A. Zero-page forms read one operand byte, so the instruction is 2
    ''' bytes and m_PCReg advances by 2. The decimal flag chooses between the BCD and binary add
    ''' routines.
    ''' </summary>
    Private Sub ADCZeroPage()
        Dim nAddress As Integer
        ' A single operand byte limits the address to $00–$FF. For example, operand $80 reads
        ' m_byBuffer(128) and is shown as "0080".
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            If (DecimalFlagSet()) Then
                AddBCDWithCarry(m_byBuffer(nAddress))
            Else
                AddWithCarry(m_byBuffer(nAddress))
            End If
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' ANDs A with a zero-page byte, then sets N and Z from the new A.
    ''' </summary>
    Private Sub ANDZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ' ANDing two values in byte range cannot exceed 255, so no &HFF mask is applied here.
            m_AReg = m_AReg And m_byBuffer(nAddress)
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Shifts a zero-page byte left. The shift is done in an Integer so the bit pushed out stays
    ''' visible as bit 8 for the carry test.
    ''' </summary>
    Private Sub ASLZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            ' Example: $81 becomes $102; $02 is stored, and bit 8 is still set in nValue.
            nValue <<= 1
            m_byBuffer(nAddress) = nValue And &HFF
            ' SetNZFlags and IsCarry are both given the unmasked shifted value, while memory
            ' receives only the low 8 bits.
            SetNZFlags(nValue)
            If (IsCarry(nValue)) Then
                SetCarryFlag()
            Else
                ClearCarryFlag()
            End If
            m_nLastInstructionCycles = 5
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Tests a zero-page byte against A without changing A or memory.
    ''' </summary>
    Private Sub BITZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            ' N and V are copied straight from bits 7 and 6 of the memory byte, whatever A holds.
            If ((nValue And &H80) = &H80) Then
                SetNegativeFlag()
            Else
                ClearNegativeFlag()
            End If
            If ((nValue And &H40) = &H40) Then
                SetOverflowFlag()
            Else
                ClearOverflowFlag()
            End If
            ' Z depends on A And memory. For example, A=$0F with memory $C0 gives 0, so Z is set,
            ' and N and V are set from $C0.
            If ((m_AReg And nValue) = 0) Then
                SetZeroFlag()
            Else
                ClearZeroFlag()
            End If
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' The operand address is computed only for the effective-address display. In execute mode this
    ''' method never reads the operand byte; CompareZeroPage receives just the register value to
    ''' compare.
    ''' </summary>
    Private Sub CMPZeroPage()
        If (m_bGetEffectiveAddress = True) Then
            Dim nAddress As Integer
            nAddress = m_byBuffer(m_PCReg + 1)
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ' A is passed here; CPXZeroPage and CPYZeroPage pass X and Y to the same routine.
            CompareZeroPage(m_AReg)
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        ' This guard is always met at this point, because the effective-address case has already
        ' returned.
        If (m_bGetEffectiveAddress = False) Then m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Compares X with a zero-page operand through CompareZeroPage, in the same way as CMPZeroPage.
    ''' </summary>
    Private Sub CPXZeroPage()
        If (m_bGetEffectiveAddress = True) Then
            Dim nAddress As Integer
            nAddress = m_byBuffer(m_PCReg + 1)
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            CompareZeroPage(m_XReg)
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        If (m_bGetEffectiveAddress = False) Then m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Compares Y with a zero-page operand through CompareZeroPage, in the same way as CMPZeroPage.
    ''' </summary>
    Private Sub CPYZeroPage()
        If (m_bGetEffectiveAddress = True) Then
            Dim nAddress As Integer
            nAddress = m_byBuffer(m_PCReg + 1)
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            CompareZeroPage(m_YReg)
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        If (m_bGetEffectiveAddress = False) Then m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Decrements a zero-page byte in place and sets N and Z from the wrapped result.
    ''' </summary>
    Private Sub DECZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            nValue -= 1
            ' The mask makes the value wrap: $00 - 1 = -1, and -1 And &HFF = $FF.
            nValue = nValue And &HFF
            m_byBuffer(nAddress) = nValue
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 5
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Exclusive-ORs A with a zero-page byte, keeping the result in byte range.
    ''' </summary>
    Private Sub EORZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            ' Example: A=$F0 Xor $FF gives $0F, which becomes the new A used for N and Z.
            m_AReg = (m_AReg Xor nValue) And &HFF
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Increments a zero-page byte in place, with an 8-bit wrap.
    ''' </summary>
    Private Sub INCZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            nValue += 1
            ' $FF + 1 = $100, and masking gives $00, so the stored byte and the flag input are
            ' both zero.
            nValue = nValue And &HFF
            m_byBuffer(nAddress) = nValue
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 5
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Loads A from zero page, sets N and Z from the loaded value: 3 cycles, 2 bytes.
    ''' </summary>
    Private Sub LDAZeroPage()
        Dim nAddress As Integer = 0
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_AReg = m_byBuffer(nAddress)
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Loads X from zero page, the same as LDAZeroPage apart from the target register.
    ''' </summary>
    Private Sub LDXZeroPage()
        Dim nAddress As Integer = 0
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If

        If (m_bExecute = True) Then
            m_XReg = m_byBuffer(nAddress)
            SetNZFlags(m_XReg)
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Loads Y from zero page, the same as LDAZeroPage apart from the target register.
    ''' </summary>
    Private Sub LDYZeroPage()
        Dim nAddress As Integer = 0
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_YReg = m_byBuffer(nAddress)
            SetNZFlags(m_YReg)
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Shifts a zero-page byte right using LogicalShiftRight. The result is written back before N
    ''' and Z are set from it.
    ''' </summary>
    Private Sub LSRZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            nValue = LogicalShiftRight(nValue)
            m_byBuffer(nAddress) = nValue
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 5
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' ORs A with a zero-page byte and sets N and Z from the new A.
    ''' </summary>
    Private Sub ORAZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            m_AReg = (m_AReg Or nValue) And &HFF
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Rotates a zero-page byte left through the carry. The old carry enters bit 0 and bit 7 leaves
    ''' through bit 8 of the Integer.
    ''' </summary>
    Private Sub ROLZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            If (CarryFlagSet()) Then
                ' Example: $80 with carry set gives ($80 << 1) + 1 = $101.
                nValue = (nValue << 1) + 1
            Else
                nValue <<= 1
            End If
            ' Anything above 255 means bit 7 was shifted out. In the $101 example the carry is set
            ' and $01 is stored.
            If (nValue > 255) Then
                SetCarryFlag()
            Else
                ClearCarryFlag()
            End If
            m_byBuffer(nAddress) = nValue And &HFF
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 5
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Rotates a zero-page byte right through RotateRight. It takes 5 cycles against 6 for the
    ''' absolute form, and 2 bytes.
    ''' </summary>
    Private Sub RORZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            nValue = RotateRight(nValue)
            m_byBuffer(nAddress) = nValue
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 5
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Subtracts a zero-page byte from A using the BCD or binary routine, chosen by the decimal
    ''' flag.
    ''' </summary>
    Private Sub SBCZeroPage()
        Dim nAddress As Integer
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            Dim nValue As Integer
            nValue = m_byBuffer(nAddress)
            If (DecimalFlagSet()) Then
                SubBCDWithCarry(nValue)
            Else
                SubWithCarry(nValue)
            End If
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Stores A in zero page without touching flags: 3 cycles, 2 bytes.
    ''' </summary>
    Private Sub STAZeroPage()
        Dim nAddress As Integer = 0
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_byBuffer(nAddress) = m_AReg
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Stores X in zero page, the same as STAZeroPage apart from the source register.
    ''' </summary>
    Private Sub STXZeroPage()
        Dim nAddress As Integer = 0
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_byBuffer(nAddress) = m_XReg
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Stores Y in zero page, the same as STAZeroPage apart from the source register.
    ''' </summary>
    Private Sub STYZeroPage()
        Dim nAddress As Integer = 0
        nAddress = m_byBuffer(m_PCReg + 1)
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_byBuffer(nAddress) = m_YReg
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

#End Region

#Region "Implied Instructions"

    ''' <summary>
    ''' Performs a software interrupt. It pushes the return address and status, jumps through the
    ''' vector at $FFFE/$FFFF, and clears m_bKeepRunning so the run loop stops after this
    ''' instruction.
    ''' </summary>
    Private Sub BRKImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ' The pushed address is the opcode address plus 2, so it skips the byte that follows
            ' BRK.
            m_PCReg += 2
            If (m_PCReg > 65535) Then
                IllegalInstruction()
            End If
            ' The stack lives at $0100 + SP, and each push writes first and then decrements with
            ' an 8-bit wrap. With SP=$FF, the high byte goes to $01FF, the low byte to $01FE and
            ' the status to $01FD, leaving SP at $FC.
            m_byBuffer(&H100 + m_SPReg) = m_PCReg >> 8
            m_SPReg = (m_SPReg - 1) And &HFF
            m_byBuffer(&H100 + m_SPReg) = m_PCReg And &HFF
            m_SPReg = (m_SPReg - 1) And &HFF
            ' Bit 4 is set only in the pushed copy of the status. SetBreakFlag below updates the
            ' live register.
            m_byBuffer(&H100 + m_SPReg) = m_SRReg Or &H10
            m_SPReg = (m_SPReg - 1) And &HFF
            ' The vector is read low byte from $FFFE and high byte from $FFFF. For example, $48
            ' and $FF give PC $FF48.
            m_PCReg = m_byBuffer(&HFFFF) * &H100 + m_byBuffer(&HFFFE)
            SetBreakFlag()
            SetInterruptFlag()
            ClearDecimalFlag()
            m_bKeepRunning = False
            m_nLastInstructionCycles = 7
        Else
            ' Without execution, BRK is stepped over as a single byte, unlike the 2 bytes skipped
            ' when it runs.
            m_PCReg += 1
            m_nLastInstructionCycles = 0
        End If
    End Sub

    ''' <summary>
    ''' Clears the carry flag. The flag-only implied instructions below are 1 byte and 2 cycles, and
    ''' change nothing but the named flag.
    ''' </summary>
    Private Sub CLCImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ClearCarryFlag()
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Clears the decimal flag, so that ADC and SBC take their binary routines.
    ''' </summary>
    Private Sub CLDImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ClearDecimalFlag()
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Clears the interrupt-disable flag.
    ''' </summary>
    Private Sub CLIImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ClearInterruptFlag()
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Clears the overflow flag. No instruction in this group sets it; BITZeroPage does by copying
    ''' bit 6.
    ''' </summary>
    Private Sub CLVImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ClearOverflowFlag()
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Decrements X with an 8-bit wrap and sets N and Z from the result.
    ''' </summary>
    Private Sub DEXImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ' X=$00 gives -1 And &HFF = $FF, which is passed to SetNZFlags.
            m_XReg = (m_XReg - 1) And &HFF
            SetNZFlags(m_XReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Decrements Y, with the same wrap as DEXImp.
    ''' </summary>
    Private Sub DEYImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_YReg = (m_YReg - 1) And &HFF
            SetNZFlags(m_YReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Increments X with an 8-bit wrap. $FF becomes $00 before SetNZFlags sees it.
    ''' </summary>
    Private Sub INXImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_XReg = (m_XReg + 1) And &HFF
            SetNZFlags(m_XReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Increments Y, with the same wrap as INXImp.
    ''' </summary>
    Private Sub INYImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_YReg = (m_YReg + 1) And &HFF
            SetNZFlags(m_YReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Does nothing but account for 2 cycles and 1 byte.
    ''' </summary>
    Private Sub NOPImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Pushes A onto the stack page. SP is decremented after the write, so SP always points at the
    ''' next free slot.
    ''' </summary>
    Private Sub PHAImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_byBuffer(&H100 + m_SPReg) = m_AReg
            m_SPReg = (m_SPReg - 1) And &HFF
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Pushes the status register. Bit 5 is forced on in the live register, while bit 4 is set only
    ''' in the pushed copy.
    ''' </summary>
    Private Sub PHPImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ' This changes m_SRReg itself, so bit 5 stays set after the push.
            m_SRReg = m_SRReg Or &H20
            m_byBuffer(&H100 + m_SPReg) = m_SRReg Or &H10
            m_SPReg = (m_SPReg - 1) And &HFF
            m_nLastInstructionCycles = 3
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Pulls A from the stack and sets N and Z from it.
    ''' </summary>
    Private Sub PLAImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            ' Pulls increment SP before reading, the mirror of pushes. With SP=$FC, the byte is
            ' read from $01FD and SP is left at $FD.
            m_SPReg = (m_SPReg + 1) And &HFF
            m_AReg = m_byBuffer(&H100 + m_SPReg)
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Pulls the status register from the stack, replacing every flag.
    ''' </summary>
    Private Sub PLPImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_SPReg = (m_SPReg + 1) And &HFF
            m_SRReg = m_byBuffer(&H100 + m_SPReg)
            ' Bit 5 is forced on after the pull, whatever the stacked byte held.
            m_SRReg = m_SRReg Or &H20
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Returns from an interrupt by pulling the status, then the low and then the high byte of PC.
    ''' This is the reverse of the order BRKImp pushes them.
    ''' </summary>
    Private Sub RTIImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_SPReg = (m_SPReg + 1) And &HFF
            m_SRReg = m_byBuffer(&H100 + m_SPReg)
            m_SPReg = (m_SPReg + 1) And &HFF
            Dim nLowByte As Byte
            nLowByte = m_byBuffer(&H100 + m_SPReg)
            m_SPReg = (m_SPReg + 1) And &HFF
            Dim nHighByte As Byte
            nHighByte = m_byBuffer(&H100 + m_SPReg)
            ' The pulled address is used as is, with no +1 as in RTSImp, because BRKImp stacks the
            ' exact resume address.
            m_PCReg = nHighByte * 256 + nLowByte
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
            ' In execute mode PC comes from the stack; otherwise RTI is stepped over as a single
            ' byte.
            m_PCReg += 1
        End If
    End Sub

    ''' <summary>
    ''' Returns from a subroutine by pulling the low and then the high PC byte from the stack.
    ''' </summary>
    Private Sub RTSImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_SPReg = (m_SPReg + 1) And &HFF
            Dim nLowByte As Byte
            nLowByte = m_byBuffer(&H100 + m_SPReg)
            m_SPReg = (m_SPReg + 1) And &HFF
            Dim nHighByte As Byte
            nHighByte = m_byBuffer(&H100 + m_SPReg)
            ' The pulled address is one less than the resume point. For example, a stacked $12
            ' (high) and $33 (low) give $1233 + 1 = $1234.
            m_PCReg = (nHighByte * 256 + nLowByte) + 1
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 1
        End If
    End Sub

    ''' <summary>
    ''' Sets the carry flag.
    ''' </summary>
    Private Sub SECImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            SetCarryFlag()
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Sets the decimal flag, which routes ADC and SBC handlers to their BCD routines.
    ''' </summary>
    Private Sub SEDImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            SetDecimalFlag()
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Sets the interrupt-disable flag.
    ''' </summary>
    Private Sub SEIImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            SetInterruptFlag()
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Copies A to X and sets N and Z from it.
    ''' </summary>
    Private Sub TAXImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_XReg = m_AReg
            SetNZFlags(m_XReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Copies A to Y and sets N and Z from it.
    ''' </summary>
    Private Sub TAYImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_YReg = m_AReg
            SetNZFlags(m_YReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Copies SP to X. Unlike TXSImp, it sets N and Z from the copied value.
    ''' </summary>
    Private Sub TSXImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_XReg = m_SPReg
            SetNZFlags(m_XReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    Private Sub TXAImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_AReg = m_XReg
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Copies X into SP without touching any flag.
    ''' </summary>
    Private Sub TXSImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_SPReg = m_XReg
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

    ''' <summary>
    ''' Copies Y to A and sets N and Z from it.
    ''' </summary>
    Private Sub TYAImp()
        If (m_bGetEffectiveAddress = True) Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If (m_bExecute = True) Then
            m_AReg = m_YReg
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 1
    End Sub

#End Region

    ''' <summary>
    ''' Jumps through a 16-bit pointer held at the operand address. The effective address is
    ''' produced only when m_bExecute is also True; otherwise the 3 bytes are stepped over even in
    ''' effective-address mode.
    ''' </summary>
    Private Sub JMPIndAbs()
        If (m_bExecute = True) Then
            Dim nAddress As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            Dim dirAddress As Integer
            ' The pointer is little-endian. For example, an operand of $0300 holding $00 and $C0
            ' gives dirAddress $C000.
            dirAddress = (m_byBuffer(nAddress + 1) * 256) + m_byBuffer(nAddress)
            'FF is the last byte in the page, so it must wrap around
            ' and take the first byte of the page
            If (m_byBuffer(m_PCReg + 1) = 255) Then
                Dim nValue As Byte
                nValue = m_byBuffer(nAddress)
                ' Example: for operand $30FF, the low byte comes from $30FF and the high byte from
                ' $3000, not from $3100.
                dirAddress = (m_byBuffer(m_byBuffer(m_PCReg + 2) * 256) * 256) + nValue
            End If
            If (m_bGetEffectiveAddress = True) Then
                ' The m_szEA prefix is used here, where the plain absolute and zero-page handlers
                ' use m_szAA.
                m_szEffectiveAddress = m_szEA & dirAddress.ToString("X4")
                Exit Sub
            End If
            ' PC is replaced rather than advanced, so there is no += 3 on this path.
            m_PCReg = dirAddress
            m_nLastInstructionCycles = 5
        Else
            m_PCReg += 3
            m_nLastInstructionCycles = 0
        End If
    End Sub

    ''' <summary>
    ''' Adds the byte at a 16-bit base plus X. In execute mode, cycles are set only through
    ''' CheckPageBoundary, which is given the base count 4 and the X register.
    ''' </summary>
    Private Sub ADCAbsIndX()
        If (m_bExecute = True) Then
            Dim nAddress As Integer
            ' The sum can pass $FFFF, and the mask wraps it. For example, $FFF0 + $20 = $10010,
            ' which becomes $0010.
            nAddress = (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)) + m_XReg
            nAddress = nAddress And &HFFFF
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            End If
            CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
            If (DecimalFlagSet()) Then
                AddBCDWithCarry(m_byBuffer(nAddress))
            Else
                AddWithCarry(m_byBuffer(nAddress))
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' ANDs A with the byte at a 16-bit base plus X, using the same wrap and the same
    ''' CheckPageBoundary call as ADCAbsIndX.
    ''' </summary>
    Private Sub ANDAbsIndX()
        If (m_bExecute = True) Then
            Dim nAddress As Integer
            nAddress = (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)) + m_XReg
            nAddress = nAddress And &HFFFF
            If (m_bGetEffectiveAddress = True) Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            End If
            CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
            m_AReg = (m_AReg And m_byBuffer(nAddress))
            SetNZFlags(m_AReg)
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ' EA Strings

End Class
