' Implements a group of 65816 opcode handlers as private methods of the partial c65816CPU class:
' absolute-addressed SBC, STA, STX and STY, the direct-page forms of the load, store, arithmetic,
' logic, shift, compare, increment and decrement instructions, and implied-mode flag, index, stack
' and break instructions. Each handler follows the same protocol driven by shared fields. When
' m_bExecute is set, it either reports m_szEABlank as the effective address and returns early (if
' m_bGetEffectiveAddress is set), or it works on m_byBuffer and the registers and stores a cycle
' count in m_nLastInstructionCycles. When m_bExecute is clear, it records zero cycles. Apart from
' the early return, and the executing BRK path that jumps to a vector, m_PCReg then moves past the
' opcode and its operand bytes. Accumulator width is chosen by In8BitEmuMode and X/Y width by
' IndexRegisterSet.
#Region "Imports"

Imports System

#End Region

Partial Public Class c65816CPU
#Region "Private Member Variables"

#End Region

#Region "Public Member Variables"

#End Region
#Region "Instruction Implementations"

#Region "SBC"
   ''' <summary>
   ''' Subtracts the byte at a 16-bit absolute address from A, using BCD or binary subtraction as
   ''' the decimal flag dictates. It costs 4 cycles, plus 1 outside 8-bit emulation mode, and always
   ''' consumes three instruction bytes.
   ''' </summary>
   Private Sub SBCAbs()
      If m_bExecute Then
         ' The early Exit Sub also skips the m_PCReg += 3 at the end, so an effective-address
         ' query leaves PC on the opcode.
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ' The operand is little-endian: with $34 at PC+1 and $12 at PC+2 the address is
         ' $12*256+$34 = $1234 (4660).
         Dim nAddress As Integer = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
         Dim nValue As Integer = m_byBuffer(nAddress)
         ' SubBCDWithCarry and SubWithCarry receive the raw memory byte and are expected to update
         ' A and the carry themselves; N and Z are then taken from the resulting A.
         If DecimalFlagSet() Then
            SubBCDWithCarry(nValue)
         Else
            SubWithCarry(nValue)
         End If
         SetNZFlags(m_AReg)
         m_nLastInstructionCycles = 4
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
      Else
         ' A non-executing pass does no memory access but still steps over all three instruction
         ' bytes, so PC stays aligned on the next opcode.
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 3
   End Sub
#End Region
#Region "STA"
   ''' <summary>
   ''' Stores A at an absolute address. In 8-bit emulation mode it writes one byte into bank 0 (4
   ''' cycles); otherwise it writes both bytes of A into the bank selected by DB (5 cycles).
   ''' </summary>
   Private Sub STAAbs()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = 0
         If In8BitEmuMode() Then
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            ' CByte raises an OverflowException if A is outside 0 to 255, so A must already be 8
            ' bits wide in this mode.
            m_byBuffer(nAddress) = CByte(m_AReg)
            m_nLastInstructionCycles = 4
         Else
            ' DB supplies bits 16 and up: DB=$01 with operand $1234 gives 65536+4660 = 70196
            ' ($011234), and the high byte goes to 70197.
            nAddress = m_DBReg * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            ' Little-endian order: the low byte goes to the lower address and the high byte
            ' follows it.
            m_byBuffer(nAddress) = CByte(m_AReg And 255)
            m_byBuffer(nAddress + 1) = CByte(m_AReg >> 8)
            m_nLastInstructionCycles = 5
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 3
   End Sub
#End Region
#Region "STX"
   ''' <summary>
   ''' Same layout as STAAbs, except that the width test is IndexRegisterSet, not the emulation-mode
   ''' check. X is stored as one bank-0 byte when that test is true, or as two bytes in the DB bank
   ''' otherwise.
   ''' </summary>
   Private Sub STXAbs()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = 0
         If IndexRegisterSet() Then
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            ' CByte requires X to be at most 255 here, or it throws.
            m_byBuffer(nAddress) = CByte(m_XReg)
            m_nLastInstructionCycles = 4
         Else
            ' Same 24-bit formation as STAAbs: DB*65536 plus the little-endian operand.
            nAddress = m_DBReg * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            m_byBuffer(nAddress) = CByte(m_XReg And 255)
            m_byBuffer(nAddress + 1) = CByte(m_XReg >> 8)
            m_nLastInstructionCycles = 5
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 3
   End Sub
