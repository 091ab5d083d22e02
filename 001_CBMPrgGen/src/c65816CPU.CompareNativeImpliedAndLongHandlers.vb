' Emulates a set of 65816 instructions over the flat memory array m_byBuffer: implied-mode stack
' and register transfers, absolute-mode bit and store operations, and 24-bit absolute-long
' arithmetic, logic and jumps. Most handlers share one flow: with m_bExecute false they only zero
' m_nLastInstructionCycles and step m_PCReg past the instruction; with m_bGetEffectiveAddress set
' they only fill m_szEffectiveAddress and exit with PC untouched; otherwise they do the work,
' record a cycle count and advance PC. The stack grows downward, with pushes storing at m_SPReg
' and then decrementing, and pulls incrementing and then reading, so every pull sequence mirrors
' its push order. Operand width comes from In8BitEmuMode for memory and accumulator, and from
' IndexRegisterSet for X and Y. The jump handlers set PC directly when executing and advance it
' only on the non-execute path.
Partial Public Class c65816CPU

    ''' <summary>
    ''' Reads a two-byte little-endian pointer from the location named by the operand byte, adds
    ''' nReg to it to get the address, and compares nReg with the byte there. Carry is set when
    ''' (nReg + 256 - r) exceeds 255, which means nReg &gt;= r: nReg=5, r=3 gives 258 and sets
    ''' carry, while nReg=2, r=7 gives 251 and clears it. That unmasked difference is then passed to
    ''' SetNZFlags.
    ''' </summary>
    Private Sub CompareIndIndx(ByVal nReg As Integer)
        Dim n1 As Integer
        Dim n2 As Integer
        Dim i As Integer
        Dim r As Integer

        n1 = m_byBuffer(m_byBuffer(m_PCReg + 1))
        n2 = m_byBuffer(m_byBuffer(m_PCReg + 1) + 1)
        i = (n2 * 256) + n1 + nReg
        ' The boundary check gets the pointer before the index is added, with nReg passed
        ' separately, so it can tell whether adding the index crosses a page.
        CheckIndirectPageBoundary((n2 * 256) + n1, nReg)

        r = m_byBuffer(i)
        If ((nReg + 256) - r) > 255 Then
            SetCarryFlag()
        Else
            ClearCarryFlag()
        End If
        r = (nReg + 256) - r
        SetNZFlags(r)

    End Sub

    ''' <summary>
    ''' Keeps only the low byte of A, X, Y and SP. For example A=&amp;H1234 becomes &amp;H34 and
    ''' SP=&amp;H01FF becomes &amp;HFF.
    ''' </summary>
    Private Sub ConvertRegisters()
        m_AReg = m_AReg And 255
        m_XReg = m_XReg And 255
        m_YReg = m_YReg And 255
        m_SPReg = m_SPReg And 255
    End Sub

    ''' <summary>
    ''' Rotates right through carry, so bit 0 goes into carry and the old carry comes in at bit 7.
    ''' With value &amp;H81 and carry set, the result is &amp;HC0 and carry stays set.
    ''' </summary>
    Private Function RotateRight(ByVal byValue As Byte) As Byte
        Dim byTemp As Byte
        Dim bCarrySet As Boolean

        byTemp = byValue
        bCarrySet = ((byTemp And 1) = 1)
        byTemp = byTemp >> 1
        ' The old carry has to be read here, before the next line overwrites it with bit 0 of the
        ' input.
        If CarryFlagSet() Then byTemp = byTemp + 128
        If bCarrySet Then SetCarryFlag() Else ClearCarryFlag()

        Return (byTemp And 255)
    End Function

    ''' <summary>
    ''' Shifts right with bit 0 going into carry and bit 7 cleared. &amp;H81 gives &amp;H40 with
    ''' carry set, and &amp;H02 gives &amp;H01 with carry clear.
    ''' </summary>
    Private Function LogicalShiftRight(ByVal byValue As Byte) As Byte
        Dim byTemp As Byte
        Dim bCarrySet As Boolean

        byTemp = byValue
        bCarrySet = ((byTemp And 1) = 1)
        byTemp = CByte(byTemp >> 1 And 127)
        If bCarrySet Then SetCarryFlag() Else ClearCarryFlag()

        Return (byTemp And 255)
    End Function

    ''' <summary>
    ''' Delegates wholly to BRKImp, passing True, so the PC, cycle and stack handling come from
    ''' there.
    ''' </summary>
    Private Sub COPImplied()
        BRKImp(True)
    End Sub

    Private Sub PHBImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' Only the low byte of m_DBReg is pushed, and the mask keeps CByte in range.
                m_byBuffer(m_SPReg) = CByte(m_DBReg And 255)
                m_SPReg -= 1
                m_nLastInstructionCycles = 3
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        ' Both the executed and the skipped paths reach this one-byte step, but the
        ' effective-address query exits earlier and leaves PC unchanged.
        m_PCReg += 1

    End Sub

    Private Sub PHDImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' The high byte goes first, so the low byte ends up at the lower address, which is
                ' the order PLDImplied reads back. DP=&H1234 with SP=&H1FF stores &H12 at &H1FF
                ' and &H34 at &H1FE, leaving SP at &H1FD.
                m_byBuffer(m_SPReg) = CByte((m_DPReg And 65280) >> 8)
                m_SPReg -= 1
                m_byBuffer(m_SPReg) = CByte(m_DPReg And 255)
                m_SPReg -= 1
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub TCSImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' In 8-bit emulation the stack is held in page one: A=&H12F0 gives SP=&H01F0. In
                ' native mode the full accumulator becomes SP and m_nStackBase is updated as well,
                ' which the emulation branch leaves as it was.
                If In8BitEmuMode() Then
                    m_SPReg = 256 + (m_AReg And 255)
                Else
                    m_SPReg = m_AReg
                    m_nStackBase = m_SPReg
                End If
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub TSCImplied()
        ' The effective-address flag is tested before m_bExecute here, so the query returns the
        ' blank string even when not executing, whereas most handlers test m_bExecute first.
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        Else
            If m_bExecute Then
                m_AReg = m_SPReg
                m_nLastInstructionCycles = 2
                Set65816Flags(m_AReg)
            Else
                m_nLastInstructionCycles = 0
            End If
        End If

        m_PCReg += 1

    End Sub

    Private Sub PLDImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' Pulls the low byte first and then the high byte, reversing PHDImplied's push
                ' order, and sets the flags from the whole 16-bit result.
                m_SPReg += 1
                m_DPReg = CInt(m_byBuffer(m_SPReg))
                m_SPReg += 1
                m_DPReg = m_DPReg Or (CInt(m_byBuffer(m_SPReg)) * 256)
                Set65816Flags(m_DPReg)
                m_nLastInstructionCycles = 5
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub WDMImplied()
        ' m_bExecute is not checked and nothing here changes PC directly, so any PC and cycle
        ' effects of the executed path come from the two NOPImp calls.
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
        Else
            ' Technically we should only read the value from
            ' the PC register (m_byBuffer(m_PCReg + 1), but
            ' we don't care.  Additionally, I don't think this
            ' was ever actually implemented, but since newer
            ' opcode lists include this, we do, too.
            NOPImp()
            NOPImp()
        End If

    End Sub

    Private Sub PHYImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                '65816 Technically you don't have to have the "long" address
                'of m_YReg HI, but who cares
                If Not IndexRegisterSet() Then
                    ' With the index flag clear, Y is 16 bits wide, so its high byte is pushed
                    ' first. Y=&H0102 pushes &H01 and then &H02, and the extra byte adds one
                    ' cycle, giving 4 instead of 3.
                    m_byBuffer(m_SPReg) = CByte((m_YReg And 65280) >> 8)
                    m_SPReg -= 1
                End If
                m_byBuffer(m_SPReg) = CByte(m_YReg And 255)
                m_SPReg -= 1
                m_nLastInstructionCycles = 3
                If Not IndexRegisterSet() Then m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub TCDImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' The whole accumulator is copied into DP and the flags are taken from that same
                ' 16-bit value.
                m_DPReg = m_AReg
                m_nLastInstructionCycles = 2
                Set65816Flags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub PHKImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' Unlike PHBImplied this has no mask, and CByte raises OverflowException if
                ' m_DBReg is above 255.
                m_byBuffer(m_SPReg) = CByte(m_DBReg)
                m_SPReg -= 1
                m_nLastInstructionCycles = 3
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub RTLImplied()
        Dim n1 As Byte
        Dim n2 As Byte

        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
            Else
                ' Pulls low, high and then bank, which is the reverse of JSRAbsoluteLong's push
                ' order (bank, high, low).
                m_SPReg += 1
                n1 = m_byBuffer(m_SPReg)
                m_SPReg += 1
                n2 = m_byBuffer(m_SPReg)
                ' The +1 is needed because JSRAbsoluteLong pushes the address of its own last
                ' byte. A call at &H1000 pushes &H1003, so this resumes at &H1004 before the bank
                ' is added.
                m_PCReg = (CInt(n2) * 256) + CInt(n1) + 1
                m_SPReg += 1
                m_DBReg = CInt(m_byBuffer(m_SPReg))
                ' The pulled bank both becomes m_DBReg and supplies the top of the 24-bit PC. Bank
                ' 2 with &H1004 gives &H021004.
                m_PCReg = (m_DBReg * 65536) + m_PCReg
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
            ' PC moves here only when not executing, because the executed path already loaded the
            ' return address. The effective-address path changes neither PC nor the cycle count.
            m_PCReg += 1
        End If

    End Sub

    Private Sub PLYImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' With 8-bit index registers one byte is pulled and Y's high byte becomes zero.
                ' Otherwise two bytes are pulled, low first, and one cycle is added.
                If IndexRegisterSet() Then
                    m_SPReg += 1
                    m_YReg = CInt(m_byBuffer(m_SPReg))
                Else
                    m_SPReg += 1
                    m_YReg = CInt(m_byBuffer(m_SPReg))
                    m_SPReg += 1
                    m_YReg = m_YReg Or (CInt(m_byBuffer(m_SPReg)) * 256)
                End If
                ' The flag routine follows the register width, so 8-bit pulls use SetNZFlags and
                ' 16-bit pulls use Set65816Flags.
                If IndexRegisterSet() Then SetNZFlags(m_YReg) Else Set65816Flags(m_YReg)
                m_nLastInstructionCycles = 4
                If Not IndexRegisterSet() Then m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub TDCImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' The whole DP value is copied into A, with the flags taken from the 16-bit
                ' result.
                m_AReg = m_DPReg
                m_nLastInstructionCycles = 2
                Set65816Flags(m_AReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub TXYImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' With 8-bit index registers only X's low byte is copied, so X=&H1234 leaves
                ' Y=&H0034. In 16-bit mode the full value is copied.
                If IndexRegisterSet() Then
                    m_YReg = m_XReg And 255
                Else
                    m_YReg = m_XReg
                End If
                m_nLastInstructionCycles = 2
                If IndexRegisterSet() Then SetNZFlags(m_YReg) Else Set65816Flags(m_YReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub TYXImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' Mirrors TXYImplied: an 8-bit index width copies only Y's low byte into X.
                If IndexRegisterSet() Then
                    m_XReg = m_YReg And 255
                Else
                    m_XReg = m_YReg
                End If
                m_nLastInstructionCycles = 2
                If IndexRegisterSet() Then SetNZFlags(m_XReg) Else Set65816Flags(m_XReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub PLBImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' Pulls a single byte into m_DBReg and sets N and Z from it.
                m_SPReg += 1
                m_DBReg = CInt(m_byBuffer(m_SPReg))
                SetNZFlags(m_DBReg)
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub WAIImplied()
        ' Only the cycle count is recorded and PC steps to the next instruction, so execution does
        ' not pause here.
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' I have a sneaking suspicion that this is
                ' waiting (and not doing anything else) until
                ' an interrupt happens...but we're not going to do any
                ' interrupt processing, so just defer to the user
                m_nLastInstructionCycles = 3
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub PHXImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' Same pattern as PHYImplied: a 16-bit X pushes its high byte first and costs one
                ' extra cycle.
                If Not IndexRegisterSet() Then
                    m_byBuffer(m_SPReg) = CByte((m_XReg And 65280) >> 8)
                    m_SPReg -= 1
                End If
                m_byBuffer(m_SPReg) = CByte(m_XReg And 255)
                m_SPReg -= 1
                m_nLastInstructionCycles = 3
                If Not IndexRegisterSet() Then m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub STPImplied()
        ' As with WAIImplied, execution carries on to the next byte with no change to machine
        ' state beyond the cycle count and PC.
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' I think this puts the processor into a "low power" stop
                ' mode until a reset occurs.  But we're not going to
                ' diddle with that - just defer to the user
                m_nLastInstructionCycles = 3
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub XBAImplied()
        Dim nScratch As Integer
        Dim byTemp As Byte
        Dim byTemp2 As Byte

        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' Exchanges the "B" register (HI of accumulator) with
                ' the "A" register (LO of accumulator).  How it
                ' decides between "A" and "B", I have no idea.
                byTemp = CByte(m_AReg And 255)
                ' The low and high bytes of A are swapped through nScratch, so A=&H12AB becomes
                ' &HAB12. N and Z are then set from the full 16-bit result.
                byTemp2 = CByte((m_AReg And 65280) >> 8)
                nScratch = byTemp
                byTemp = byTemp2
                byTemp2 = CByte(nScratch)
                m_AReg = (CInt(byTemp2) * 256) + CInt(byTemp)
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 3
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub PLXImplied()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' The base cycle count is set before the width branch and the 16-bit branch adds
                ' one, which matches PLYImplied's 4 or 5 cycles.
                m_nLastInstructionCycles = 4
                If IndexRegisterSet() Then
                    m_SPReg += 1
                    m_XReg = CInt(m_byBuffer(m_SPReg))
                Else
                    m_SPReg += 1
                    m_XReg = CInt(m_byBuffer(m_SPReg))
                    m_SPReg += 1
                    m_XReg = m_XReg Or (CInt(m_byBuffer(m_SPReg)) * 256)
                    m_nLastInstructionCycles += 1
                End If
                If IndexRegisterSet() Then SetNZFlags(m_XReg) Else Set65816Flags(m_XReg)
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1

    End Sub

    Private Sub XCEImplied()
        Dim bTemp As Boolean

        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' The old emulation flag is saved before carry overwrites it, and then carry
                ' receives the old flag, so the two bits swap. Emulation=True with carry clear
                ' ends as native mode with carry set.
                bTemp = m_b6502EmulationMode
                m_b6502EmulationMode = CarryFlagSet()
                If bTemp Then
                    SetCarryFlag()
                Else
                    ClearCarryFlag()
                    ' The native-mode old state clears both the memory/accumulator width flag and
                    ' the index width flag, in addition to clearing carry.
                    ClearMemAccFlag()
                    ClearIndexRegisterFlag()
                End If
                m_nLastInstructionCycles = 2
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 1
        ' This call sits outside the m_bExecute test, so it also runs on the non-execute path.
        ' Only the effective-address query, which exits early, skips it.
        ChangeEmulationMode(m_b6502EmulationMode)
    End Sub

    Private Sub BITAbsoluteX()
        Dim nEffectiveAddr As Integer
        Dim nValue As Integer

        If m_bExecute Then
            ' The address is the little-endian operand word plus X, with no bank byte, and the
            ' query formats it as four hex digits.
            nEffectiveAddr = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddr.ToString("X4")
                Exit Sub
            Else
                nValue = m_byBuffer(nEffectiveAddr)
                If In8BitEmuMode() Then
                    ' In 8-bit memory mode, which is also the default
                    ' if we're in 6502 emulation mode
                    If (nValue And &H80) = &H80 Then SetNegativeFlag() Else ClearNegativeFlag()
                    If (nValue And &H40) = &H40 Then SetOverflowFlag() Else ClearOverflowFlag()
                    ' Z is tested against the whole of m_AReg ANDed with the memory byte, while N
                    ' and V come from bits 7 and 6 of the memory byte alone.
                    If (m_AReg And nValue) = 0 Then SetZeroFlag() Else ClearZeroFlag()
                    m_nLastInstructionCycles = 4
                Else
                    ' In 16-bit mode the next byte supplies the high half, and N and V then come
                    ' from bits 15 and 14. Bytes &H00 &HC0 set both N and V.
                    nValue = nValue + (CInt(m_byBuffer(nEffectiveAddr + 1)) * 256)
                    If (nValue And &H8000) = &H8000 Then SetNegativeFlag() Else ClearNegativeFlag()
                    If (nValue And &H4000) = &H4000 Then SetOverflowFlag() Else ClearOverflowFlag()
                    If (m_AReg And nValue) = 0 Then SetZeroFlag() Else ClearZeroFlag()
                    m_nLastInstructionCycles = 4
                End If
                ' Both width branches set 4 cycles and this line adds one in 16-bit mode, giving 4
                ' or 5.
                If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 3

    End Sub

    Private Sub STZAbsoluteX()
        Dim nEffectiveAddr As Integer

        If m_bExecute Then
            nEffectiveAddr = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1) + m_XReg
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddr.ToString("X4")
                Exit Sub
            Else
                ' One byte is zeroed in 8-bit mode and two bytes in 16-bit mode, costing 5 or 6
                ' cycles.
                If In8BitEmuMode() Then
                    m_byBuffer(nEffectiveAddr) = 0
                Else
                    m_byBuffer(nEffectiveAddr) = 0
                    m_byBuffer(nEffectiveAddr + 1) = 0
                End If
                m_nLastInstructionCycles = 5
                If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 3

    End Sub

    Private Sub TSBAbsolute()
        Dim n1 As Integer
        Dim n2 As Integer

        If m_bExecute Then
            n1 = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & n1.ToString("X4")
                Exit Sub
            Else
                ' In 8-bit mode the accumulator is ORed into the byte and Z is set from the stored
                ' result. Memory &HF0 with A=&H0F stores &HFF and clears Z.
                If In8BitEmuMode() Then
                    n2 = m_byBuffer(n1)
                    m_byBuffer(n1) = CByte(m_AReg Or n2)
                    If m_byBuffer(n1) = 0 Then SetZeroFlag() Else ClearZeroFlag()
                    m_nLastInstructionCycles = 6
                Else
                    ' In 16-bit mode the little-endian word is ORed with A and written back low
                    ' byte first. Both halves must be zero for Z to be set, and the operation
                    ' costs 8 cycles instead of 6.
                    n2 = CInt(m_byBuffer(n1)) + (CInt(m_byBuffer(n1 + 1)) * 256)
                    m_byBuffer(n1) = CByte((m_AReg Or n2) And 255)
                    m_byBuffer(n1 + 1) = CByte(((m_AReg Or n2) And 65280) >> 8)
                    If (m_byBuffer(n1) Or m_byBuffer(n1 + 1)) = 0 Then SetZeroFlag() Else ClearZeroFlag()
                    m_nLastInstructionCycles = 8
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 3

    End Sub

    Private Sub TRBAbsolute()
        Dim n1 As Integer
        Dim n2 As Integer

        If m_bExecute Then
            n1 = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA + n1.ToString("X4")
                Exit Sub
            Else
                If In8BitEmuMode() Then
                    n2 = m_byBuffer(n1)
                    ' Clears in memory every bit that is set in A: memory &HFF with A=&H0F stores
                    ' &HF0. Z follows the stored byte.
                    m_byBuffer(n1) = CType((Not m_AReg) And n2, Byte)
                    If m_byBuffer(n1) = 0 Then
                        SetZeroFlag()
                    Else
                        ClearZeroFlag()
                    End If
                    m_nLastInstructionCycles = 6
                Else
                    n2 = CInt(m_byBuffer(n1)) + (CInt(m_byBuffer(n1 + 1)) * 256)
                    ' The 16-bit form masks the inverted accumulator into each half separately
                    ' before storing, so each CByte gets a value in the 0 to 255 range.
                    m_byBuffer(n1) = CByte((Not m_AReg) And n2 And 255)
                    m_byBuffer(n1 + 1) = CByte(((Not m_AReg) And n2 And 65280) >> 8)
                    If (m_byBuffer(n1) Or m_byBuffer(n1 + 1)) = 0 Then SetZeroFlag() Else ClearZeroFlag()
                    m_nLastInstructionCycles = 8
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 3

    End Sub

    Private Sub PERAbsolute()
        Dim nEffectiveAddr As Integer

        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' We should be in 16-bit mode (or the assembler
                ' will assemble PER incorrectly), so push
                ' the value at the next two bytes and return.
                nEffectiveAddr = m_PCReg + m_byBuffer(m_PCReg + 1) + (m_byBuffer(m_PCReg + 2) * 256)
                m_byBuffer(m_SPReg) = CByte((nEffectiveAddr And 65280) >> 8)
                m_SPReg -= 1
                m_byBuffer(m_SPReg) = CByte(nEffectiveAddr And 255)
                m_SPReg -= 1
                m_nLastInstructionCycles = 6
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 3

    End Sub

    Private Sub PEAAbsolute()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' Multiplying by 256 and then shifting right by 8 gives back the operand's high
                ' byte. Operand bytes &H34 &H12 push &H12 and then &H34, so the low byte sits
                ' lower on the stack.
                m_byBuffer(m_SPReg) = CByte((m_byBuffer(m_PCReg + 2) * 256) >> 8)
                m_SPReg -= 1
                m_byBuffer(m_SPReg) = m_byBuffer(m_PCReg + 1)
                m_SPReg -= 1
                m_nLastInstructionCycles = 5
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 3

    End Sub

    Private Sub STZAbsolute()
        Dim nEffectiveAddr As Integer

        If m_bExecute Then
            nEffectiveAddr = CInt(m_byBuffer(m_PCReg + 2)) * 256 + CInt(m_byBuffer(m_PCReg + 1))
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddr.ToString("X4")
                Exit Sub
            Else
                ' Zeros one byte in 8-bit mode and two bytes in 16-bit mode, for 4 or 5 cycles,
                ' with no index added to the address.
                If In8BitEmuMode() Then
                    m_byBuffer(nEffectiveAddr) = 0
                Else
                    m_byBuffer(nEffectiveAddr) = 0
                    m_byBuffer(nEffectiveAddr + 1) = 0
                End If
                m_nLastInstructionCycles = 4
                If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 3

    End Sub

    Private Sub ORAAbsoluteLong()
        Dim nEffectiveAddr As Integer

        If m_bExecute Then
            ' The 24-bit address is bank*65536 + high*256 + low taken from the three operand
            ' bytes, so bytes &H56 &H34 &H12 give &H123456, which m_byBuffer must be large enough
            ' to index.
            nEffectiveAddr = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddr.ToString("X6")
                Exit Sub
            Else
                m_nLastInstructionCycles = 5
                If In8BitEmuMode() Then
                    ' The And 255 drops A's high byte, so after an 8-bit ORA the accumulator holds
                    ' only the low byte of the result.
                    m_AReg = (m_AReg Or m_byBuffer(nEffectiveAddr)) And 255
                    SetNZFlags(m_AReg)
                Else
                    ' In 16-bit mode the little-endian word is ORed into the full accumulator, and
                    ' one cycle is added for the second byte.
                    m_AReg = m_AReg Or (CInt(m_byBuffer(nEffectiveAddr + 1)) * 256 + CInt(m_byBuffer(nEffectiveAddr)))
                    Set65816Flags(m_AReg)
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 4

    End Sub

    Private Sub EORAbsoluteLong()
        Dim nEffectiveAddr As Integer

        If m_bExecute Then
            nEffectiveAddr = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddr.ToString("X6")
                Exit Sub
            Else
                m_nLastInstructionCycles = 5
                If In8BitEmuMode() Then
                    ' The same width handling as ORAAbsoluteLong, using XOR; the 8-bit result also
                    ' clears A's high byte.
                    m_AReg = (m_AReg Xor m_byBuffer(nEffectiveAddr)) And 255
                    SetNZFlags(m_AReg)
                Else
                    m_AReg = m_AReg Xor (CInt(m_byBuffer(nEffectiveAddr + 1)) * 256 + CInt(m_byBuffer(nEffectiveAddr)))
                    Set65816Flags(m_AReg)
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 4

    End Sub

    Private Sub JSRAbsoluteLong()
        Dim byTemp1 As Byte
        Dim byTemp2 As Byte
        Dim nCurrPCReg As Integer

        ' PC should point to _last_ byte of this instruction
        nCurrPCReg = m_PCReg + 3
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                ' This branch does not exit, but nothing after the If changes PC, so the query
                ' leaves PC where it was.
                m_szEffectiveAddress = m_szEA & (CInt(m_byBuffer(m_PCReg + 3)) * 65536 + (CInt(m_byBuffer(m_PCReg + 2)) * 256 + CInt(m_byBuffer(m_PCReg + 1)))).ToString("X6")
            Else
                ' First the Program Bank register is saved to the Stack
                m_byBuffer(m_SPReg) = CByte(m_DBReg)
                m_SPReg -= 1
                ' Then the High value of the PC/code pointer
                m_byBuffer(m_SPReg) = CByte((nCurrPCReg >> 8) And 255)
                m_SPReg -= 1
                ' Then the Low value
                m_byBuffer(m_SPReg) = CByte(nCurrPCReg And 255)
                m_SPReg -= 1
                ' Now we switch the PC to the new value
                m_PCReg = CInt(m_byBuffer(m_PCReg + 3)) * 65536 + (CInt(m_byBuffer(m_PCReg + 2)) * 256 + CInt(m_byBuffer(m_PCReg + 1)))
                m_nLastInstructionCycles = 8
            End If
        Else
            m_nLastInstructionCycles = 0
            ' Only the non-execute path steps over the four-byte instruction; the executed path
            ' has already jumped.
            m_PCReg += 4
        End If

    End Sub

    Private Sub ANDAbsoluteLong()
        Dim nEffectiveAddr As Integer

        If m_bExecute Then
            nEffectiveAddr = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA & nEffectiveAddr.ToString("X6")
                Exit Sub
            Else
                m_nLastInstructionCycles = 5
                If In8BitEmuMode() Then
                    ' Same width handling as ORAAbsoluteLong, using AND, with the 16-bit path
                    ' adding one cycle.
                    m_AReg = (m_AReg And m_byBuffer(nEffectiveAddr)) And 255
                    SetNZFlags(m_AReg)
                Else
                    m_AReg = m_AReg And (CInt(m_byBuffer(nEffectiveAddr + 1)) * 256 + CInt(m_byBuffer(nEffectiveAddr)))
                    Set65816Flags(m_AReg)
                    m_nLastInstructionCycles += 1
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 4

    End Sub

    Private Sub ADCAbsoluteLong()
        Dim nEffectiveAddr As Integer
        Dim nValue As Integer

        If m_bExecute Then
            nEffectiveAddr = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddr.ToString("X6")
                Exit Sub
            Else
                ' In 8-bit mode the decimal flag chooses between AddBCDWithCarry and AddWithCarry.
                ' In 16-bit mode it chooses between AddBCDWithCarry and AddWithCarry16Bit, with
                ' the flag routine picked by width.
                If In8BitEmuMode() Then
                    nValue = m_byBuffer(nEffectiveAddr)
                    If DecimalFlagSet() Then
                        AddBCDWithCarry(nValue)
                        SetNZFlags(m_AReg)
                    Else
                        AddWithCarry(nValue)
                        SetNZFlags(m_AReg)
                    End If
                    m_nLastInstructionCycles = 5
                Else
                    nValue = CInt(m_byBuffer(nEffectiveAddr + 1)) * 256 + CInt(m_byBuffer(nEffectiveAddr))
                    If DecimalFlagSet() Then
                        AddBCDWithCarry(nValue)
                        Set65816Flags(m_AReg)
                    Else
                        AddWithCarry16Bit(nValue)
                        Set65816Flags(m_AReg)
                    End If
                    m_nLastInstructionCycles = 6
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 4

    End Sub

    Private Sub JMPAbsoluteLong()
        Dim nEffectiveAddr As Integer = 0

        ' JMP from BANK0 to BANK[whatever]

        If m_bExecute Then
            ' When executing, PC becomes the full 24-bit target and is not stepped past the
            ' operand. Only the non-execute path adds the instruction length.
            nEffectiveAddr = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddr.ToString("X6")
            Else
                m_PCReg = nEffectiveAddr
                m_nLastInstructionCycles = 4
            End If
        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 4
        End If

    End Sub

    Private Sub LDAAbsoluteLong()
        Dim nEffectiveAddr As Integer = 0

        If m_bExecute Then
            nEffectiveAddr = m_byBuffer(m_PCReg + 3) * 65536 + (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1))
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddr.ToString("X6")
                Exit Sub
            Else
                ' An 8-bit load replaces the whole accumulator with the byte, so A's high byte
                ' becomes zero. Both widths then set flags with Set65816Flags.
                If In8BitEmuMode() Then
                    '65816 In 8-bit memory mode
                    m_AReg = m_byBuffer(nEffectiveAddr)
                Else
                    ' In 16 bit mode, for 65816
                    m_AReg = m_byBuffer(nEffectiveAddr + 1) * 256 + m_byBuffer(nEffectiveAddr)
                End If
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles = 5
                If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 4

    End Sub

    Private Sub CMPAbsoluteLong()
        If m_bExecute Then
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            Else
                ' CompareAbsoluteLong receives only the register, so it has to find its operand
                ' through the unchanged m_PCReg. For that reason PC is advanced only after the
                ' call. The query here gives the blank string rather than a formatted address.
                CompareAbsoluteLong(m_AReg)
                m_nLastInstructionCycles = 5
                If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 4

    End Sub

    Private Sub SBCAbsoluteLong()
        Dim nEffectiveAddr As Integer
        Dim nValue As Integer

        If m_bExecute Then
            nEffectiveAddr = m_byBuffer(m_PCReg + 3) * 65536 + m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEA + nEffectiveAddr.ToString("X6")
                Exit Sub
            Else
                ' The decimal flag chooses between the BCD and binary subtract routines, and the
                ' flags are set from A afterwards. 8-bit mode uses SetNZFlags and 5 cycles, while
                ' 16-bit mode uses Set65816Flags and 6 cycles.
                If In8BitEmuMode() Then
                    ' 65816 8-bit mode
                    nValue = m_byBuffer(nEffectiveAddr)
                    If DecimalFlagSet() Then
                        SubBCDWithCarry(nValue)
                    Else
                        SubWithCarry(nValue)
                    End If
                    SetNZFlags(m_AReg)
                    m_nLastInstructionCycles = 5
                Else
                    nValue = CInt(m_byBuffer(nEffectiveAddr + 1)) * 256 + CInt(m_byBuffer(nEffectiveAddr))
                    If DecimalFlagSet() Then
                        SubBCDWithCarry(nValue)
                    Else
                        SubWithCarry(nValue)
                    End If
                    Set65816Flags(m_AReg)
                    m_nLastInstructionCycles = 6
                End If
            End If
        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 4

    End Sub

End Class
