' Runs 65816 instructions in immediate and absolute addressing modes against m_byBuffer, a flat
' byte array that holds both code and data, and fills that array from a file. Each handler first
' checks m_bGetEffectiveAddress and, if set, blanks the effective-address text and returns without
' moving PC. Otherwise, with m_bExecute False, it records zero cycles and only steps PC past the
' instruction. When executing, it reads the little-endian operand after the opcode at m_PCReg,
' updates registers, flags or memory, stores m_nLastInstructionCycles and advances or replaces PC.
' Accumulator instructions size their operands by In8BitEmuMode and X/Y instructions by
' IndexRegisterSet, while absolute operands are always two bytes.
Imports System.IO

Partial Public Class c65816CPU


    ''' <summary>Loads raw binary data into a buffer at the given load address. Returns load address or -1 if user cancelled in dialog.</summary>
    Public Function LoadProgram(ByRef szFileName As String, nAddress As Integer, bShowProgram As Boolean) As Integer

        ' nOldPCReg keeps the PC from before the load so that a load with bShowProgram False can
        ' leave execution where it was; the copy loop below uses m_PCReg itself as its write
        ' cursor.
        Dim nOldPCReg As Integer

        ' An empty name opens a file dialog. Because szFileName is ByRef, the chosen path is
        ' written back to the caller, and cancelling returns -1 before the buffer or PC is
        ' touched.
        If szFileName = "" Then
            Dim dlgOpenFile As New OpenFileDialog()

            dlgOpenFile.InitialDirectory = frmMain.m_project.Location
            dlgOpenFile.Filter = "Program files (*.prg)|*.prg|All Files (*.*)|*.*"

            If dlgOpenFile.ShowDialog() = DialogResult.OK Then
                szFileName = dlgOpenFile.FileName
            Else
                'user cancelled
                Return -1
            End If

        End If

        ' The stream is opened outside the Try, so an exception from opening the file reaches the
        ' caller instead of being caught below.
        Dim fsProgramFile As New FileStream(szFileName, FileMode.Open, FileAccess.Read)
        Dim binProgramFile As New BinaryReader(fsProgramFile)

        Dim bContinue As Boolean
        bContinue = True

        nOldPCReg = m_PCReg

        Try

            ' Both branches point m_PCReg at the load address; bShowProgram only matters in the
            ' Catch, where it decides which PC survives.
            If bShowProgram Then
                m_PCReg = nAddress
            Else
                nOldPCReg = m_PCReg
                m_PCReg = nAddress
            End If

            ' bContinue is never cleared inside the loop, so the copy ends only when ReadByte
            ' throws at end of file or a write goes past the end of m_byBuffer. Every file byte,
            ' the first two included, is copied. For example, a 10-byte file loaded at 4096 fills
            ' 4096-4105 and leaves m_PCReg at 4106 until the Catch resets it.
            While bContinue
                m_byBuffer(m_PCReg) = binProgramFile.ReadByte()
                m_PCReg += 1
            End While


        Catch ex As Exception
            bContinue = False

            ' With bShowProgram True, PC is left on the first loaded byte; otherwise the PC from
            ' before the call is restored.
            If bShowProgram = False Then
                m_PCReg = nOldPCReg
            Else
                m_PCReg = nAddress
            End If

        End Try

        binProgramFile.Close()
        fsProgramFile.Close()
        m_bGotText = False

        ' The address passed in is returned unchanged, not the end of the loaded data.
        Return nAddress

    End Function


    ''' <summary>
    ''' This overload returns quietly on an empty name and never touches m_PCReg, so loading through
    ''' it does not move execution.
    ''' </summary>
    Public Sub LoadProgram(ByRef szFileName As String, szAddress As String)

        If szFileName = "" Then Exit Sub

        Dim fsProgramFile As New FileStream(szFileName, FileMode.Open, FileAccess.Read)
        Dim binProgramFile As New BinaryReader(fsProgramFile)
        Dim bContinue As Boolean
        bContinue = True

        Try
            Dim nAddress As Integer
            nAddress = 0

            ' A blank address takes the load address from the first two file bytes, and those two
            ' bytes are consumed, not copied. A "$" prefix is parsed as hex ("$C000" gives 49152),
            ' and anything else as decimal. With these two explicit forms the file is copied from
            ' its very first byte.
            If Trim(szAddress) = "" Then
                ' VB evaluates operands left to right, so the first ReadByte is the low byte: file
                ' bytes $01 $08 give 1 + 256 * 8 = 2049.
                nAddress = binProgramFile.ReadByte + 256 * binProgramFile.ReadByte
            ElseIf szAddress.StartsWith("$") Then
                szAddress = szAddress.Replace("$", "")
                ' An address that does not parse throws here and is caught below, so nothing is
                ' loaded and no error reaches the caller.
                nAddress = Convert.ToInt32(szAddress, 16)
            Else
                nAddress = Convert.ToInt32(szAddress, 10)
            End If

            ' As in the other overload, only an exception (end of file, or an index beyond
            ' m_byBuffer) stops the copy.
            While bContinue
                m_byBuffer(nAddress) = binProgramFile.ReadByte()
                nAddress += 1
            End While

        Catch ex As Exception
            bContinue = False
        End Try

        binProgramFile.Close()
        fsProgramFile.Close()
        m_bGotText = False

    End Sub

    ''' <summary>
    ''' BIT with an immediate operand changes only Z and leaves N and V as they were, unlike BITAbs
    ''' further down.
    ''' </summary>
    Private Sub BITImmediate()

        If m_bExecute Then
            ' Effective-address queries return before PC moves, so the caller can ask about an
            ' instruction without stepping past it.
            If m_bGetEffectiveAddress Then
                m_szEffectiveAddress = m_szEABlank
                Exit Sub
            End If

            Dim nValue As Integer

            ' Both operand bytes are read even in 8-bit mode; only the masking differs. With
            ' A=$010F and bytes $F0 $01 (word $01F0), the AND is $0100. Masked to 8 bits that is
            ' 0, so Z is set; in 16-bit mode Z is cleared.
            nValue = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            If In8BitEmuMode() Then

                If ((m_AReg And nValue) And &HFF) = 0 Then SetZeroFlag() Else ClearZeroFlag()

                m_PCReg += 2

            Else

                ' In 16-bit mode Z is tested against the full 16-bit operand.
                If (m_AReg And nValue) = 0 Then SetZeroFlag() Else ClearZeroFlag()

                m_PCReg += 3

            End If

            ' Two cycles, plus one in 16-bit mode for the extra operand byte.
            m_nLastInstructionCycles = 2

            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            ' When the instruction is skipped, PC still moves past the opcode and its mode-sized
            ' operand, so the instruction stream stays aligned for the next handler.
            m_nLastInstructionCycles = 0
            If In8BitEmuMode() Then m_PCReg += 2 Else m_PCReg += 3
        End If

    End Sub

    ''' <summary>
    ''' REP clears each status flag whose bit is 1 in its one-byte operand, from bit 7 (N) down to
    ''' bit 0 (C); 0 bits leave flags unchanged. REP #$30, for example, calls only ClearMemAccFlag
    ''' and ClearIndexRegisterFlag.
    ''' </summary>
    Private Sub REPImmediate()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nVal As Byte
            nVal = m_byBuffer(m_PCReg + 1)

            If ((nVal And &H80) = &H80) Then ClearNegativeFlag()
            If ((nVal And &H40) = &H40) Then ClearOverflowFlag()
            If ((nVal And &H20) = &H20) Then ClearMemAccFlag()
            If ((nVal And &H10) = &H10) Then ClearIndexRegisterFlag()
            If ((nVal And &H8) = &H8) Then ClearDecimalFlag()
            If ((nVal And &H4) = &H4) Then ClearInterruptFlag()
            If ((nVal And &H2) = &H2) Then ClearZeroFlag()
            If ((nVal And &H1) = &H1) Then ClearCarryFlag()

            m_nLastInstructionCycles = 3

        Else
            m_nLastInstructionCycles = 0
        End If

        ' The REP operand is always one byte, so PC moves by two whether or not the instruction
        ' ran.
        m_PCReg += 2

    End Sub

    Private Sub CPXImmediate()
    End Sub

    ''' <summary>
    ''' SEP mirrors REP and calls the Set helper for each 1 bit: SEP #$30 calls SetMemAccFlag and
    ''' SetIndexRegisterFlag.
    ''' </summary>
    Private Sub SEPImmediate()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nVal As Byte
            nVal = m_byBuffer(m_PCReg + 1)

            If ((nVal And &H80) = &H80) Then SetNegativeFlag()
            If ((nVal And &H40) = &H40) Then SetOverflowFlag()
            If ((nVal And &H20) = &H20) Then SetMemAccFlag()
            If ((nVal And &H10) = &H10) Then SetIndexRegisterFlag()
            If ((nVal And &H8) = &H8) Then SetDecimalFlag()
            If ((nVal And &H4) = &H4) Then SetInterruptFlag()
            If ((nVal And &H2) = &H2) Then SetZeroFlag()
            If ((nVal And &H1) = &H1) Then SetCarryFlag()

            m_nLastInstructionCycles = 3

        Else
            m_nLastInstructionCycles = 0
        End If

        m_PCReg += 2

    End Sub

    Private Sub ADCImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nValue As Integer

            m_nLastInstructionCycles = 2

            ' In 8-bit mode one operand byte is added and N/Z come from SetNZFlags. In 16-bit mode
            ' the little-endian word is added (bytes $34 $12 add $1234), Set65816Flags is used and
            ' one cycle is added.
            If In8BitEmuMode() Then

                nValue = m_byBuffer(m_PCReg + 1)

                ' The decimal flag chooses the BCD adder. Either helper leaves its result in
                ' m_AReg, which is what the flag update on the next line reads.
                If DecimalFlagSet() Then AddBCDWithCarry(nValue) Else AddWithCarry(nValue)
                SetNZFlags(m_AReg)
                m_PCReg += 2

            Else

                nValue = m_byBuffer(m_PCReg + 1) + m_byBuffer(m_PCReg + 2) * 256

                If DecimalFlagSet() Then AddBCDWithCarry16Bit(nValue) Else AddWithCarry16Bit(nValue)
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles += 1
                m_PCReg += 3

            End If

        Else
            m_nLastInstructionCycles = 0
            If In8BitEmuMode() Then m_PCReg += 2 Else m_PCReg += 3

        End If

    End Sub

    Private Sub ANDImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            ' In 16-bit mode the operand word is (PC+2)*256 + (PC+1). For example, A=$12FF AND
            ' bytes $0F $F0 (word $F00F) gives $100F.
            If In8BitEmuMode() Then m_AReg = m_AReg And m_byBuffer(m_PCReg + 1) Else m_AReg = m_AReg And (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1))
            If In8BitEmuMode() Then SetNZFlags(m_AReg) Else Set65816Flags(m_AReg)
            m_nLastInstructionCycles = 2
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        ' PC is advanced after the If so that executed and skipped runs move by the same 2 or 3
        ' bytes. The AND does not change the mode, so the width used here matches the operand just
        ' read.
        If In8BitEmuMode() Then m_PCReg += 2 Else m_PCReg += 3

    End Sub

    Private Sub CMPImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            m_nLastInstructionCycles = 2

            If In8BitEmuMode() Then

                ' The compare helper receives only the register, and PC is advanced only after the
                ' call, so it still points at the opcode while the helper runs.
                CompareImmediate(m_AReg)
                m_PCReg += 2

            Else

                CompareImmediate16Bit(m_AReg)
                m_nLastInstructionCycles += 1
                m_PCReg += 3

            End If

        Else
            m_nLastInstructionCycles = 0
            If In8BitEmuMode() Then m_PCReg += 2 Else m_PCReg += 3

        End If

    End Sub


    Private Sub CPXImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            m_nLastInstructionCycles = 2

            ' X instructions are sized by IndexRegisterSet, not by the accumulator mode: when it
            ' is set the operand is one byte, otherwise two bytes and one extra cycle.
            If IndexRegisterSet() Then

                CompareImmediate(m_XReg)
                m_PCReg += 2

            Else

                CompareImmediate16Bit(m_XReg)
                m_nLastInstructionCycles += 1
                m_PCReg += 3

            End If

        Else
            m_nLastInstructionCycles = 0
            If IndexRegisterSet() Then m_PCReg += 2 Else m_PCReg += 3

        End If

    End Sub

    Private Sub CPYImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            m_nLastInstructionCycles = 2

            If IndexRegisterSet() Then

                CompareImmediate(m_YReg)

            Else

                CompareImmediate16Bit(m_YReg)
                m_nLastInstructionCycles += 1

            End If

        Else
            m_nLastInstructionCycles = 0

        End If

        ' CPY advances PC after the If, by the same IndexRegisterSet width as the operand, so
        ' skipped and executed runs both step 2 or 3 bytes.
        If IndexRegisterSet() Then m_PCReg += 2 Else m_PCReg += 3

    End Sub

    Private Sub EORImm()
        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            m_nLastInstructionCycles = 2
            ' Example: in 8-bit mode A=$FF XOR $0F gives $F0; in 16-bit mode the whole word at
            ' PC+1/PC+2 takes part.
            If In8BitEmuMode() Then m_AReg = m_AReg Xor m_byBuffer(m_PCReg + 1) Else m_AReg = m_AReg Xor (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1))
            If In8BitEmuMode() Then SetNZFlags(m_AReg) Else Set65816Flags(m_AReg)

            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        If In8BitEmuMode() Then m_PCReg += 2 Else m_PCReg += 3

    End Sub

    Private Sub LDAImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            If In8BitEmuMode() Then

                ' The byte replaces all of m_AReg, so any previous high byte becomes zero rather
                ' than being kept.
                m_AReg = m_byBuffer(m_PCReg + 1)
                SetNZFlags(m_AReg)
                m_PCReg += 2

            Else

                ' Bytes $00 $80 load $8000 into A.
                m_AReg = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
                Set65816Flags(m_AReg)
                m_PCReg += 3

            End If

            ' The cycle count is taken after PC has moved; the load does not change the mode, so
            ' the count still matches the operand width.
            m_nLastInstructionCycles = 2
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0
            If In8BitEmuMode() Then m_PCReg += 2 Else m_PCReg += 3

        End If

    End Sub

    Private Sub LDXImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            If IndexRegisterSet() Then

                ' As with LDA, an 8-bit load leaves X holding only that byte, with its high byte
                ' zero.
                m_XReg = m_byBuffer(m_PCReg + 1)
                SetNZFlags(m_XReg)
                m_PCReg += 2

            Else

                m_XReg = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
                Set65816Flags(m_XReg)
                m_PCReg += 3

            End If

            m_nLastInstructionCycles = 2
            If Not IndexRegisterSet() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0
            If IndexRegisterSet() Then m_PCReg += 2 Else m_PCReg += 3

        End If

    End Sub

    Private Sub LDYImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            If IndexRegisterSet() Then

                m_YReg = m_byBuffer(m_PCReg + 1)
                SetNZFlags(m_YReg)
                m_PCReg += 2

            Else

                ' Y is sized by IndexRegisterSet, the same test CPY and LDX use.
                m_YReg = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
                Set65816Flags(m_YReg)
                m_PCReg += 3

            End If

            m_nLastInstructionCycles = 2
            If Not IndexRegisterSet() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0
            If IndexRegisterSet() Then m_PCReg += 2 Else m_PCReg += 3

        End If

    End Sub

    Private Sub ORAImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            ' Example: in 8-bit mode A=$F0 OR $0F gives $FF; N and Z are then taken from the
            ' result.
            If In8BitEmuMode() Then m_AReg = m_AReg Or m_byBuffer(m_PCReg + 1) Else m_AReg = m_AReg Or (m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1))
            If In8BitEmuMode() Then SetNZFlags(m_AReg) Else Set65816Flags(m_AReg)
            m_nLastInstructionCycles = 2
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        If In8BitEmuMode() Then m_PCReg += 2 Else m_PCReg += 3

    End Sub

    Private Sub SBCImm()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nValue As Integer

            m_nLastInstructionCycles = 2

            If In8BitEmuMode() Then

                nValue = m_byBuffer(m_PCReg + 1)

                ' The decimal flag chooses BCD subtraction. Either helper leaves its result in
                ' m_AReg for the N/Z update that follows.
                If DecimalFlagSet() Then SubBCDWithCarry(nValue) Else SubWithCarry(nValue)
                SetNZFlags(m_AReg)
                m_PCReg += 2

            Else
                nValue = m_byBuffer(m_PCReg + 1) + m_byBuffer(m_PCReg + 2) * 256

                If DecimalFlagSet() Then SubBCDWithCarry16Bit(nValue) Else SubWithCarry16Bit(nValue)
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles += 1
                m_PCReg += 3

            End If

        Else
            m_nLastInstructionCycles = 0
            If In8BitEmuMode() Then m_PCReg += 2 Else m_PCReg += 3

        End If

    End Sub

    Private Sub ADCAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer
            ' The absolute address is the little-endian pair after the opcode: bytes $00 $C0 give
            ' $C000 (49152). Only 16 bits are formed, so these handlers index m_byBuffer from 0 to
            ' 65535 with no bank byte.
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            If In8BitEmuMode() Then

                Dim nValue As Integer
                nValue = m_byBuffer(nAddress)

                If DecimalFlagSet() Then AddBCDWithCarry(nValue) Else AddWithCarry(nValue)
                SetNZFlags(m_AReg)
                m_nLastInstructionCycles = 4

            Else

                Dim nValue As Integer
                ' A 16-bit operand is read low byte at nAddress and high byte at nAddress+1.
                nValue = m_byBuffer(nAddress + 1) * 256 + m_byBuffer(nAddress)

                If DecimalFlagSet() Then AddBCDWithCarry16Bit(nValue) Else AddWithCarry16Bit(nValue)
                Set65816Flags(m_AReg)
                m_nLastInstructionCycles = 5

            End If

        Else
            m_nLastInstructionCycles = 0

        End If

        ' Absolute operands are two bytes in every mode, so PC moves by three on every path except
        ' the effective-address early return.
        m_PCReg += 3

    End Sub

    Private Sub ANDAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            ' In 16-bit mode A is ANDed with the word at nAddress and nAddress+1; in 8-bit mode it
            ' is ANDed with the single byte at nAddress.
            If In8BitEmuMode() Then m_AReg = m_AReg And m_byBuffer(nAddress) Else m_AReg = m_AReg And (m_byBuffer(nAddress + 1) * 256 + m_byBuffer(nAddress))
            If In8BitEmuMode() Then SetNZFlags(m_AReg) Else Set65816Flags(m_AReg)
            m_nLastInstructionCycles = 4
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub


    Private Sub ASLAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer, nValue As Integer
            ' ASL works on the one byte at the address in every mode; 16-bit mode only adds two
            ' cycles.
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            nValue = m_byBuffer(nAddress)
            ' The shift is done in an Integer, so bit 7 moves into bit 8: $81 becomes $102 and $02
            ' is stored. IsCarry and SetNZFlags both receive the unshortened $102.
            nValue <<= 1
            m_byBuffer(nAddress) = CByte(nValue And 255)
            SetNZFlags(nValue)

            If IsCarry(nValue) Then SetCarryFlag() Else ClearCarryFlag()

            m_nLastInstructionCycles = 6
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 2

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub

    Private Sub BITAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer, nValue As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            ' Only one memory byte is read. N copies its bit 7 and V copies its bit 6, and Z comes
            ' from the full m_AReg ANDed with it. For example, memory $C0 with A=$3F sets N, V and
            ' Z.
            nValue = m_byBuffer(nAddress)

            If ((nValue And &H80) = &H80) Then SetNegativeFlag() Else ClearNegativeFlag()
            If ((nValue And &H40) = &H40) Then SetOverflowFlag() Else ClearOverflowFlag()
            If (m_AReg And nValue) = 0 Then SetZeroFlag() Else ClearZeroFlag()

            m_nLastInstructionCycles = 4

            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub

    Private Sub CMPAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            ' CompareAbs is given only the register, and PC stays on the opcode until after the
            ' call. An 8-bit compare takes 4 cycles and a 16-bit compare takes 5.
            If In8BitEmuMode() Then

                CompareAbs(m_AReg)
                m_nLastInstructionCycles = 3 + 1

            Else

                CompareAbs16Bit(m_AReg)
                m_nLastInstructionCycles = 3 + 2

            End If

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub


    Private Sub CPXAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            ' CPX and CPY choose the byte or word compare by IndexRegisterSet, not by the
            ' accumulator mode.
            If IndexRegisterSet() Then

                CompareAbs(m_XReg)
                m_nLastInstructionCycles = 3 + 1

            Else

                CompareAbs16Bit(m_XReg)
                m_nLastInstructionCycles = 3 + 2

            End If

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub

    Private Sub CPYAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            If IndexRegisterSet() Then

                CompareAbs(m_YReg)
                m_nLastInstructionCycles = 3 + 1

            Else

                CompareAbs16Bit(m_YReg)
                m_nLastInstructionCycles = 3 + 2

            End If

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub

    Private Sub DECAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer, nValue As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)


            nValue = m_byBuffer(nAddress)

            ' DEC changes one byte in every mode and wraps with And 255: $00 becomes -1 And 255 =
            ' $FF.
            nValue = (nValue - 1) And 255

            m_byBuffer(nAddress) = CByte(nValue)
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 6
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 2

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub

    Private Sub EORAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer, nValue As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            nValue = m_byBuffer(nAddress)
            ' The byte already read becomes the low half of the 16-bit operand, and nAddress+1
            ' supplies the high half.
            If In8BitEmuMode() Then m_AReg = m_AReg Xor nValue Else m_AReg = m_AReg Xor (m_byBuffer(nAddress + 1) * 256 + nValue)
            If In8BitEmuMode() Then SetNZFlags(m_AReg) Else Set65816Flags(m_AReg)
            m_nLastInstructionCycles = 4
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub


    Private Sub INCAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer, nValue As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            nValue = m_byBuffer(nAddress)

            ' INC wraps the same way, so $FF becomes $00, and SetNZFlags is given the wrapped 0.
            nValue = (nValue + 1) And 255

            m_byBuffer(nAddress) = CByte(nValue)
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 6
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 2

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub

    Private Sub JMPAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer
            nAddress = 0

            ' The operand replaces PC directly (bytes $00 $C0 jump to $C000), so the executed path
            ' skips the three-byte advance.
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            m_PCReg = nAddress

            m_nLastInstructionCycles = 3

        Else
            m_nLastInstructionCycles = 0
            m_PCReg += 3

        End If

    End Sub

    Private Sub JSRAbs()

        ' Unlike the other handlers, JSR checks for an effective-address query before m_bExecute,
        ' so the query returns even when the instruction would be skipped.
        If m_bGetEffectiveAddress Then

            m_szEffectiveAddress = m_szEABlank
            Exit Sub

        End If

        Dim nReturnAddress As Integer
        ' The return address is the last byte of this three-byte instruction; RTS adds one.
        nReturnAddress = m_PCReg + 2

        If m_bExecute Then

            ' With KERNAL calls skipped, a JSR into $FF81-$FFF3 only moves past itself.
            If m_bSkipKernal Then
                ' A skipped call still reports 6 cycles but pushes nothing, so m_SPReg is
                ' unchanged and execution continues at the next instruction.
                Dim nDestination As Integer = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
                If nDestination >= &HFF81 And nDestination <= &HFFF3 Then
                    m_PCReg += 3
                    m_nLastInstructionCycles = 6
                    Exit Sub
                End If
            End If

            ' The high byte goes to SP and the low byte to SP-1, with SP lowered after each store.
            ' The stack grows downward, so RTS pulls the low byte first.
            m_byBuffer(m_SPReg) = CByte((nReturnAddress >> 8) And &HFF)
            m_SPReg -= 1
            m_byBuffer(m_SPReg) = CByte(nReturnAddress And &HFF)
            m_SPReg -= 1

            ' PC has not been changed yet, so PC+1 and PC+2 still hold the operand. For example, a
            ' JSR at $C000 stores $C0 at m_SPReg and $02 one below it, leaves SP two lower, and
            ' then jumps.
            m_PCReg = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            m_nLastInstructionCycles = 6

        Else
            ' Not executed: the PC still moves past the instruction, as in the other handlers.
            m_PCReg += 3
            m_nLastInstructionCycles = 0

        End If

    End Sub

    Private Sub LDAAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer
            nAddress = 0

            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            ' In 16-bit mode A is the word at nAddress (low) and nAddress+1 (high); in 8-bit mode
            ' it is the single byte alone.
            If In8BitEmuMode() Then m_AReg = m_byBuffer(nAddress) Else m_AReg = m_byBuffer(nAddress + 1) * 256 + m_byBuffer(nAddress)
            If In8BitEmuMode() Then SetNZFlags(m_AReg) Else Set65816Flags(m_AReg)

            m_nLastInstructionCycles = 4
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub


    Private Sub LDXAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer
            nAddress = 0

            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            ' IndexRegisterSet chooses a one-byte or two-byte load into X, and the same test picks
            ' the flag helper and the extra cycle.
            If IndexRegisterSet() Then m_XReg = m_byBuffer(nAddress) Else m_XReg = m_byBuffer(nAddress + 1) * 256 + m_byBuffer(nAddress)
            If IndexRegisterSet() Then SetNZFlags(m_XReg) Else Set65816Flags(m_XReg)

            m_nLastInstructionCycles = 4
            If Not IndexRegisterSet() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub

    Private Sub LDYAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer
            nAddress = 0

            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            ' Y follows the same index-width rule as LDXAbs.
            If IndexRegisterSet() Then m_YReg = m_byBuffer(nAddress) Else m_YReg = m_byBuffer(nAddress + 1) * 256 + m_byBuffer(nAddress)
            If IndexRegisterSet() Then SetNZFlags(m_YReg) Else Set65816Flags(m_YReg)

            m_nLastInstructionCycles = 4
            If Not IndexRegisterSet() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub


    Private Sub LSRAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer, nValue As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            nValue = m_byBuffer(nAddress)

            ' LSR changes one byte in every mode. No call in this handler touches C, so any carry
            ' update rests with LogicalShiftRight. CByte on the next line needs its result to be
            ' between 0 and 255.
            nValue = LogicalShiftRight(nValue)
            m_byBuffer(nAddress) = CByte(nValue)
            SetNZFlags(nValue)

            m_nLastInstructionCycles = 6
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 2

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub

    Private Sub ORAAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer, nValue As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            nValue = m_byBuffer(nAddress)
            ' As in EORAbs, the byte already read is reused as the low half of the 16-bit operand.
            If In8BitEmuMode() Then m_AReg = m_AReg Or nValue Else m_AReg = m_AReg Or (m_byBuffer(nAddress + 1) * 256 + nValue)
            If In8BitEmuMode() Then SetNZFlags(m_AReg) Else Set65816Flags(m_AReg)
            m_nLastInstructionCycles = 4
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 1

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub


    Private Sub ROLAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer, nValue As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)

            nValue = m_byBuffer(nAddress)

            ' The old carry goes into bit 0. For example, $80 with carry set becomes $101: carry
            ' is set, $01 is stored, and SetNZFlags receives $101.
            If Me.CarryFlagSet() Then
                nValue = (nValue << 1) + 1
            Else
                nValue <<= 1
            End If

            If nValue > 255 Then
                SetCarryFlag()
            Else
                ClearCarryFlag()
            End If

            m_byBuffer(nAddress) = CByte(nValue And 255)

            SetNZFlags(nValue)
            m_nLastInstructionCycles = 6

            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 2

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub

    Private Sub RORAbs()

        If m_bExecute Then

            If m_bGetEffectiveAddress Then

                m_szEffectiveAddress = m_szEABlank
                Exit Sub

            End If

            Dim nAddress As Integer, nValue As Integer
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            nValue = m_byBuffer(nAddress)

            ' ROR likewise changes one byte. RotateRight supplies the value to store, and CByte
            ' requires it to fit in 0 to 255; the carry handling is inside that helper, not here.
            nValue = RotateRight(nValue)
            m_byBuffer(nAddress) = CByte(nValue)
            SetNZFlags(nValue)

            m_nLastInstructionCycles = 6
            If Not In8BitEmuMode() Then m_nLastInstructionCycles += 2

        Else
            m_nLastInstructionCycles = 0

        End If

        m_PCReg += 3

    End Sub


End Class