#End Region
#Region "STY"
   ''' <summary>
   ''' Stores Y at an absolute address, one byte when IndexRegisterSet is true, otherwise two bytes
   ''' in the DB bank, with the same cycle counts as STXAbs.
   ''' </summary>
   Private Sub STYAbs()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = 0
         nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
         ' The branch recomputes the address itself, so the bank-0 value computed just above only
         ' survives into the 8-bit path.
         If IndexRegisterSet() Then
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            m_byBuffer(nAddress) = CByte(m_YReg)
            m_nLastInstructionCycles = 4
         Else
            nAddress = m_DBReg * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            m_byBuffer(nAddress) = CByte(m_YReg And 255)
            m_byBuffer(nAddress + 1) = CByte(m_YReg >> 8)
            m_nLastInstructionCycles = 5
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 3
   End Sub
#End Region
#Region "ADC"
   ''' <summary>
   ''' Adds the direct-page byte to A with carry, choosing BCD or binary addition by the decimal
   ''' flag. It is two bytes long and takes 3 cycles, plus 1 outside 8-bit emulation mode and plus 1
   ''' more when DPReg is not page-aligned.
   ''' </summary>
   Private Sub ADCZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ' The single operand byte is added to the direct page register, wrapping within bank 0.
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         ' Only one byte is read from memory, so the arithmetic helpers always see an operand
         ' between 0 and 255.
         If DecimalFlagSet() Then
            AddBCDWithCarry(m_byBuffer(nAddress))
         Else
            AddWithCarry(m_byBuffer(nAddress))
         End If
         SetNZFlags(m_AReg)
         m_nLastInstructionCycles = 3
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         ' The extra cycle depends only on DPReg's low byte: DPReg=$0300 adds nothing, while
         ' DPReg=$0301 adds 1. The same rule recurs in every direct-page handler below.
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "AND"
   ''' <summary>
   ''' ANDs A with the direct-page byte and sets N and Z from the result.
   ''' </summary>
   Private Sub ANDZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ' Example of the wrap: DPReg=$FFF0 with operand $20 gives $10010, and masking with 65535
         ' yields $0010.
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         ' The memory operand is a single byte, so the result here never exceeds 255.
         m_AReg = m_AReg And m_byBuffer(nAddress)
         SetNZFlags(m_AReg)
         m_nLastInstructionCycles = 3
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "ASL"
   ''' <summary>
   ''' Shifts the direct-page byte left by one and writes it back. Bit 8 of the shifted value
   ''' decides the carry, and the instruction costs a base 5 cycles.
   ''' </summary>
   Private Sub ASLZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         ' nValue is kept unmasked (up to 510) so the bit shifted out of bit 7 is still present
         ' for SetNZFlags and IsCarry; only the stored byte is masked. For example, $81 becomes
         ' $102 and $02 is stored.
         nValue = nValue << 1
         m_byBuffer(nAddress) = CByte(nValue And 255)
         SetNZFlags(nValue)
         If CBool(IsCarry(nValue)) Then
            SetCarryFlag()
         Else
            ClearCarryFlag()
         End If
         m_nLastInstructionCycles = 5
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "BIT"
   ''' <summary>
   ''' Tests the direct-page byte against A without changing either. N and V are copied straight
   ''' from bits 7 and 6 of memory, and Z reflects A And memory.
   ''' </summary>
   Private Sub BITZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         ' Example: memory $C0 with A=$0F sets N (bit 7) and V (bit 6), and also sets Z because
         ' $0F And $C0 = 0.
         If (nValue And 128) = 128 Then
            SetNegativeFlag()
         Else
            ClearNegativeFlag()
         End If
         If (nValue And 64) = 64 Then
            SetOverflowFlag()
         Else
            ClearOverflowFlag()
         End If
         If (m_AReg And nValue) = 0 Then
            SetZeroFlag()
         Else
            ClearZeroFlag()
         End If
         m_nLastInstructionCycles = 3
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "CMP"
   ''' <summary>
   ''' Compares A with a direct-page operand. The operand fetch and flag updates happen in
   ''' CompareZeroPage or CompareZeroPage16Bit, chosen by the accumulator width, and PC is still on
   ''' the opcode when they run.
   ''' </summary>
   Private Sub CMPZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ' The base cycle count is set before the compare call; the width and alignment penalties
         ' are added after it returns.
         m_nLastInstructionCycles = 3
         If In8BitEmuMode() Then
            CompareZeroPage(m_AReg)
         Else
            CompareZeroPage16Bit(m_AReg)
         End If
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "CPX"
   ''' <summary>
   ''' Compares X with a direct-page operand. Here IndexRegisterSet, not the emulation-mode check,
   ''' picks both the 8- or 16-bit compare helper and the extra cycle.
   ''' </summary>
   Private Sub CPXZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         m_nLastInstructionCycles = 3
         If IndexRegisterSet() Then
            CompareZeroPage(m_XReg)
         Else
            CompareZeroPage16Bit(m_XReg)
         End If
         If Not IndexRegisterSet() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "CPY"
   ''' <summary>
   ''' Same as CPXZeroPage but for Y, with the width again taken from IndexRegisterSet.
   ''' </summary>
   Private Sub CPYZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         m_nLastInstructionCycles = 3
         If IndexRegisterSet() Then
            CompareZeroPage(m_YReg)
         Else
            CompareZeroPage16Bit(m_YReg)
         End If
         If Not IndexRegisterSet() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "DEC"
   ''' <summary>
   ''' Decrements the direct-page byte in place. It costs 5 cycles, plus 2 outside 8-bit emulation
   ''' mode and plus 1 when DPReg is unaligned.
   ''' </summary>
   Private Sub DECZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         ' The And 255 wraps an underflow: 0 becomes 255, which SetNZFlags then reports as
         ' negative.
         nValue = (nValue - 1) And 255
         m_byBuffer(nAddress) = CByte(nValue)
         SetNZFlags(nValue)
         m_nLastInstructionCycles = 5
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 2
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "EOR"
   Private Sub EORZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         m_AReg = (m_AReg Xor nValue) And 255
         SetNZFlags(m_AReg)
         m_nLastInstructionCycles = 3
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "INC"
   ''' <summary>
   ''' Increments the direct-page byte in place, with the same cycle rules as DECZeroPage.
   ''' </summary>
   Private Sub INCZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         ' The mask wraps 255 to 0, so Z comes out set after that increment.
         nValue = (nValue + 1) And 255
         m_byBuffer(nAddress) = CByte(nValue)
         SetNZFlags(nValue)
         m_nLastInstructionCycles = 5
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 2
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "LDA"
   ''' <summary>
   ''' Loads A from the direct-page byte and sets N and Z. Only one byte is read, so A ends up
   ''' between 0 and 255 whatever the mode.
   ''' </summary>
   Private Sub LDAZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = 0
         nAddress = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         m_AReg = m_byBuffer(nAddress)
         SetNZFlags(m_AReg)
         m_nLastInstructionCycles = 3
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "LDX"
   ''' <summary>
   ''' Loads X from the direct-page byte. The width penalty follows IndexRegisterSet, matching the
   ''' other X/Y handlers.
   ''' </summary>
   Private Sub LDXZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = 0
         nAddress = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         m_XReg = m_byBuffer(nAddress)
         SetNZFlags(m_XReg)
         m_nLastInstructionCycles = 3
         If Not IndexRegisterSet() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "LDY"
   ''' <summary>
   ''' Loads Y from the direct-page byte, with the same cycle rules as LDXZeroPage.
   ''' </summary>
   Private Sub LDYZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = 0
         nAddress = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         m_YReg = m_byBuffer(nAddress)
         SetNZFlags(m_YReg)
         m_nLastInstructionCycles = 3
         If Not IndexRegisterSet() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "LSR"
   ''' <summary>
   ''' Shifts the direct-page byte right through LogicalShiftRight, which is expected to handle the
   ''' carry, then writes back the returned value and sets N and Z from it.
   ''' </summary>
   Private Sub LSRZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         ' The value is narrowed to a Byte before the call; it is already 0 to 255 because it came
         ' straight from m_byBuffer.
         nValue = LogicalShiftRight(CByte(nValue))
         m_byBuffer(nAddress) = CByte(nValue)
         SetNZFlags(nValue)
         m_nLastInstructionCycles = 5
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 2
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "ORA"
   ''' <summary>
   ''' ORs the direct-page byte into A and keeps only the low 8 bits of the result.
   ''' </summary>
   Private Sub ORAZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         m_AReg = (m_AReg Or nValue) And 255
         SetNZFlags(m_AReg)
         m_nLastInstructionCycles = 3
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "ROL"
   ''' <summary>
   ''' Rotates the direct-page byte left through carry: the old carry enters bit 0, and bit 8 of the
   ''' 9-bit result becomes the new carry.
   ''' </summary>
   Private Sub ROLZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         ' Example: $80 with carry set gives $101, so the carry is set and $01 is written back.
         ' With the carry clear, $40 gives $80 and the carry is cleared.
         If CarryFlagSet() Then
            nValue = (nValue << 1) + 1
         Else
            nValue = nValue << 1
         End If
         If nValue > 255 Then
            SetCarryFlag()
         Else
            ClearCarryFlag()
         End If
         m_byBuffer(nAddress) = CByte(nValue And 255)
         ' SetNZFlags receives the unmasked 9-bit value, the same way ASLZeroPage passes its
         ' shifted value.
         SetNZFlags(nValue)
         m_nLastInstructionCycles = 5
         If Not IndexRegisterSet() Then
            m_nLastInstructionCycles += 2
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "ROR"
   ''' <summary>
   ''' Rotates the direct-page byte right through RotateRight, which is expected to move the carry
   ''' in and out, then stores the result and sets N and Z.
   ''' </summary>
   Private Sub RORZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         nValue = RotateRight(CByte(nValue))
         m_byBuffer(nAddress) = CByte(nValue)
         SetNZFlags(nValue)
         m_nLastInstructionCycles = 5
         If Not IndexRegisterSet() Then
            m_nLastInstructionCycles += 2
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "SBC"
   ''' <summary>
   ''' Subtracts the direct-page byte from A with borrow, choosing BCD or binary by the decimal
   ''' flag; only the helpers update the flags here.
   ''' </summary>
   Private Sub SBCZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         Dim nValue As Integer = m_byBuffer(nAddress)
         If DecimalFlagSet() Then
            SubBCDWithCarry(nValue)
         Else
            SubWithCarry(nValue)
         End If
         m_nLastInstructionCycles = 3
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "STA"
   ''' <summary>
   '''     STA $67
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub STAZeroPage()
      ' In 16-bit accumulator mode both bytes are written little-endian: A=$1234 puts $34 at the
      ' address and $12 at the address plus 1.
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = 0
         nAddress = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         If In8BitEmuMode() Then
            m_byBuffer(nAddress) = CByte(m_AReg And 255)
         Else
            m_byBuffer(nAddress) = CByte(m_AReg And 255)
            ' Masking with &HFF00 before shifting keeps exactly bits 8 to 15 of A, so the CByte
            ' conversion stays in range.
            m_byBuffer(nAddress + 1) = CByte((m_AReg And &HFF00) >> 8)
         End If
         m_nLastInstructionCycles = 3
         If Not In8BitEmuMode() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "STX"
   ''' <summary>
   '''     STX $67
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub STXZeroPage()
      ' Stores X to the direct page, one byte when IndexRegisterSet is true or two little-endian
      ' bytes otherwise, adding 1 cycle in the two-byte case.
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = 0
         nAddress = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         If IndexRegisterSet() Then
            m_byBuffer(nAddress) = CByte(m_XReg And 255)
         Else
            m_byBuffer(nAddress) = CByte(m_XReg And 255)
            m_byBuffer(nAddress + 1) = CByte((m_XReg And &HFF00) >> 8)
         End If
         m_nLastInstructionCycles = 3
         If Not IndexRegisterSet() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "STY"
   ''' <summary>
   ''' Stores Y to the direct page using the same width and cycle rules as STXZeroPage.
   ''' </summary>
   Private Sub STYZeroPage()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         Dim nAddress As Integer = 0
         nAddress = (DPReg + m_byBuffer(m_PCReg + 1)) And 65535
         If IndexRegisterSet() Then
            m_byBuffer(nAddress) = CByte(m_YReg And 255)
         Else
            m_byBuffer(nAddress) = CByte(m_YReg And 255)
            m_byBuffer(nAddress + 1) = CByte((m_YReg And &HFF00) >> 8)
         End If
         m_nLastInstructionCycles = 3
         If Not IndexRegisterSet() Then
            m_nLastInstructionCycles += 1
         End If
         If (DPReg And 255) <> 0 Then
            m_nLastInstructionCycles += 1
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 2
   End Sub
