' Renders the text shown by a 65816 debugger: disassembly windows that end at a chosen address,
' register and flag summaries, watch and stack dumps, and breakpoint lists. The disassembly
' routines read m_byBuffer as memory and use GetInstructionDetails for each opcode's mnemonic and
' operand count. They name addresses from m_cLabels and build their text in the shared m_szBuffer,
' so that text holds only until the next call. The watch routines keep m_cWatchList free of
' duplicates when entries go through AddWatch. The stack routines read and write a 256-byte range
' of memory directly.
#Region " Imports "

Imports CBMPrgStudio.ParserSupport

#End Region

Partial Public Class c65816CPU

#Region " Constants "

#End Region

#Region " Member Variables "

#End Region

#Region " Methods "

    ''' <summary>
    ''' Builds a 22-line window that ends at the start instruction by walking backwards: each line
    ''' goes into the next slot up, and the start of the instruction before it comes from the opcode
    ''' table, not from decoding forward. The result therefore depends on which earlier bytes look
    ''' like opcodes of the right length.
    ''' </summary>
    Public Function ShowDisassemblyRenderBackwards(ByVal nStartAddress As Integer) As String

        Dim nAdjStartPC As Integer = 0
        If m_b6502SourceMode = True Then
            nAdjStartPC = nStartAddress
        Else
            ' Addresses up to $FFFF get the data bank put in front. For example, with DB = $02 a
            ' start of $1234 becomes $021234. Anything larger is taken as
            ' already banked.
            If nStartAddress <= &HFFFF Then
                nAdjStartPC = (m_DBReg * &H10000) + nStartAddress
            Else
                nAdjStartPC = nStartAddress
            End If
        End If
        ' A negative start is raised to 0 so the first opcode read stays inside m_byBuffer.
        If nAdjStartPC < 0 Then
            nAdjStartPC = 0
        End If
        Dim nPC As Integer = nAdjStartPC
        Dim szDisAsm As String = ""

        Dim nPCSave As Integer = nAdjStartPC
        szDisAsm = ""
        Dim szLabel As String = ""
        Dim szOpCode As String = "BD"
        Dim szArg1 As String = "  "
        Dim szArg2 As String = "  "
        Dim szArg3 As String = "00"
        Dim szDetail As String = "???"

        Dim oInst As Constants.tInst
        Dim szAddr As String

        Dim szAbsAddr As String = ""
        ' Slot 22 is the highest array index: the start instruction is written there and earlier
        ' instructions fill downward toward slot 0.
        Const nStartLine As Integer = 22
        Dim nLineCount As Integer = nStartLine
        ' Dim with an upper bound of 22 gives 23 slots, numbered 0 to 22.
        Dim szTotalList(nStartLine) As String
        Try
            Do
                szOpCode = m_byBuffer(nPC).ToString("X2")
                ' GetInstructionDetails supplies the mnemonic, the addressing mode and nArgs, the
                ' number of operand bytes after the opcode.
                oInst = GetInstructionDetails(m_byBuffer(nPC))

                Dim byArg As String, byArgLow As String, nJumpAmt As Integer
                Dim szLinePC1 As String = ""   'Deferred rendering.

                m_b6502SourceMode = False
                If (m_b6502SourceMode = True) Then
                    Select Case oInst.nAddrMode
                        Case Constants.AddrMode.Imm
                            If nPC < &HFFFF Then
                                byArg = m_byBuffer(nPC + 1).ToString("X2")
                                szDetail = oInst.szInst & " #$" & byArg
                            End If
                        Case Constants.AddrMode.Zero
                            If nPC < &HFFFF Then
                                byArg = m_byBuffer(nPC + 1).ToString("X2")
                                szDetail = oInst.szInst & " $" & byArg
                            End If
                        Case Constants.AddrMode.ZeroX
                            If nPC < &HFFFF Then
                                byArg = m_byBuffer(nPC + 1).ToString("X2")
                                szDetail = oInst.szInst & " $" & byArg & ",X"
                            End If
                        Case Constants.AddrMode.Abs
                            If nPC < &HFFFE Then
                                byArg = m_byBuffer(nPC + 2).ToString("X2")
                                byArgLow = m_byBuffer(nPC + 1).ToString("X2")
                                szAbsAddr = byArg & byArgLow
                                If IsArgLabel(szAbsAddr) = True Then
                                    szDetail = oInst.szInst & " " & szAbsAddr
                                Else
                                    szDetail = oInst.szInst & " $" & byArg & byArgLow
                                End If
                            End If
                        Case Constants.AddrMode.AbsX
                            If nPC < &HFFFE Then
                                byArg = m_byBuffer(nPC + 2).ToString("X2")
                                byArgLow = m_byBuffer(nPC + 1).ToString("X2")
                                szDetail = oInst.szInst & " $" & byArg & byArgLow & ",X"
                            End If
                        Case Constants.AddrMode.AbsY
                            If nPC < &HFFFE Then
                                byArg = m_byBuffer(nPC + 2).ToString("X2")
                                byArgLow = m_byBuffer(nPC + 1).ToString("X2")
                                szDetail = oInst.szInst & " $" & byArg & byArgLow & ",Y"
                            End If
                        Case Constants.AddrMode.IndX
                            If nPC < &HFFFF Then
                                byArg = m_byBuffer(nPC + 1).ToString("X2")
                                szDetail = oInst.szInst & " ($" & byArg & ",X)"
                            End If
                        Case Constants.AddrMode.IndY
                            If nPC < &HFFFF Then
                                byArg = m_byBuffer(nPC + 1).ToString("X2")
                                szDetail = oInst.szInst & " ($" & byArg & "),Y"
                            End If
                        Case Constants.AddrMode.Acc
                            szDetail = oInst.szInst
                        Case Constants.AddrMode.Rel
                            If nPC < &HFFFF Then
                                If m_byBuffer(nPC + 1) < 128 Then
                                    nJumpAmt = m_byBuffer(nPC + 1) + nPCSave + 2
                                    byArg = nJumpAmt.ToString("X4")
                                Else
                                    nJumpAmt = nPCSave - (254 - m_byBuffer(nPC + 1))
                                    byArg = nJumpAmt.ToString("X4")
                                End If
                                If IsArgLabel(byArg) Then
                                    szDetail = oInst.szInst & " " & byArg
                                Else
                                    szDetail = oInst.szInst & " $" & byArg
                                End If
                            End If
                        Case Constants.AddrMode.Impl
                            szDetail = oInst.szInst
                        Case Constants.AddrMode.Ind
                            If nPC < &HFFFE Then
                                byArg = m_byBuffer(nPC + 2).ToString("X2")
                                byArgLow = m_byBuffer(nPC + 1).ToString("X2")
                                szDetail = oInst.szInst & " ($" & byArg & byArgLow & ")"
                            End If
                        Case Constants.AddrMode.ZeroY
                            If nPC < &HFFFF Then
                                byArg = m_byBuffer(nPC + 1).ToString("X2")
                                szDetail = oInst.szInst & " $" & byArg & ",Y"
                            End If
                        Case Else
                            szDetail = oInst.szInst
                    End Select
                    Select Case oInst.nArgs
                        Case 0
                            szArg1 = "  "
                            szArg2 = "  "
                        Case 1
                            If nPC < &HFFFF Then
                                szArg1 = m_byBuffer(nPC + 1).ToString("X2")
                                If szArg1.Length = 1 Then
                                    szArg1 = "0" & szArg1
                                End If
                                szArg2 = "  "
                            End If
                        Case 2
                            If nPC < &HFFFE Then
                                szArg1 = m_byBuffer(nPC + 1).ToString("X2")
                                szArg2 = m_byBuffer(nPC + 2).ToString("X2")
                            End If
                    End Select
                Else
                    szArg1 = "  "
                    szArg2 = "  "
                    szArg3 = "  "
                    ' The operand columns are blanked before Render65816Line runs, and its result
                    ' goes in front of the opcode column. The real operand bytes are filled in
                    ' below only when they fit.
                    szLinePC1 = Render65816Line(szArg1, szArg2, szArg3, szDetail, oInst, nPC, nPCSave)
                    ' This value is the last address of the data bank: DB = $02 gives $02FFFF.
                    ' Operand bytes are read only when they lie at or below it, so an instruction
                    ' at $02FFFE with three operand bytes keeps blank columns.
                    Dim PCReg As Integer = (DBReg << 16) + &HFFFF
                    Select Case oInst.nArgs
                        Case 0
                            szArg1 = "  "
                            szArg2 = "  "
                            szArg3 = "  "
                        Case 1
                            If nPC < PCReg Then
                                szArg1 = m_byBuffer(nPC + 1).ToString("X2")
                                If szArg1.Length = 1 Then
                                    szArg1 = "0" & szArg1
                                End If
                                szArg2 = "  "
                            End If
                        Case 2
                            If nPC < (PCReg - 1) Then
                                szArg1 = m_byBuffer(nPC + 1).ToString("X2")
                                szArg2 = m_byBuffer(nPC + 2).ToString("X2")
                            End If
                        Case 3
                            If nPC < (PCReg - 2) Then
                                szArg1 = m_byBuffer(nPC + 1).ToString("X2")
                                szArg2 = m_byBuffer(nPC + 2).ToString("X2")
                                szArg3 = m_byBuffer(nPC + 3).ToString("X2")
                            End If
                    End Select
                End If
                ' Only the low 16 bits are shown, as six digits, so $021234 appears as 001234. The
                ' label lookup below still compares the full value.
                szAddr = (nPCSave And &HFFFF).ToString("X6").PadRight(6, "0"c)
                szLabel = "".PadLeft(LABEL_PAD, " "c)
                Dim nCurrentAddress As Integer = nPCSave
                ' The first label with a matching address wins. Without a match the column is
                ' LABEL_PAD spaces wide, so the columns stay aligned.
                For Each oLabel As cLabel In m_cLabels
                    If nCurrentAddress = oLabel.GetAddress Then
                        szLabel = oLabel.GetLabel.PadRight(LABEL_PAD, " "c)
                        Exit For
                    End If
                Next
                szDisAsm = String.Format("{0} {1}{2} {3} {4} {5} {6} {7}", szAddr, szLinePC1, szOpCode,
                                             szArg1, szArg2, szArg3, szLabel, szDetail)
                ' Each line is stored at the current slot, so the instruction found last ends up
                ' highest on screen.
                szTotalList(nLineCount) = szDisAsm

                ' The next line up is the instruction that ends just before this one: the longest
                ' size, from 4 bytes down, whose opcode that far back has that size in the table,
                ' else the single byte before.
                Dim nBack As Integer = 4
                ' For example, at $1005 the step is 4 if $1001 holds an opcode with three operand
                ' bytes, 3 if $1002 holds one with two, and 2 if $1003 holds one with one;
                ' otherwise it is 1, to $1004. The nPCSave < nBack test keeps the index from going
                ' below zero.
                Do While nBack > 1 AndAlso (nPCSave < nBack OrElse GetInstructionDetails(m_byBuffer(nPCSave - nBack)).nArgs + 1 <> nBack)
                    nBack -= 1
                Loop
                nPCSave -= nBack
                nPC = nPCSave
                ' The walk ends after slot 0 is filled or once it steps below address 0. Slots it
                ' never reached stay Nothing.
                nLineCount -= 1
            Loop While nLineCount >= 0 And nPCSave >= 0
        Catch ex As Exception
            ' When an exception occurs, such as an opcode read outside m_byBuffer, it is only
            ' traced, and the lines gathered so far are still returned below.
            Trace.WriteLine(ex.ToString)
        End Try

        ' m_szBuffer is shared with the other overload and is reset here before the window is
        ' written.
        m_szBuffer.Length = 0
        ' Slot 0 is filled but not emitted, so 22 lines come out, earliest address first, with the
        ' start instruction last. Slots left as Nothing come out as empty lines.
        For nIdx As Integer = 1 To 22
            m_szBuffer.AppendLine(szTotalList(nIdx))
        Next

        Return m_szBuffer.ToString()

    End Function

    ''' <summary>
    ''' Searches for a start address from which 22 lines, decoded forward, end exactly at
    ''' nTargetAddress. It tries the banked start first, then one byte lower on each retry, and
    ''' returns the first window that matches.
    ''' </summary>
    Public Function ShowDisassemblyRenderBackwards(ByVal nStartAddress As Integer, ByVal nTargetAddress As Integer) As String

        Dim nAdjStartPC As Integer = 0
        If m_b6502SourceMode = True Then
            nAdjStartPC = nStartAddress
        Else
            ' Here only values below $FFFF get the data bank put in front.
            If nStartAddress < &HFFFF Then
                nAdjStartPC = (m_DBReg * &H10000) + nStartAddress
            Else
                nAdjStartPC = nStartAddress
            End If
        End If
        Dim nPC As Integer = nAdjStartPC
        Dim szDisAsm As String = ""

        Dim nPCSave As Integer = nAdjStartPC
        szDisAsm = ""
        Dim szLabel As String = ""
        Dim szOpCode As String = "BD"
        Dim szArg1 As String = "00"
        Dim szArg2 As String = "D4"
        Dim szArg3 As String = "00"
        Dim szDetail As String = "STA $D400"

        Dim nRealStart As Integer = nStartAddress

        Dim oInst As Constants.tInst
        Dim szAddr As String

        Dim szAbsAddr As String = ""
        ' Counts the lines of the current attempt, from 1 to 22.
        Dim nFoundTargetLine As Integer = 1
        Dim fFoundTarget As Boolean = False
        ' How many bytes below nStartAddress the next attempt begins; it grows by one after each
        ' miss.
        Dim nBackwardCount As Integer = 1
        Try
            ' The shared buffer is cleared here, before each attempt.
            Do
                m_szBuffer.Length = 0
                ' Each attempt restarts its line count and decodes from the candidate start in
                ' nPCSave.
                nFoundTargetLine = 1
                nPC = nPCSave
                Do
                    szOpCode = m_byBuffer(nPC).ToString("X2")
                    oInst = GetInstructionDetails(m_byBuffer(nPC))

                    Dim byArg As String, byArgLow As String, nJumpAmt As Integer
                    Dim szLinePC1 As String = ""   'Deferred rendering.

                    m_b6502SourceMode = False
                    If (m_b6502SourceMode = True) Then
                        Select Case oInst.nAddrMode
                            Case Constants.AddrMode.Imm
                                If nPC < &HFFFF Then
                                    byArg = m_byBuffer(nPC + 1).ToString("X2")
                                    szDetail = oInst.szInst & " #$" & byArg
                                End If
                            Case Constants.AddrMode.Zero
                                If nPC < &HFFFF Then
                                    byArg = m_byBuffer(nPC + 1).ToString("X2")
                                    szDetail = oInst.szInst & " $" & byArg
                                End If
                            Case Constants.AddrMode.ZeroX
                                If nPC < &HFFFF Then
                                    byArg = m_byBuffer(nPC + 1).ToString("X2")
                                    szDetail = oInst.szInst & " $" & byArg & ",X"
                                End If
                            Case Constants.AddrMode.Abs
                                If nPC < &HFFFE Then
                                    byArg = m_byBuffer(nPC + 2).ToString("X2")
                                    byArgLow = m_byBuffer(nPC + 1).ToString("X2")
                                    szAbsAddr = byArg & byArgLow
                                    If IsArgLabel(szAbsAddr) = True Then
                                        szDetail = oInst.szInst & " " & szAbsAddr
                                    Else
                                        szDetail = oInst.szInst & " $" & byArg & byArgLow
                                    End If
                                End If
                            Case Constants.AddrMode.AbsX
                                If nPC < &HFFFE Then
                                    byArg = m_byBuffer(nPC + 2).ToString("X2")
                                    byArgLow = m_byBuffer(nPC + 1).ToString("X2")
                                    szDetail = oInst.szInst & " $" & byArg & byArgLow & ",X"
                                End If
                            Case Constants.AddrMode.AbsY
                                If nPC < &HFFFE Then
                                    byArg = m_byBuffer(nPC + 2).ToString("X2")
                                    byArgLow = m_byBuffer(nPC + 1).ToString("X2")
                                    szDetail = oInst.szInst & " $" & byArg & byArgLow & ",Y"
                                End If
                            Case Constants.AddrMode.IndX
                                If nPC < &HFFFF Then
                                    byArg = m_byBuffer(nPC + 1).ToString("X2")
                                    szDetail = oInst.szInst & " ($" & byArg & ",X)"
                                End If
                            Case Constants.AddrMode.IndY
                                If nPC < &HFFFF Then
                                    byArg = m_byBuffer(nPC + 1).ToString("X2")
                                    szDetail = oInst.szInst & " ($" & byArg & "),Y"
                                End If
                            Case Constants.AddrMode.Acc
                                szDetail = oInst.szInst
                            Case Constants.AddrMode.Rel
                                If nPC < &HFFFF Then
                                    If m_byBuffer(nPC + 1) < 128 Then
                                        nJumpAmt = m_byBuffer(nPC + 1) + nPCSave + 2
                                        byArg = nJumpAmt.ToString("X4")
                                    Else
                                        nJumpAmt = nPCSave - (254 - m_byBuffer(nPC + 1))
                                        byArg = nJumpAmt.ToString("X4")
                                    End If
                                    If IsArgLabel(byArg) Then
                                        szDetail = oInst.szInst & " " & byArg
                                    Else
                                        szDetail = oInst.szInst & " $" & byArg
                                    End If
                                End If
                            Case Constants.AddrMode.Impl
                                szDetail = oInst.szInst
                            Case Constants.AddrMode.Ind
                                If nPC < &HFFFE Then
                                    byArg = m_byBuffer(nPC + 2).ToString("X2")
                                    byArgLow = m_byBuffer(nPC + 1).ToString("X2")
                                    szDetail = oInst.szInst & " ($" & byArg & byArgLow & ")"
                                End If
                            Case Constants.AddrMode.ZeroY
                                If nPC < &HFFFF Then
                                    byArg = m_byBuffer(nPC + 1).ToString("X2")
                                    szDetail = oInst.szInst & " $" & byArg & ",Y"
                                End If
                            Case Else
                                szDetail = oInst.szInst
                        End Select
                        Select Case oInst.nArgs
                            Case 0
                                szArg1 = "  "
                                szArg2 = "  "
                            Case 1
                                If nPC < &HFFFF Then
                                    nPC += 1
                                    nRealStart += 1
                                    szArg1 = m_byBuffer(nPC).ToString("X2")
                                    If szArg1.Length = 1 Then
                                        szArg1 = "0" & szArg1
                                    End If
                                    szArg2 = "  "
                                End If
                            Case 2
                                If nPC < &HFFFE Then
                                    nPC += 1
                                    nRealStart += 1
                                    szArg1 = m_byBuffer(nPC).ToString("X2")
                                    nPC += 1
                                    nRealStart += 1
                                    szArg2 = m_byBuffer(nPC).ToString("X2")
                                End If
                        End Select
                    Else
                        szArg1 = "  "
                        szArg2 = "  "
                        szArg3 = "  "
                        ' As in the backward overload, the operand columns are blanked before the
                        ' line is rendered and are filled below only if the bytes fit in the bank.
                        szLinePC1 = Render65816Line(szArg1, szArg2, szArg3, szDetail, oInst, nPC, nPCSave)
                        Dim PCReg As Integer = (DBReg << 16) + &HFFFF
                        Select Case oInst.nArgs
                            Case 0
                                szArg1 = "  "
                                szArg2 = "  "
                                szArg3 = "  "
                            Case 1
                                If nPC < PCReg Then
                                    ' Here nPC steps over each operand byte as it reads it, so
                                    ' after the Select it sits on the last operand byte, and the
                                    ' increment after the line moves it to the next opcode.
                                    nPC += 1
                                    nRealStart += 1
                                    szArg1 = m_byBuffer(nPC).ToString("X2")
                                    If szArg1.Length = 1 Then
                                        szArg1 = "0" & szArg1
                                    End If
                                    szArg2 = "  "
                                End If
                            Case 2
                                If nPC < (PCReg - 1) Then
                                    nPC += 1
                                    nRealStart += 1
                                    szArg1 = m_byBuffer(nPC).ToString("X2")
                                    nPC += 1
                                    nRealStart += 1
                                    szArg2 = m_byBuffer(nPC).ToString("X2")
                                End If
                            Case 3
                                If nPC < (PCReg - 2) Then
                                    nPC += 1
                                    nRealStart += 1
                                    szArg1 = m_byBuffer(nPC).ToString("X2")
                                    nPC += 1
                                    nRealStart += 1
                                    szArg2 = m_byBuffer(nPC).ToString("X2")
                                    nPC += 1
                                    nRealStart += 1
                                    szArg3 = m_byBuffer(nPC).ToString("X2")
                                End If
                        End Select
                    End If
                    ' Only four digits are shown here, so the bank byte never appears in the
                    ' address column.
                    szAddr = (nPCSave And &HFFFF).ToString("X4").PadRight(4, "0"c)
                    szLabel = "".PadLeft(LABEL_PAD, " "c)
                    ' The label address is the data bank shifted into bits 16 to 23 and added to
                    ' nPCSave.
                    Dim nCurrentAddress As Integer = (DBReg << 16) + nPCSave
                    For Each oLabel As cLabel In m_cLabels
                        If nCurrentAddress = oLabel.GetAddress Then
                            szLabel = oLabel.GetLabel.PadRight(LABEL_PAD, " "c)
                            Exit For
                        End If
                    Next
                    szDisAsm = String.Format("{0} {1}{2} {3} {4} {5} {6} {7}", szAddr, szLinePC1, szOpCode,
                                             szArg1, szArg2, szArg3, szLabel, szDetail)
                    m_szBuffer.AppendLine(szDisAsm)

                    ' nPCSave moves by the full instruction size from the table. For example, an
                    ' opcode with two operand bytes at $1000 moves it to $1003.
                    nPCSave = nPCSave + (oInst.nArgs + 1)
                    nPC += 1
                    nRealStart += 1

                    ' A pass stops after 22 lines, or once nPCSave moves past the end of the data
                    ' bank.
                    nFoundTargetLine += 1
                Loop While nFoundTargetLine <= 22 And nPCSave <= ((DBReg << 16) + &HFFFF)

                ' nPCSave now holds the address just past the last line, and a pass counts only if
                ' that equals nTargetAddress. Example: start $1000 and target $1030, where the
                ' first pass ends at $1032. The next pass tries $0FFF, then $0FFE, and so on until
                ' one lines up. Retries count down from the unbanked nStartAddress.
                If nPCSave = nTargetAddress Then
                    fFoundTarget = True
                Else
                    nPCSave = nStartAddress - nBackwardCount
                    nBackwardCount += 1
                End If
            Loop Until fFoundTarget = True
        Catch ex As Exception
            ' If anything throws, the partial text is dropped. The window saved by the last
            ' successful search is returned, and m_szDebugWinSave stays unchanged.
            Trace.WriteLine(ex.ToString)
            Return m_szDebugWinSave
        End Try

        ' A successful window is kept so that a later failed search can show it again.
        m_szDebugWinSave = m_szBuffer.ToString
        Return m_szDebugWinSave

    End Function

    ''' <summary>
    ''' Parses szOpArg as hexadecimal; "D400", for instance, becomes 54272. If a label has that
    ''' address, szOpArg is replaced through ByRef with the label text and the result is True. A
    ''' string that isn't valid hex makes Convert.ToInt32 throw, and both callers run inside Try
    ''' blocks.
    ''' </summary>
    Private Function IsArgLabel(ByRef szOpArg As String) As Boolean

        Dim nTarget As Integer = Convert.ToInt32(szOpArg, 16)

        For Each oLabel As cLabel In m_cLabels
            If nTarget = oLabel.GetAddress Then
                szOpArg = oLabel.GetLabel
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Returns a header line and a value line laid out for the current mode. The status register
    ''' appears both as hex and as eight binary flag digits, and E shows 1 in emulation mode and 0
    ''' otherwise.
    ''' </summary>
    Public Function ShowRegisters() As String

        Dim szE As String = ""

        If m_b6502EmulationMode = True Then
            szE = "1"
        Else
            szE = "0"
        End If

        ' In emulation layout, A, X and Y keep only their low two hex digits through Right, so
        ' $1234 in A shows as 34. SP is given three digits, so $01FF shows in full.
        If m_b6502EmulationMode = True Then
            Return "      PC AC XR YR  SP SR NV-BDIZC E" & vbCrLf &
                   String.Format(".;{0} {1} {2} {3} {4} {5} {6} {7}", m_PCReg.ToString("X4"),
                                Microsoft.VisualBasic.Right(m_AReg.ToString("X2"), 2),
                                Microsoft.VisualBasic.Right(m_XReg.ToString("X2"), 2),
                                Microsoft.VisualBasic.Right(m_YReg.ToString("X2"), 2), m_SPReg.ToString("X3"),
                                Microsoft.VisualBasic.Right(m_SRReg.ToString("X2"), 2),
                                Convert.ToString(m_SRReg, 2).PadLeft(8, "0"c), szE)
        Else
            ' In native layout the line starts with DB:PC, using the low four digits of PC. A, X,
            ' Y, SP, DP and DB follow as four digits each, and the status register is shown as two
            ' digits. For example, SR = $B0 gives B0 and 10110000.
            Return "       PC   AC   XR   YR   SP   DP   DB SR NVmxDIZC E" & vbCrLf &
                   String.Format(".;{0}:{1} {2} {3} {4} {5} {6} {7} {8} {9} {10}", m_DBReg.ToString("X2"),
                                 Microsoft.VisualBasic.Right(m_PCReg.ToString("X6"), 4),
                                 Microsoft.VisualBasic.Right(m_AReg.ToString("X4"), 4),
                                 Microsoft.VisualBasic.Right(m_XReg.ToString("X4"), 4),
                                 Microsoft.VisualBasic.Right(m_YReg.ToString("X4"), 4), m_SPReg.ToString("X4"),
                                 Microsoft.VisualBasic.Right(m_DPReg.ToString("X4"), 4),
                                 Microsoft.VisualBasic.Right(m_DBReg.ToString("X4"), 4),
                                 Microsoft.VisualBasic.Right(m_SRReg.ToString("X2"), 2),
                                 Convert.ToString(m_SRReg, 2).PadLeft(8, "0"c), szE)
        End If

    End Function

    ''' <summary>
    ''' nIndex counts from 1 to give the position of the current entry, which is what Remove is
    ''' passed. Only the first match is removed, and the loop is left at once, so enumeration does
    ''' not continue over the changed list.
    ''' </summary>
    Public Sub RemoveWatch(ByVal nAddress As Integer)

        Dim nIndex As Integer = 1
        For Each nWatch As Integer In m_cWatchList
            If nWatch = nAddress Then
                m_cWatchList.Remove(nIndex)
                Exit For
            End If
            nIndex += 1
        Next

    End Sub

    Public Sub DeleteWatches()

        m_cWatchList.Clear()

    End Sub

    Public Function Watches() As Integer

        Return m_cWatchList.Count

    End Function

    ''' <summary>
    ''' The linear scan keeps each address at most once, so a repeated add is ignored.
    ''' </summary>
    Public Sub AddWatch(ByVal nAddress As Integer)

        Dim fAddIt As Boolean = True
        For Each nWatch As Integer In m_cWatchList
            If nWatch = nAddress Then
                fAddIt = False
                Exit For
            End If
        Next

        If fAddIt = True Then
            m_cWatchList.Add(nAddress)
        End If

    End Sub

    Public Sub SetPC(ByVal nAddress As Integer)

        m_PCReg = nAddress

    End Sub

    Public Function GetPC() As Integer

        Return m_PCReg

    End Function

    ''' <summary>
    ''' Returns m_PreviousPCReg rather than the current program counter held in m_PCReg.
    ''' </summary>
    Public Function GetBreakpointPC() As Integer

        Return m_PreviousPCReg

    End Function

    ''' <summary>
    ''' One line per watched address in the order the addresses were added. The word form prints the
    ''' byte at the address followed by the byte after it: $34 at $1000 and $12 at $1001 give "1000
    ''' 3412".
    ''' </summary>
    Public Function ShowWatchList(ByVal bAsWords As Boolean) As String

        Dim szBuffer As New System.Text.StringBuilder("")
        Dim szLine As String
        If bAsWords = True Then
            Dim nAddress As Integer
            For Each nAddress In m_cWatchList
                szLine = String.Format("{0}  {1}{2}", nAddress.ToString("X4"), m_byBuffer(nAddress).ToString("X2"),
                                           m_byBuffer(nAddress + 1).ToString("X2"))
                szBuffer.AppendLine(szLine)
            Next
        Else
            Dim nAddress As Integer
            For Each nAddress In m_cWatchList
                szLine = String.Format("{0}  {1}", nAddress.ToString("X4"), m_byBuffer(nAddress).ToString("X2"))
                szBuffer.AppendLine(szLine)
            Next
        End If

        Return szBuffer.ToString

    End Function

    ''' <summary>
    ''' Copies 256 bytes into memory starting at StackBase(). byStack needs at least 256 entries, or
    ''' the copy throws partway through.
    ''' </summary>
    Public Sub SetStack(ByVal byStack() As Byte)

        Dim nSourceIndex As Integer = 0
        For nIndex As Integer = StackBase() To (StackBase() + 255)
            m_byBuffer(nIndex) = byStack(nSourceIndex)
            nSourceIndex += 1
        Next

    End Sub

    ''' <summary>
    ''' SP = $FF points at the top byte of the 256-byte range, and every byte in that range is set
    ''' to zero.
    ''' </summary>
    Public Sub ResetStack()

        m_SPReg = &HFF
        For nIndex As Integer = StackBase() To (StackBase() + 255)
            m_byBuffer(nIndex) = 0
        Next

    End Sub

    ''' <summary>
    ''' Lists 256 bytes downward from m_nStackBase. The byte form gives 256 lines. The word form
    ''' steps by 2 and gives 128 lines, each showing the byte at the address followed by the byte
    ''' below it: a base of $01FF starts with 01FF and the bytes at $01FF and $01FE.
    ''' </summary>
    Public Function ShowStack(ByVal bAsWords As Boolean) As String

        Dim szBuffer As New System.Text.StringBuilder("")
        Dim szLine As String = ""
        Dim nAddress As Integer = 0
        If bAsWords = True Then
            For nAddress = m_nStackBase To m_nStackBase - 255 Step -2
                szLine = String.Format("{0}  {1}{2}", nAddress.ToString("X4"), m_byBuffer(nAddress).ToString("X2"),
                                       m_byBuffer(nAddress - 1).ToString("X2"))
                szBuffer.AppendLine(szLine)
            Next
        Else
            For nAddress = m_nStackBase To m_nStackBase - 255 Step -1
                szLine = String.Format("{0}  {1}", nAddress.ToString("X4"), m_byBuffer(nAddress).ToString("X2"))
                szBuffer.AppendLine(szLine)
            Next
        End If

        Return szBuffer.ToString()

    End Function

    ''' <summary>
    ''' Returns the class's own collection, not a copy, so changes a caller makes to it change the
    ''' breakpoints directly.
    ''' </summary>
    Public Function GetBreakPointList() As Collection

        Return m_cBreakPoints

    End Function

    ''' <summary>
    ''' Builds a new list for display: a column header first, then the ToString text of each
    ''' breakpoint that is not one-shot.
    ''' </summary>
    Public Function GetBreakPoints() As Collection

        Dim cBreakPointList As New Collection

        cBreakPointList.Add("Enabled Source          Test Value")
        For Each oBreakpoint As cBreakpoint In m_cBreakPoints
            If oBreakpoint.bOneShot = False Then
                cBreakPointList.Add(oBreakpoint.ToString)
            End If
        Next

        Return cBreakPointList

    End Function

#End Region

End Class
