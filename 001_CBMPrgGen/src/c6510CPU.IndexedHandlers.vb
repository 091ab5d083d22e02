' Implements the c6510CPU opcode handlers for indexed addressing: absolute,X and absolute,Y, zero
' page,X and zero page,Y, and (zero page,X) indirect. Each handler reads its operand bytes from
' m_byBuffer at m_PCReg and forms an effective address. It then either reports that address as
' text in m_szEffectiveAddress when m_bGetEffectiveAddress is set, or performs the operation on
' the registers, the flags and the same buffer. The handlers share the register fields, m_byBuffer
' (indexed by addresses up to $FFFF) and m_nLastInstructionCycles, which each handler either sets
' to a fixed count or leaves to CheckPageBoundary; it is zeroed when m_bExecute is false. In the
' reporting path the handler returns before m_PCReg moves, so a query leaves the PC on the same
' opcode; otherwise m_PCReg advances by the instruction length of 3 or 2 bytes.
Partial Public Class c6510CPU

    ''' <summary>
    ''' Reads a little-endian base address from the two operand bytes and adds X. It then shifts the
    ''' byte at that address left in place, sets N, Z and carry, and charges 7 cycles.
    ''' </summary>
    Private Sub ASLAbsIndX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            ' The operand is little-endian, with the low byte at PC+1 and the high byte at PC+2.
            ' For example, the bytes $F0,$12 with X=$20 give $12F0+$20 = $1310.
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            ' Keeps the sum inside the 16-bit space. $FFF0 plus X=$20 is $10010, which masks to
            ' $0010, so the index wraps to the bottom of memory instead of running past the
            ' buffer.
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                ' Query mode appends the address to the m_szEA prefix as four hex digits. Exit Sub
                ' then skips the memory change, the cycle count and the m_PCReg advance at the
                ' end.
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                ' The shift is done in an Integer so bit 8 survives. For example, $81 becomes
                ' $102: the buffer gets $02, while SetNZFlags and IsCarry both receive $102.
                nTemp1 = nTemp1 << 1
                m_byBuffer(nAddress) = CByte(nTemp1 And &HFF)
                SetNZFlags(nTemp1)
                If CBool(IsCarry(nTemp1)) Then SetCarryFlag() Else ClearCarryFlag()
                m_nLastInstructionCycles = 7
            End If
        Else
            ' With m_bExecute false, nothing is read or written, but the instruction is still
            ' stepped over so the PC lands on the next opcode.
            m_nLastInstructionCycles = 0
        End If
        ' Three bytes: the opcode plus the two-byte base address.
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Compares A against the absolute,X operand. The address work, the flags and any
    ''' effective-address text are left to CompareAbsX, so this handler only hands over the cycle
    ''' work and decides the PC step.
    ''' </summary>
    Private Sub CMPAbsIndX()

        If m_bExecute = True Then
            CompareAbsX(m_AReg)
            'If we're crossing a page boundary, add a cycle
            CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
        Else
            m_nLastInstructionCycles = 0
        End If
        ' The PC moves only outside query mode, which gives the same result as the Exit Sub in the
        ' other handlers: a query leaves m_PCReg on this opcode. The guard applies even when
        ' m_bExecute is false.
        If Not m_bGetEffectiveAddress Then m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Decrements the byte at absolute,X in memory, sets N and Z from the result and charges 7
    ''' cycles. The carry flag is not touched.
    ''' </summary>
    Private Sub DECAbsIndX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                ' Masking turns the Integer underflow into a byte wrap: $00 - 1 = -1, and -1 And
                ' $FF gives $FF, which is both stored and passed to SetNZFlags.
                nTemp1 = (nTemp1 - 1) And &HFF
                m_byBuffer(nAddress) = CByte(nTemp1)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 7
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Exclusive-ORs the absolute,X byte into A and sets N and Z. No fixed cycle count is set here;
    ''' the count comes only from the page-boundary check, which gets a base of 4 and X as the index
    ''' register.
    ''' </summary>
    Private Sub EORAbsIndX()
        Dim nAddress As Integer
        Dim nTemp As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                nTemp = CInt(m_byBuffer(nAddress))
                m_AReg = m_AReg Xor nTemp
                ' Keeps A within one byte after the Xor, so SetNZFlags and any later CByte(m_AReg)
                ' see an 8-bit value.
                m_AReg = m_AReg And &HFF
                SetNZFlags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Increments the absolute,X byte in memory, using the same masking idea as DECAbsIndX. It sets
    ''' N and Z and charges 7 cycles.
    ''' </summary>
    Private Sub INCAbsIndX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                ' For example, $FF + 1 = $100, which masks to $00, so the stored byte and the
                ' value given to SetNZFlags are both $00.
                nTemp1 = (nTemp1 + 1) And &HFF
                m_byBuffer(nAddress) = CByte(nTemp1)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 7
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Loads A from the absolute,X byte and sets N and Z from it. The cycle count is left to the
    ''' boundary check.
    ''' </summary>
    Private Sub LDAAbsIndX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                ' A byte read from the buffer is always 0 to 255, so no mask is needed here,
                ' unlike the Xor and Or paths.
                m_AReg = CInt(m_byBuffer(nAddress))
                SetNZFlags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Works like LDAAbsIndX, but the loaded byte goes into Y while the index is still X.
    ''' </summary>
    Private Sub LDYAbsIndX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                m_YReg = CInt(m_byBuffer(nAddress))
                SetNZFlags(m_YReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Shifts the absolute,X byte right through LogicalShiftRight, writes the result back, sets N
    ''' and Z from it and charges 7 cycles. This handler sets no carry itself.
    ''' </summary>
    Private Sub LSRAbsIndX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                ' The helper takes a Byte, so the buffer value is converted before the call; the
                ' result goes back through CByte for the store.
                nTemp1 = LogicalShiftRight(CByte(nTemp1))
                m_byBuffer(nAddress) = CByte(nTemp1)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 7
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' ORs the absolute,X byte into A and masks the result to a byte before SetNZFlags. The cycle
    ''' count comes from the boundary check.
    ''' </summary>
    Private Sub ORAAbsIndX()
        Dim nAddress As Integer
        Dim nTemp As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                nTemp = CInt(m_byBuffer(nAddress))
                m_AReg = m_AReg Or nTemp
                m_AReg = m_AReg And &HFF
                SetNZFlags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Rotates the absolute,X byte left through carry: the old carry enters bit 0, and bit 8 of the
    ''' shifted value becomes the new carry. Charges 7 cycles.
    ''' </summary>
    Private Sub ROLAbsIndX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                ' The old carry must be read here, before the lines below overwrite it. For
                ' example, $80 with carry set gives $101, so carry stays set and $01 is stored;
                ' with carry clear it gives $100, carry is set and $00 is stored.
                If CarryFlagSet() Then
                    nTemp1 = (nTemp1 << 1) + 1
                Else
                    nTemp1 = nTemp1 << 1
                End If
                ' Any value above 255 means a 1 was shifted out of bit 7, which is the only case
                ' that sets carry.
                If nTemp1 > 255 Then
                    SetCarryFlag()
                Else
                    ClearCarryFlag()
                End If
                ' Masking at the store keeps the written value to one byte: $101 writes $01.
                m_byBuffer(nAddress) = CByte(nTemp1 And &HFF)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 7
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Rotates the absolute,X byte right through RotateRight, stores the returned byte, sets N and
    ''' Z from it and charges 7 cycles.
    ''' </summary>
    Private Sub RORAbsIndX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                nTemp1 = RotateRight(CByte(nTemp1))
                m_byBuffer(nAddress) = CByte(nTemp1)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 7
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Subtracts the absolute,X byte from A with borrow, choosing the BCD or binary routine by the
    ''' decimal flag, then sets N and Z from A.
    ''' </summary>
    Private Sub SBCAbsIndX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                Dim nTemp As Integer
                nTemp = CInt(m_byBuffer(nAddress))
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.XReg)
                ' The decimal flag picks the arithmetic: SubBCDWithCarry when it is set,
                ' SubWithCarry otherwise. Both take the operand that was already read from memory.
                If DecimalFlagSet() Then
                    SubBCDWithCarry(nTemp)
                Else
                    SubWithCarry(nTemp)
                End If
                ' N and Z are taken from the final accumulator after whichever subtraction routine
                ' ran.
                SetNZFlags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Stores A at the absolute,X address with a fixed count of 5 cycles. No flags change and no
    ''' page-boundary check is made.
    ''' </summary>
    Private Sub STAAbsIndX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_XReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                ' CByte turns A back into a byte for memory, which requires A to hold a value from
                ' 0 to 255.
                m_byBuffer(nAddress) = CByte(m_AReg)
                m_nLastInstructionCycles = 5
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Adds the absolute,Y byte to A with carry, choosing BCD or binary by the decimal flag. Unlike
    ''' the SBC handlers, no SetNZFlags call follows, so any N/Z update is left to the add routines.
    ''' </summary>
    Private Sub ADCAbsIndY()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            ' Y replaces X as the index. The same little-endian base and 16-bit wrap apply: $FFFF
            ' plus Y=$01 gives $0000.
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_YReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                If DecimalFlagSet() Then
                    AddBCDWithCarry(CInt(m_byBuffer(nAddress)))
                Else
                    AddWithCarry(CInt(m_byBuffer(nAddress)))
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' ANDs the absolute,Y byte into A. An And with a value from 0 to 255 cannot exceed 255, so no
    ''' mask is needed before SetNZFlags.
    ''' </summary>
    Private Sub ANDAbsIndY()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_YReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                m_AReg = m_AReg And CInt(m_byBuffer(nAddress))
                SetNZFlags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Compares A against the absolute,Y operand through CompareAbsY. It follows the same
    ''' query-mode PC rule as CMPAbsIndX.
    ''' </summary>
    Private Sub CMPAbsIndY()

        If m_bExecute = True Then
            CompareAbsY(m_AReg)
            'If we're crossing a page boundary, add a cycle
            CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
        Else
            m_nLastInstructionCycles = 0
        End If
        If Not m_bGetEffectiveAddress Then m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Exclusive-ORs the absolute,Y byte into A, masks the result to a byte and sets N and Z.
    ''' Cycles come from the Y-register boundary check.
    ''' </summary>
    Private Sub EORAbsIndY()
        Dim nAddress As Integer
        Dim nTemp As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_YReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                nTemp = CInt(m_byBuffer(nAddress))
                m_AReg = m_AReg Xor nTemp
                m_AReg = m_AReg And &HFF
                SetNZFlags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Loads A from the absolute,Y byte and sets N and Z. The cycle count is left to the boundary
    ''' check.
    ''' </summary>
    Private Sub LDAAbsIndY()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_YReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                m_AReg = CInt(m_byBuffer(nAddress))
                SetNZFlags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Loads X from the absolute,Y address: here X is the destination and Y is the index.
    ''' </summary>
    Private Sub LDXAbsIndY()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_YReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                m_XReg = CInt(m_byBuffer(nAddress))
                SetNZFlags(m_XReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' ORs the absolute,Y byte into A, masks the result to a byte and sets N and Z.
    ''' </summary>
    Private Sub ORAAbsIndY()
        Dim nAddress As Integer
        Dim nTemp As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_YReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                'If we're crossing a page boundary, add a cycle
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                nTemp = CInt(m_byBuffer(nAddress))
                m_AReg = m_AReg Or nTemp
                m_AReg = m_AReg And &HFF
                SetNZFlags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Works like SBCAbsIndX, but indexes with Y and passes the Y register to the boundary check.
    ''' </summary>
    Private Sub SBCAbsIndY()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_YReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                Dim nTemp As Integer
                nTemp = CInt(m_byBuffer(nAddress))
                CheckPageBoundary(4, AssemblerConstants.BoundaryRegister.YReg)
                If DecimalFlagSet() Then
                    SubBCDWithCarry(nTemp)
                Else
                    SubWithCarry(nTemp)
                End If
                SetNZFlags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Stores A at the absolute,Y address with a fixed count of 5 cycles. No flags change.
    ''' </summary>
    Private Sub STAAbsIndY()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = (CInt(m_byBuffer(m_PCReg + 2)) * &H100 + CInt(m_byBuffer(m_PCReg + 1))) + m_YReg
            nAddress = nAddress And &HFFFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nAddress) = CByte(m_AReg)
                m_nLastInstructionCycles = 5
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

    ''' <summary>
    ''' Adds the byte at zero page,X to A with carry, by BCD or binary per the decimal flag, and
    ''' charges a fixed 4 cycles.
    ''' </summary>
    Private Sub ADCZPX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            ' There is only one operand byte: the zero-page offset at PC+1.
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            ' The index wraps inside page zero: $F0 + X=$20 is $110, which masks to $10, so the
            ' address never reaches $0110 in page one.
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                ' Zero-page addresses still print as four hex digits, so $10 is reported as 0010.
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else

                If DecimalFlagSet() Then
                    AddBCDWithCarry(CInt(m_byBuffer(nAddress)))
                Else
                    AddWithCarry(CInt(m_byBuffer(nAddress)))
                End If
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        ' Two bytes: the opcode and the zero-page offset.
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' ANDs the zero-page,X byte into A, sets N and Z and charges 4 cycles.
    ''' </summary>
    Private Sub ANDZPX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = m_AReg And CInt(m_byBuffer(nAddress))
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Uses the same shift and carry logic as ASLAbsIndX on a zero-page,X byte, but charges 6
    ''' cycles.
    ''' </summary>
    Private Sub ASLZPX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                nTemp1 = nTemp1 << 1
                m_byBuffer(nAddress) = CByte(nTemp1 And &HFF)
                SetNZFlags(nTemp1)
                If CBool(IsCarry(nTemp1)) Then SetCarryFlag() Else ClearCarryFlag()
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Compares A with the zero-page,X byte through CompareZeroPageX and sets a fixed 4 cycles. As
    ''' with the other compares, the PC step is skipped in query mode.
    ''' </summary>
    Private Sub CMPZPX()

        If m_bExecute = True Then
            CompareZeroPageX(m_AReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        If Not m_bGetEffectiveAddress Then m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Decrements the zero-page,X byte with a byte wrap ($00 becomes $FF), sets N and Z and charges
    ''' 6 cycles.
    ''' </summary>
    Private Sub DECZPX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                nTemp1 = (nTemp1 - 1) And &HFF
                m_byBuffer(nAddress) = CByte(nTemp1)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Exclusive-ORs the zero-page,X byte into A, masks the result to a byte, sets N and Z and
    ''' charges 4 cycles.
    ''' </summary>
    Private Sub EORZPX()
        Dim nAddress As Integer
        Dim nTemp As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp = CInt(m_byBuffer(nAddress))
                m_AReg = m_AReg Xor nTemp
                m_AReg = m_AReg And &HFF
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Increments the zero-page,X byte with a byte wrap ($FF becomes $00), sets N and Z and charges
    ''' 6 cycles.
    ''' </summary>
    Private Sub INCZPX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                nTemp1 = (nTemp1 + 1) And &HFF
                m_byBuffer(nAddress) = CByte(nTemp1)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Loads A from the zero-page,X byte, sets N and Z and charges 4 cycles.
    ''' </summary>
    Private Sub LDAZPX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = CInt(m_byBuffer(nAddress))
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Loads Y from the zero-page,X byte, sets N and Z and charges 4 cycles. The address wraps in
    ''' page zero as in the other zero-page,X handlers.
    ''' </summary>
    Private Sub LDYZPX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_YReg = CInt(m_byBuffer(nAddress))
                SetNZFlags(m_YReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Shifts the zero-page,X byte right through LogicalShiftRight, stores the result back, sets N
    ''' and Z and charges 6 cycles.
    ''' </summary>
    Private Sub LSRZPX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                nTemp1 = LogicalShiftRight(CByte(nTemp1))
                m_byBuffer(nAddress) = CByte(nTemp1)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' ORs the zero-page,X byte into A, masks the result to a byte, sets N and Z and charges 4
    ''' cycles.
    ''' </summary>
    Private Sub ORAZPX()
        Dim nAddress As Integer
        Dim nTemp As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp = CInt(m_byBuffer(nAddress))
                m_AReg = m_AReg Or nTemp
                m_AReg = m_AReg And &HFF
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Rotates a zero-page,X byte left through carry. Here the result is masked to a byte as soon
    ''' as carry is set, before both the store and SetNZFlags.
    ''' </summary>
    Private Sub ROLZPX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                If CarryFlagSet() Then
                    nTemp1 = (nTemp1 << 1) + 1
                Else
                    nTemp1 = nTemp1 << 1
                End If
                If nTemp1 > 255 Then
                    SetCarryFlag()
                    ' For example, $FF with carry set gives $1FF: carry stays set and the value
                    ' masks to $FF.
                    nTemp1 = nTemp1 And &HFF
                Else
                    ClearCarryFlag()
                End If
                m_byBuffer(nAddress) = CByte(nTemp1)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Rotates the zero-page,X byte right through RotateRight, stores the returned byte, sets N and
    ''' Z and charges 6 cycles.
    ''' </summary>
    Private Sub RORZPX()
        Dim nAddress As Integer
        Dim nTemp1 As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                nTemp1 = CInt(m_byBuffer(nAddress))
                nTemp1 = RotateRight(CByte(nTemp1))
                m_byBuffer(nAddress) = CByte(nTemp1)
                SetNZFlags(nTemp1)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Subtracts the zero-page,X byte from A with borrow, by BCD or binary per the decimal flag. It
    ''' charges a fixed 4 cycles with no boundary check, since zero-page indexing stays in page
    ''' zero.
    ''' </summary>
    Private Sub SBCZPX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                Dim nTemp As Integer
                nTemp = CInt(m_byBuffer(nAddress))
                If DecimalFlagSet() Then
                    SubBCDWithCarry(nTemp)
                Else
                    SubWithCarry(nTemp)
                End If
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Stores A at zero page,X with a fixed 4 cycles. No flags change.
    ''' </summary>
    Private Sub STAZPX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nAddress) = CByte(m_AReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Stores Y at zero page,X with a fixed 4 cycles. No flags change.
    ''' </summary>
    Private Sub STYZPX()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nAddress) = CByte(m_YReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Loads X from the zero-page,Y byte. It is one of two zero-page,Y handlers here, using the
    ''' same page-zero wrap as the X-indexed ones.
    ''' </summary>
    Private Sub LDXZPY()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            ' Y is the index here, because the destination register is X.
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_YReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_XReg = CInt(m_byBuffer(nAddress))
                SetNZFlags(m_XReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Stores X at zero page,Y with a fixed 4 cycles. No flags change.
    ''' </summary>
    Private Sub STXZPY()
        Dim nAddress As Integer

        If m_bExecute = True Then
            nAddress = 0
            nAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_YReg
            If nAddress > 255 Then nAddress = nAddress And &HFF
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_byBuffer(nAddress) = CByte(m_XReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Indexed indirect addressing: the operand plus X picks a two-byte pointer in page zero, and
    ''' that pointer gives the operand's address. The handler then adds with carry by BCD or binary
    ''' and charges 6 cycles.
    ''' </summary>
    Private Sub ADCIndxInd()
        Dim nZPAddress As Integer
        Dim nAddress As Integer
        Dim nLoByte As Integer

        If m_bExecute = True Then
            ' The pointer location wraps in page zero first: operand $F8 with X=$10 is $108, which
            ' masks to $08.
            nZPAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nZPAddress > 255 Then nZPAddress = nZPAddress And &HFF
            nAddress = 0
            nLoByte = m_byBuffer(nZPAddress)
            ' The pointer's high byte comes from the next zero-page location, which also wraps. A
            ' pointer at $FF takes its low byte from $FF and its high byte from $00; for example,
            ' $34 at $FF and $12 at $00 give $1234.
            nAddress = CInt(m_byBuffer((nZPAddress + 1) And &HFF)) * &H100 + nLoByte
            ' Two bytes combined this way always fall in $0000 to $FFFF, so no further mask is
            ' needed before indexing the buffer.
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                If DecimalFlagSet() Then
                    AddBCDWithCarry(CInt(m_byBuffer(nAddress)))
                Else
                    AddWithCarry(CInt(m_byBuffer(nAddress)))
                End If
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        ' Two bytes: the opcode and the zero-page operand.
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' ANDs the byte reached through the (zp,X) pointer into A, sets N and Z and charges 6 cycles.
    ''' </summary>
    Private Sub ANDIndxInd()
        Dim nZPAddress As Integer
        Dim nAddress As Integer
        Dim nLoByte As Integer

        If m_bExecute = True Then
            nZPAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nZPAddress > 255 Then nZPAddress = nZPAddress And &HFF
            nAddress = 0
            nLoByte = m_byBuffer(nZPAddress)
            nAddress = CInt(m_byBuffer((nZPAddress + 1) And &HFF)) * &H100 + nLoByte
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = m_AReg And CInt(m_byBuffer(nAddress))
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Handles the query before testing m_bExecute, so the effective address is reported even when
    ''' execution is off. The execute path hands the comparison to CompareIndxInd.
    ''' </summary>
    Private Sub CMPIndxInd()

        If m_bGetEffectiveAddress = True Then
            ' Uses the same pointer rule as the other (zp,X) handlers, done inline: the base wraps
            ' with And &HFF, and the high byte comes from the following zero-page byte, which also
            ' wraps.
            Dim nZBAddress As Integer = (CInt(m_byBuffer(m_PCReg + 1)) + m_XReg) And &HFF
            m_szEffectiveAddress = m_szEA & (CInt(m_byBuffer((nZBAddress + 1) And &HFF)) * &H100 + m_byBuffer(nZBAddress)).ToString("X4")
            ' Returning here leaves m_PCReg and the cycle count unchanged.
            Exit Sub
        End If
        If m_bExecute = True Then
            CompareIndxInd(m_AReg)
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Exclusive-ORs the byte reached through the (zp,X) pointer into A, masks the result to a
    ''' byte, sets N and Z and charges 6 cycles.
    ''' </summary>
    Private Sub EORIndxInd()
        Dim nAddress As Integer
        Dim nLoByte As Integer
        Dim nZBAddress As Integer

        If m_bExecute = True Then
            nZBAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nZBAddress > 255 Then nZBAddress = nZBAddress And &HFF
            nAddress = 0
            nLoByte = m_byBuffer(nZBAddress)
            nAddress = CInt(m_byBuffer((nZBAddress + 1) And &HFF)) * &H100 + nLoByte
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = m_AReg Xor CInt(m_byBuffer(nAddress))
                m_AReg = m_AReg And &HFF
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' Loads A from the address held in the zero-page pointer at operand plus X, sets N and Z and
    ''' charges 6 cycles.
    ''' </summary>
    Private Sub LDAIndxInd()
        Dim nAddress As Integer
        Dim nLoByte As Integer
        Dim nZBAddress As Integer

        If m_bExecute = True Then
            nZBAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nZBAddress > 255 Then nZBAddress = nZBAddress And &HFF
            nAddress = 0
            nLoByte = m_byBuffer(nZBAddress)
            nAddress = CInt(m_byBuffer((nZBAddress + 1) And &HFF)) * &H100 + nLoByte
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = CInt(m_byBuffer(nAddress))
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

    ''' <summary>
    ''' ORs the byte reached through the (zp,X) pointer into A, masks the result to a byte, sets N
    ''' and Z and charges 6 cycles.
    ''' </summary>
    Private Sub ORAIndxInd()
        Dim nAddress As Integer
        Dim nLoByte As Integer
        Dim nZBAddress As Integer

        If m_bExecute = True Then
            nZBAddress = CInt(m_byBuffer(m_PCReg + 1)) + m_XReg
            If nZBAddress > 255 Then nZBAddress = nZBAddress And &HFF
            nAddress = 0
            nLoByte = m_byBuffer(nZBAddress)
            nAddress = CInt(m_byBuffer((nZBAddress + 1) And &HFF)) * &H100 + nLoByte
            If m_bGetEffectiveAddress = True Then
                m_szEffectiveAddress = m_szEA & nAddress.ToString("X4")
                Exit Sub
            Else
                m_AReg = m_AReg Or CInt(m_byBuffer(nAddress))
                m_AReg = m_AReg And &HFF
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub

End Class