#End Region
#Region "BRK"
   ''' <summary>
   '''     BRK
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub BRKImp(Optional ByVal bCOPInst As Boolean = False)
      ' Handles both BRK and, when bCOPInst is true, COP. The executing path saves state on the
      ' stack, loads PC from a vector word and signals a halt through m_bKeepRunning. The
      ' non-executing path only steps PC over the instruction.
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ' The stack grows downward: each push writes at m_SPReg and then decrements it. This
         ' path pushes the PC high byte, then the PC low byte, then the status register.
         If m_b6502EmulationMode Then
            ' PC is advanced by 2 before it is pushed, so the saved return address points past the
            ' byte that follows the opcode.
            m_PCReg += 2
            ' A PC beyond 16 bits is reported through IllegalInstruction before anything is
            ' pushed.
            If m_PCReg > 65535 Then
               IllegalInstruction()
            End If
            m_byBuffer(m_SPReg) = CByte(m_PCReg >> 8)
            m_SPReg -= 1
            m_byBuffer(m_SPReg) = CByte(m_PCReg And 255)
            m_SPReg -= 1
            m_byBuffer(m_SPReg) = CByte(m_SRReg)
            m_SPReg -= 1
            ' The new PC is the little-endian word in the last two bytes of the buffer, 65534
            ' (low) and 65535 (high).
            m_PCReg = m_byBuffer(65535) * 256 + m_byBuffer(65534)
            ' The break flag is set only after the status byte has been pushed, so the pushed copy
            ' holds the status as it was before.
            SetBreakFlag()
            m_bKeepRunning = False
            m_nLastInstructionCycles = 7
         Else
            ' This path pushes the data bank first, then the PC high byte, then the PC low
            ' byte, and afterwards clears DB to 0.
            m_byBuffer(m_SPReg) = CByte(m_DBReg And 255)
            m_SPReg -= 1
            m_PCReg += 2
            m_byBuffer(m_SPReg) = CByte((m_PCReg >> 8) And 255)
            m_SPReg -= 1
            m_byBuffer(m_SPReg) = CByte(m_PCReg And 255)
            m_SPReg -= 1
            SetInterruptFlag()
            m_DBReg = 0
            If bCOPInst Then
               ' Vector choice: COP reads the little-endian word at $FFE4/$FFE5, while BRK reads
               ' the word at $FFE6/$FFE7.
               m_PCReg = m_byBuffer(65509) * 256 + m_byBuffer(65508)
            Else
               m_PCReg = m_byBuffer(65511) * 256 + m_byBuffer(65510)
            End If
            m_bKeepRunning = False
            m_nLastInstructionCycles = 8
         End If
         ' COP clears the decimal flag on both paths, after the vector has already been loaded.
         If bCOPInst Then
            ClearDecimalFlag()
         End If
      Else
         m_nLastInstructionCycles = 0
         ' Unlike the other handlers, PC moves only in this branch, because the executing path
         ' replaces PC with a vector. COP is stepped over as 2 bytes and BRK as 1.
         m_PCReg += If(bCOPInst, 2, 1)
      End If
   End Sub
#End Region
#Region "CLC"
   ''' <summary>
   ''' Clears carry in 2 cycles; the flag change happens only when executing, while PC always
   ''' advances by one byte.
   ''' </summary>
   Private Sub CLCImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ClearCarryFlag()
         m_nLastInstructionCycles = 2
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region
#Region "CLD"
   ''' <summary>
   ''' Clears the decimal flag, so later ADC and SBC handlers choose their binary helpers.
   ''' </summary>
   Private Sub CLDImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ClearDecimalFlag()
         m_nLastInstructionCycles = 2
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region
#Region "CLI"
   ''' <summary>
   ''' Clears the interrupt-disable flag; 2 cycles, one byte.
   ''' </summary>
   Private Sub CLIImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ClearInterruptFlag()
         m_nLastInstructionCycles = 2
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region
#Region "CLV"
   ''' <summary>
   ''' Clears the overflow flag; 2 cycles, one byte.
   ''' </summary>
   Private Sub CLVImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ClearOverflowFlag()
         m_nLastInstructionCycles = 2
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region
#Region "DEX"
   Private Sub DEXImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ' X is masked to the index-register width, and so is Y.
         m_XReg = (m_XReg - 1) And If(IndexRegisterSet(), 255, 65535)
         SetNZFlags(m_XReg)
         m_nLastInstructionCycles = 2
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region
#Region "DEY"
   Private Sub DEYImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ' Same wrap rule as DEXImp, applied to Y.
         m_YReg = (m_YReg - 1) And If(IndexRegisterSet(), 255, 65535)
         SetNZFlags(m_YReg)
         m_nLastInstructionCycles = 2
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region
#Region "INX"
   Private Sub INXImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ' Overflow wraps by width: X=255 becomes 0 with 8-bit indexes but 256 with 16-bit
         ' indexes.
         m_XReg = (m_XReg + 1) And If(IndexRegisterSet(), 255, 65535)
         SetNZFlags(m_XReg)
         m_nLastInstructionCycles = 2
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region
#Region "INY"
   Private Sub INYImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         ' Same masking as INXImp, applied to Y.
         m_YReg = (m_YReg + 1) And If(IndexRegisterSet(), 255, 65535)
         SetNZFlags(m_YReg)
         m_nLastInstructionCycles = 2
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region
#Region "NOP"
   ''' <summary>
   ''' Does nothing but take 2 cycles and advance PC by one byte.
   ''' </summary>
   Private Sub NOPImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         m_nLastInstructionCycles = 2
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region
#Region "PHA"
   ''' <summary>
   ''' Pushes A onto the stack, two bytes outside 8-bit emulation mode (4 cycles) or one byte
   ''' otherwise (3 cycles), decrementing m_SPReg after each write.
   ''' </summary>
   Private Sub PHAImp()
      If m_bExecute Then
         If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
         End If
         If Not In8BitEmuMode() Then
            ' In 16-bit mode the low byte goes first, at the higher address: with SP=$01FF and
            ' A=$1234, $34 lands at $01FF, $12 at $01FE, and SP ends at $01FD.
            m_byBuffer(m_SPReg) = CByte(m_AReg And 255)
            m_SPReg -= 1
            m_byBuffer(m_SPReg) = CByte((m_AReg >> 8) And 255)
            m_SPReg -= 1
            m_nLastInstructionCycles = 4
         Else
            ' CByte requires A to be at most 255 in 8-bit emulation mode, or it throws an
            ' OverflowException.
            m_byBuffer(m_SPReg) = CByte(m_AReg)
            m_SPReg -= 1
            m_nLastInstructionCycles = 3
         End If
      Else
         m_nLastInstructionCycles = 0
      End If
      m_PCReg += 1
   End Sub
#End Region

#End Region
End Class
