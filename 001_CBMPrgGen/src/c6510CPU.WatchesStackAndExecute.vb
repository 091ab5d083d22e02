Option Strict Off

Imports System.Text
Imports System.Diagnostics
Imports System.Xml

Imports CustomControls.CustomControls

Partial Public Class c6510CPU

    Public Function ShowDisassemblyRenderBackwards(ByVal nStartAddress As Integer, ByVal nTargetAddress As Integer) As String
        Dim nBuffPointer As Integer = nStartAddress
        Dim szDisassembly As String = ""
        Dim nLocalPCReg As Integer = nStartAddress
        szDisassembly = ""
        Dim szLabel As String = ""
        Dim sz1 As String = "BD"
        Dim sz2 As String = "00"
        Dim sz3 As String = "D4"
        Dim szOpArg As String = "STA $D400"
        Dim tOp As Constants.tInst
        Dim szAddress As String
        Dim nOverallAddrCount As Integer = nStartAddress
        Dim szLbl As String = ""
        Dim nInstructionCount As Integer = 1
        Dim bExit As Boolean = False
        Dim nScrollBack As Integer = 1

        Try
            m_szBuffer.Length = 0
            Do
                nInstructionCount = 1
                nBuffPointer = nLocalPCReg
                Do
                    sz1 = m_byBuffer(nBuffPointer).ToString("X2")
                    tOp = GetInstructionDetails(m_byBuffer(nBuffPointer))

                    '' Hack: Branches, amend display so that a simple hex number is displayed.
                    Dim szByteAddress As String
                    Dim szByteAddress2 As String
                    Dim nFinal As Integer

                    ' Fetch instruction value
                    Select Case tOp.nAddrMode
                        ' Immediate
                        Case Constants.tAddrModes.Immediate
                            If nBuffPointer < &HFFFF Then
                                szByteAddress = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szOpArg = tOp.szInst & " #$" & szByteAddress
                            End If

                            ' ZeroPage
                        Case Constants.tAddrModes.ZeroPage
                            If nBuffPointer < &HFFFF Then
                                szByteAddress = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szOpArg = tOp.szInst & " $" & szByteAddress
                            End If

                            ' Zeropage,X
                        Case Constants.tAddrModes.ZeroPageX
                            If nBuffPointer < &HFFFF Then
                                szByteAddress = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szOpArg = tOp.szInst & " $" & szByteAddress & ",X"
                            End If

                            ' Absolute
                        Case Constants.tAddrModes.Absolute
                            If nBuffPointer < &HFFFE Then
                                ' This will be a 16 bit word, so need two bytes
                                szByteAddress = m_byBuffer(nBuffPointer + 2).ToString("X2")
                                szByteAddress2 = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szLbl = szByteAddress & szByteAddress2

                                If IsArgLabel(szLbl) Then
                                    szOpArg = tOp.szInst & " " & szLbl
                                Else
                                    szOpArg = tOp.szInst & " $" & szByteAddress & szByteAddress2
                                End If
                            End If

                            ' Absolute,X
                        Case Constants.tAddrModes.AbsoluteX
                            If nBuffPointer < &HFFFE Then
                                ' This will be a 16 bit word, so need two bytes
                                szByteAddress = m_byBuffer(nBuffPointer + 2).ToString("X2")
                                szByteAddress2 = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szOpArg = tOp.szInst & " $" & szByteAddress & szByteAddress2 & ",X"
                            End If

                            ' Absolute,Y
                        Case Constants.tAddrModes.AbsoluteY
                            If nBuffPointer < &HFFFE Then
                                ' This will be a 16 bit word, so need two bytes
                                szByteAddress = m_byBuffer(nBuffPointer + 2).ToString("X2")
                                szByteAddress2 = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szOpArg = tOp.szInst & " $" & szByteAddress & szByteAddress2 & ",Y"
                            End If

                            ' (Indirect,X)
                        Case Constants.tAddrModes.IndexedIndirect
                            If nBuffPointer < &HFFFF Then
                                szByteAddress = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szOpArg = tOp.szInst & " ($" & szByteAddress & ",X)"
                            End If

                            ' (Indirect),Y
                        Case Constants.tAddrModes.IndirectIndexed
                            If nBuffPointer < &HFFFF Then
                                szByteAddress = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szOpArg = tOp.szInst & " ($" & szByteAddress & "),Y"
                            End If

                            ' Accumulator
                        Case Constants.tAddrModes.Accumulator
                            szOpArg = tOp.szInst

                            ' Relative 
                            ' Sign extend the offset and calculate address
                        Case Constants.tAddrModes.Relative
                            If nBuffPointer < &HFFFF Then
                                ' Check for negative
                                If m_byBuffer(nBuffPointer + 1) < 128 Then
                                    nFinal = (m_byBuffer(nBuffPointer + 1) + nLocalPCReg) + 2
                                    szByteAddress = nFinal.ToString("X4")
                                Else
                                    nFinal = nLocalPCReg - (254 - m_byBuffer(nBuffPointer + 1))
                                    szByteAddress = nFinal.ToString("X4")
                                End If

                                If IsArgLabel(szByteAddress) Then
                                    szOpArg = tOp.szInst & " " & szByteAddress
                                Else
                                    szOpArg = tOp.szInst & " $" & szByteAddress
                                End If
                            End If

                            ' Implied
                        Case Constants.tAddrModes.Implicit
                            szOpArg = tOp.szInst

                            ' Indirect
                        Case Constants.tAddrModes.Indirect
                            If nBuffPointer < &HFFFE Then
                                ' This will be a 16 bit word, so need two bytes
                                szByteAddress = m_byBuffer(nBuffPointer + 2).ToString("X2")
                                szByteAddress2 = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szOpArg = tOp.szInst & " ($" & szByteAddress & szByteAddress2 & ")"
                            End If

                        Case Constants.tAddrModes.ZeroPageY
                            If nBuffPointer < &HFFFF Then
                                szByteAddress = m_byBuffer(nBuffPointer + 1).ToString("X2")
                                szOpArg = tOp.szInst & " $" & szByteAddress & ",Y"
                            End If

                        Case Else
                            szOpArg = tOp.szInst
                    End Select

                    ' Fetch operands
                    Select Case tOp.nArgs
                        '
                        '' Instruction with no operands
                        '
                        Case 0
                            sz2 = "  "
                            sz3 = "  "

                            '
                            '' Instruction with one operand
                            '
                        Case 1
                            If nBuffPointer < &HFFFF Then
                                nBuffPointer = nBuffPointer + 1
                                nOverallAddrCount += 1

                                sz2 = m_byBuffer(nBuffPointer).ToString("X2")
                                If sz2.Length = 1 Then sz2 = "0" & sz2
                                sz3 = "  "
                            End If

                            '
                            '' Instruction with two operands
                            '
                        Case 2
                            ' This will be a 16 bit word, so need two bytes
                            If nBuffPointer < &HFFFE Then
                                nBuffPointer = nBuffPointer + 1
                                nOverallAddrCount += 1
                                sz2 = m_byBuffer(nBuffPointer).ToString("X2")

                                nBuffPointer = nBuffPointer + 1
                                nOverallAddrCount += 1
                                sz3 = m_byBuffer(nBuffPointer).ToString("X2")
                            End If
                    End Select

                    '' Address will be placed at beginning 
                    szAddress = nLocalPCReg.ToString("X4").PadRight(4, "0")
                    szLabel = "               "

                    '
                    '' This check labels every time the disassembly display is brought up !!!!
                    '
                    Dim Lbl As cLabel

                    For Each Lbl In m_cLabels
                        If nLocalPCReg = Lbl.GetAddress Then
                            szLabel = Lbl.GetLabel.PadRight(15, " ")
                            Exit For
                        End If
                    Next

                    szDisassembly = String.Format("{0}   {1} {2} {3} {4} {5}", _
                                                   szAddress, sz1, sz2, sz3, szLabel, szOpArg)

                    m_szBuffer.AppendLine(szDisassembly)

                    nLocalPCReg = nLocalPCReg + (tOp.nArgs + 1)     ' Set to next line
                    nBuffPointer += 1
                    nOverallAddrCount += 1

                    nInstructionCount += 1
                Loop While nInstructionCount <= 22 And nLocalPCReg <= &HFFFF
                If nLocalPCReg = nTargetAddress Then
                    bExit = True
                Else
                    nLocalPCReg = nStartAddress - nScrollBack
                    nScrollBack += 1
                End If
            Loop Until bExit = True
        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            Return m_szDebugWinSave
        End Try

        m_szDebugWinSave = m_szBuffer.ToString
        Return m_szDebugWinSave
    End Function

    Private Function IsArgLabel(ByRef szOpArg As String) As Boolean
        Dim Lbl As cLabel
        Dim nThisAddress As Integer

        nThisAddress = Convert.ToInt32(szOpArg, 16)

        For Each Lbl In m_cLabels
            If nThisAddress = Lbl.GetAddress Then
                szOpArg = Lbl.GetLabel
                Return True
            End If
        Next

        Return False
    End Function

    Public Function ShowRegisters() As String
        Dim szReg As String = ""

        szReg = "    PC AC XR YR SP SR NV-BDIZC" & vbNewLine
        '                 pc   ac     xr     yr     sp     sr    
        szReg = szReg & String.Format(".;{0} {1} {2} {3} {4} {5} {6}", m_PCReg.ToString("X4"), _
                                      Right(m_AReg.ToString("X2"), 2), _
                                      Right(m_XReg.ToString("X2"), 2), _
                                      Right(m_YReg.ToString("X2"), 2), _
                                      m_SPReg.ToString("X2"), _
                                      Right(m_SRReg.ToString("X2"), 2), _
                                      Convert.ToString(m_SRReg, 2).PadLeft(8, "0"))


        Return szReg
    End Function

    Public Sub RemoveWatch(ByVal nAddress As Integer)
        Dim nIndex As Integer = 1
        Dim Info As WatchInfo

        For Each Info In m_lWatchList
            If Info.m_nAddress = nAddress Then
                m_lWatchList.Remove(Info)
                Return
            End If

            nIndex += 1
        Next
    End Sub

    Public Sub DeleteWatches()
        m_lWatchList.Clear()
    End Sub

    Function Watches() As Integer
        Return m_lWatchList.Count
    End Function

    Public Sub AddWatch(ByVal nAddress As Integer, Optional szVarLab As String = "", Optional szComment As String = "")
        Dim Info As WatchInfo
        Dim bOK As Boolean = True

        For Each Info In m_lWatchList
            If Info.m_nAddress = nAddress Then
                bOK = False
                Exit For
            End If
        Next

        If bOK = True Then
            m_lWatchList.Add(New WatchInfo(nAddress, szVarLab, szComment))
        End If
    End Sub

    Public Sub SetPC(ByVal nAddress As Integer)
        m_PCReg = nAddress
    End Sub

    Public Function GetPC() As Integer
        Return m_PCReg
    End Function

    Public Function GetBreakpointPC() As Integer
        Return m_previousPCReg
    End Function

    Public Function ShowWatchList(ByVal bAsWords As Boolean) As String
        Dim szWatch As String
        Dim szVarLab As String
        Dim szBuff As New System.Text.StringBuilder("")
        Dim szLocalVarLab As String = ""
        Dim Info As WatchInfo

        ' Patch for null pass
        If bAsWords = True Then
            For Each Info In m_lWatchList
                If Info.m_szVarLab Is Nothing Then
                    szVarLab = szLocalVarLab.PadRight(25)
                Else
                    szVarLab = Info.m_szVarLab.PadRight(25)
                End If

                szWatch = String.Format("{0}:{1}  {2}{3}: {4}", _
                                        szVarLab, _
                                        Info.m_nAddress.ToString("X4"), _
                                        m_byBuffer(Info.m_nAddress).ToString("X2"), _
                                        m_byBuffer(Info.m_nAddress + 1).ToString("X2"), _
                                        Info.m_szComment)

                szBuff.AppendLine(szWatch)
            Next
        Else
            For Each Info In m_lWatchList
                If Info.m_szVarLab Is Nothing Then
                    szVarLab = szLocalVarLab.PadRight(25)
                Else
                    szVarLab = Info.m_szVarLab.PadRight(25)
                End If

                szWatch = String.Format("{0}:{1}  {2}: {3}", _
                                        szVarLab, _
                                        Info.m_nAddress.ToString("X4"), _
                                        m_byBuffer(Info.m_nAddress).ToString("X2"), _
                                        Info.m_szComment)

                szBuff.AppendLine(szWatch)
            Next
        End If

        Return szBuff.ToString
    End Function

    Public Sub SetStack(ByVal byStack() As Byte)
        Dim nArrayPos As Integer = 0
        Dim nCont As Integer

        For nCont = &H100 To &H1FF
            m_byBuffer(nCont) = byStack(nArrayPos)
            nArrayPos += 1
        Next
    End Sub

    ''' <summary>
    ''' Zeros the stack and set SP to FF
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResetStack()
        Dim nCont As Integer

        m_SPReg = &HFF
        For nCont = &H100 To &H1FF
            m_byBuffer(nCont) = 0
        Next
    End Sub

    Public Function ShowStack(ByVal bAsWords As Boolean) As String
        Dim szBuff As New System.Text.StringBuilder("")
        Dim szStackDump As String = ""
        Dim nCont As Integer = 0

        If bAsWords = True Then
            For nCont = &H1FF To &H100 Step -2
                If nCont = (m_SPReg + &H100) Or (nCont - 1) = (m_SPReg + &H100) Then
                    szStackDump = String.Format("--> {0}  {1}{2}", _
                                                nCont.ToString("X4"), _
                                                m_byBuffer(nCont).ToString("X2"), _
                                                m_byBuffer(nCont - 1).ToString("X2"))
                Else
                    szStackDump = String.Format("    {0}  {1}{2}", _
                                            nCont.ToString("X4"), _
                                            m_byBuffer(nCont).ToString("X2"), _
                                            m_byBuffer(nCont - 1).ToString("X2"))
                End If
                szBuff.AppendLine(szStackDump)
            Next
        Else
            For nCont = &H1FF To &H100 Step -1
                If nCont = (m_SPReg + &H100) Then
                    szStackDump = String.Format("--> {0}  {1}", _
                                            nCont.ToString("X4"), _
                                            m_byBuffer(nCont).ToString("X2"))
                Else
                    szStackDump = String.Format("    {0}  {1}", _
                                            nCont.ToString("X4"), _
                                            m_byBuffer(nCont).ToString("X2"))
                End If
                szBuff.AppendLine(szStackDump)
            Next
        End If

        Return szBuff.ToString
    End Function

    Public Function GetBreakPointList() As Microsoft.VisualBasic.Collection
        Return m_cBreakPoints
    End Function


    Public Function GetBreakPoints() As Microsoft.VisualBasic.Collection
        Dim cSB As New Collection
        Dim Point As cBreakpoint

        cSB.Add("Enabled Source          Test Value")

        For Each Point In m_cBreakPoints
            If Point.bOneShot = False Then
                cSB.Add(Point.ToString)
            End If
        Next


        Return cSB
    End Function

    Public Function ExecuteInstruction(ByVal bPrgRunning As Boolean) As Boolean
        m_bKeepRunning = bPrgRunning
        m_PreviousPCReg = m_PCReg       ' Save the previous address

        m_eHaltReason = Constants.DBGHaltReason.None

        If m_bKeepRunning Then      ' Breakpoint not hit?
            If bPrgRunning Then
                m_bKeepRunning = True
                If m_bKeepRunning = False Then
                    m_eHaltReason = Constants.DBGHaltReason.Breakpoint
                End If
            End If
        End If

        m_bPageBoundaryCrossed = False


        ' Big switch begins!!


        Select Case m_byBuffer(m_PCReg)
            '' Immediate instructions

            Case 105 '$69 [ ADC ] IMM
                ADCImm()

            Case 41 '$29 [ AND ] IMM
                ANDImm()

            Case 201 '$C9 [ CMP ] IMM
                CMPImm()

            Case 224 '$E0 [ CPX ] IMM
                CPXImm()

            Case 192 '$C0 [ CPY ] IMM
                CPYImm()

            Case 73 '$49 [ EOR ] IMM
                EORImm()

            Case 169 '$A9 [ LDA ] IMM
                LDAImm()

            Case 162 '$A2 [ LDX ] IMM
                LDXImm()

            Case 160 '$A0 [ LDY ] IMM
                LDYImm()

            Case 9 '$09 [ ORA ] IMM
                ORAImm()

            Case 233 '$E9 [ SBC ] IMM
                SBCImm()

                '' Absolute instructions

            Case 109 '$6D [ ADC ] ABS
                ADCAbs()

            Case 45 '$2D [ AND ] ABS
                ANDAbs()

            Case 14 '$0E [ ASL ] ABS
                ASLAbs()

            Case 44 '$2C [ BIT ] ABS
                BITAbs()

            Case 205 '$CD [ CMP ] ABS
                CMPAbs()

            Case 236 '$EC [ CPX ] ABS
                CPXAbs()

            Case 204 '$CC [ CPY ] ABS
                CPYAbs()

            Case 206 '$CE [ DEC ] ABS
                DECAbs()

            Case 77 '$4D [ EOR ] ABS
                EORAbs()

            Case 238 '$EE [ INC ] ABS
                INCAbs()

            Case 76 '$4C [ JMP ] ABS
                JMPAbs()

            Case 32 '$20 [ JSR ] ABS
                JSRAbs()

            Case 173 '$AD [ LDA ] ABS
                LDAAbs()

            Case 174 '$AE [ LDX ] ABS
                LDXAbs()

            Case 172 '$AC [ LDY ] ABS
                LDYAbs()

            Case 78 '$4E [ LSR ] ABS
                LSRAbs()

            Case 13 '$0D [ ORA ] ABS
                ORAAbs()

            Case 46 '$2E [ ROL ] ABS
                ROLAbs()

            Case 110 '$6E [ ROR ] ABS
                RORAbs()

            Case 237 '$ED [ SBC ] ABS
                SBCAbs()

            Case 141 '$8D [ STA ] ABS
                STAAbs()

            Case 142 '$8E [ STX ] ABS
                STXAbs()

            Case 140 '$8C [ STY ] ABS
                STYAbs()

                ''' Zeropage Y instructions

            Case 182 ' $B6 [ LDX ] ZPY
                LDXZPY()
            Case 150 ' $96 [ STX ] ZPY
                STXZPY()

                '' Zeropage instructions

            Case 101 '$65 [ ADC ] ZP
                ADCZeroPage()

            Case 37 '$25 [ AND ] ZP
                ANDZeroPage()

            Case 6 '$06 [ ASL ] ZP
                ASLZeroPage()

            Case 36 '$24 [ BIT ] ZP
                BITZeroPage()

            Case 197 '$C5 [ CMP ] ZP
                CMPZeroPage()

            Case 228 '$E4 [ CPX ] ZP
                CPXZeroPage()

            Case 196 '$C4 [ CPY ] ZP
                CPYZeroPage()

            Case 198 '$C6 [ DEC ] ZP
                DECZeroPage()

            Case 69 '$45 [ EOR ] ZP
                EORZeroPage()

            Case 230 '$E6 [ INC ] ZP
                INCZeroPage()

            Case 165 '$A5 [ LDA ] ZP
                LDAZeroPage()

            Case 166 '$A6 [ LDX ] ZP
                LDXZeroPage()

            Case 164 '$A4 [ LDY ] ZP
                LDYZeroPage()

            Case 70 '$46 [ LSR ] ZP
                LSRZeroPage()

            Case 5 '$05 [ ORA ] ZP
                ORAZeroPage()

            Case 38 '$26 [ ROL ] ZP
                ROLZeroPage()

            Case 102 '$66 [ ROR ] ZP
                RORZeroPage()

            Case 229 '$E5 [ SBC ] ZP
                SBCZeroPage()

            Case 133 '$85 [ STA ] ZP
                STAZeroPage()

            Case 134 '$86 [ STX ] ZP
                STXZeroPage()

            Case 132 '$84 [ STY ] ZP
                STYZeroPage()

                '' Implied instructions

            Case 0 '$00 [ BRK ] IMP
                BRKImp()

            Case 24 '$18 [ CLC ] IMP
                CLCImp()

            Case 216 '$D8 [ CLD ] IMP
                CLDImp()

            Case 88 '$58 [ CLI ] IMP
                CLIImp()

            Case 184 '$B8 [ CLV ] IMP
                CLVImp()

            Case 202 '$CA [ DEX ] IMP
                DEXImp()

            Case 136 '$88 [ DEY ] IMP
                DEYImp()

            Case 232 '$E8 [ INX ] IMP
                INXImp()

            Case 200 '$C8 [ INY ] IMP
                INYImp()

            Case 234 '$EA [ NOP ] IMP
                NOPImp()

            Case 72 '$48 [ PHA ] IMP
                PHAImp()

            Case 8 '$08 [ PHP ] IMP
                PHPImp()

            Case 104 '$68 [ PLA ] IMP
                PLAImp()

            Case 40 '$28 [ PLP ] IMP
                PLPImp()

            Case 64 '$40 [ RTI ] IMP
                RTIImp()

            Case 96 '$60 [ RTS ] IMP
                RTSImp()

            Case 56 '$38 [ SEC ] IMP
                SECImp()

            Case 248 '$F8 [ SED ] IMP
                SEDImp()

            Case 120 '$78 [ SEI ] IMP
                SEIImp()

            Case 170 '$AA [ TAX ] IMP
                TAXImp()

            Case 168 '$A8 [ TAY ] IMP
                TAYImp()

            Case 186 '$BA [ TSX ] IMP
                TSXImp()

            Case 138 '$8A [ TXA ] IMP
                TXAImp()

            Case 154 '$9A [ TXS ] IMP
                TXSImp()

            Case 152 '$98 [ TYA ] IMP
                TYAImp()

                ''' 
                '' Indirect absolute instructions 
                '''

            Case 108 '$6C [ JMP ] IND
                JMPIndAbs()

                '' 
                '' Absolute indexed X instructions 
                ''

            Case 125 '$7D [ ADC ] ABSIDX
                ADCAbsIndX()

            Case 61 '$3D [ AND ] ABSIDX
                ANDAbsIndX()

            Case 30 '$1E [ ASL ] ABSIDX
                ASLAbsIndX()

            Case 221 '$DD [ CMP ] ABSIDX
                CMPAbsIndX()

            Case 222 '$DE [ DEC ] ABSIDX
                DECAbsIndX()

            Case 93 '$5D [ EOR ] ABSIDX
                EORAbsIndX()

            Case 254 '$FE [ INC ] ABSIDX
                INCAbsIndX()

            Case 189 '$BD [ LDA ] ABSIDX
                LDAAbsIndX()

            Case 188 '$BC [ LDY ] ABSIDX
                LDYAbsIndX()

            Case 94 '$5E [ LSR ] ABSIDX
                LSRAbsIndX()

            Case 29 '$1D [ ORA ] ABSIDX
                ORAAbsIndX()

            Case 62 '$3E [ ROL ] ABSIDX
                ROLAbsIndX()

            Case 126 '$7E [ ROR ] ABSIDX
                RORAbsIndX()

            Case 253 '$FD [ SBC ] ABSIDX
                SBCAbsIndX()

            Case 157 '$9D [ STA ] ABSIDX
                STAAbsIndX()

                ''
                '' Absolute indexed Y instructions 
                ''

            Case 121 '$79 [ ADC ] ABSIDY
                ADCAbsIndY()

            Case 57 '$39 [ AND ] ABSIDY
                ANDAbsIndY()

            Case 217 '$D9 [ CMP ] ABSIDY
                CMPAbsIndY()

            Case 89 '$59 [ EOR ] ABSIDY
                EORAbsIndY()

            Case 185 '$B9 [ LDA ] ABSIDY
                LDAAbsIndY()

            Case 190 '$BE [ LDX ] ABSIDY
                LDXAbsIndY()

            Case 25 '$19 [ ORA ] ABSIDY
                ORAAbsIndY()

            Case 249 '$F9 [ SBC ] ABSIDY
                SBCAbsIndY()

            Case 153 '$99 [ STA ] ABSIDY
                STAAbsIndY()

                '' 
                '' Zero page indexed X instructions 
                ''

            Case 117 '$75 [ ADC ] ZPX
                ADCZPX()

            Case 53 '$35 [ AND ] ZPX
                ANDZPX()

            Case 22 '$16 [ ASL ] ZPX
                ASLZPX()

            Case 213 '$D5 [ CMP ] ZPX
                CMPZPX()

            Case 214 '$D6 [ DEC ] ZPX
                DECZPX()

            Case 85 '$55 [ EOR ] ZPX
                EORZPX()

            Case 246 '$F6 [ INC ] ZPX
                INCZPX()

            Case 181 '$B5 [ LDA ] ZPX
                LDAZPX()

            Case 180 '$B4 [ LDY ] ZPX
                LDYZPX()

            Case 86 '$56 [ LSR ] ZPX
                LSRZPX()

            Case 21 '$15 [ ORA ] ZPX
                ORAZPX()

            Case 54 '$36 [ ROL ] ZPX
                ROLZPX()

            Case 118 '$76 [ ROR ] ZPX
                RORZPX()

            Case 245 '$F5 [ SBC ] ZPX
                SBCZPX()

            Case 149 '$95 [ STA ] ZPX
                STAZPX()

            Case 148 '$94 [ STY ] ZPX
                STYZPX()

                '' 
                '' Pre-indexed indirect (X)
                '' 

            Case 97 '$61 [ ADC ] INDX
                ADCIndxInd()

            Case 33 '$21 [ AND ] INDX
                ANDIndxInd()

            Case 193 '$C1 [ CMP ] INDX
                CMPIndxInd()

            Case 65 '$41 [ EOR ] INDX
                EORIndxInd()

            Case 161 '$A1 [ LDA ] INDX
                LDAIndxInd()

            Case 1 '$01 [ ORA ] INDX
                ORAIndxInd()

            Case 225 '$E1 [ SBC ] INDX
                SBCIndxInd()

            Case 129 '$81 [ STA ] INDX
                STAIndxInd()

                '' 
                '' Post-indexed indirect (Y)
                '' 

            Case 113 '$71 [ ADC ] INDY
                ADCIndIndy()

            Case 49 '$31 [ AND ] INDY
                ANDIndIndx()

            Case 209 '$D1 [ CMP ] INDY
                CMPIndIndx()

            Case 81 '$51 [ EOR ] INDY
                EORIndIndx()

            Case 177 '$B1 [ LDA ] INDY
                LDAIndIndx()

            Case 17 '$11 [ ORA ] INDY
                ORAIndIndx()

            Case 241 '$F1 [ SBC ] INDY
                SBCIndIndY()

            Case 145 '$91 [ STA ] INDY 
                STAIndIndx()

                '' 
                '' Relative instructions 
                '' 

            Case 144 '$90 [ BCC ]
                BCCRel()

            Case 176 '$B0 [ BCS ]
                BCSRel()

            Case 240 '$F0 [ BEQ ]
                BEQRel()

            Case 48 '$30 [ BMI ]
                BMIRel()

            Case 208 '$D0 [ BNE ]
                BNERel()

            Case 16 '$10 [ BPL ]
                BPLRel()

            Case 80 '$50 [ BVC ]
                BVCRel()

            Case 112 '$70 [ BVS ]
                BVSRel()

            Case 10 '$0A [ ASL ]
                ASLAcc()

            Case 74 '$4A [ LSR ]
                LSRAcc()

            Case 42 '$2A [ ROL ]
                ROLAcc()

            Case 106 '$6A [ ROR ]
                RORAcc()

            Case Else
                IllegalInstruction()
        End Select

        If m_bKeepRunning Then      ' Breakpoint not hit?
            If bPrgRunning Then
                m_bKeepRunning = Not (EvaluateBreakpoints())
                If m_bKeepRunning = False Then
                    m_eHaltReason = Constants.DBGHaltReason.Breakpoint
                End If
            End If
        End If

        ConvertRegisters()

        ExecuteInstruction = m_bKeepRunning
    End Function

    Private Sub IllegalInstruction()
        m_bKeepRunning = False      ' Will stop
        m_eHaltReason = Constants.DBGHaltReason.IllegalInstruction
    End Sub

    Public Sub LoadDebugInfo(ByVal szFilename As String)
        Dim szNodeName As String = ""

        Dim bEnabled As Boolean = False
        Dim nSource As Integer = 0
        Dim nType As Integer = 0
        Dim nValueLiteral As Integer = 0
        Dim textReader As XmlTextReader = Nothing

        Try
            If IO.File.Exists(szFilename) = False Then Return

            m_cBreakPoints.Clear()
            m_lWatchList.Clear()

            textReader = New XmlTextReader(szFilename)
            textReader.XmlResolver = Nothing

            While textReader.Read()
                ' Read until end of file
                szNodeName = textReader.Name

                Select Case szNodeName
                    Case "Address"

                    Case "Enabled"
                        bEnabled = textReader.ReadInnerXml

                    Case "Source"
                        nSource = textReader.ReadInnerXml

                    Case "Type"
                        nType = textReader.ReadInnerXml

                    Case "Value"
                        nValueLiteral = textReader.ReadInnerXml

                    Case "SourceValue"
                        Dim cP As New cBreakpoint
                        cP.bEnabled = bEnabled
                        cP.eSource = nSource
                        cP.eType = nType
                        cP.nValue = nValueLiteral
                        cP.nSourceVal = textReader.ReadInnerXml
                        m_cBreakPoints.Add(cP)
                End Select
            End While

            textReader.Close()
        Catch ex As Exception
            If textReader IsNot Nothing Then textReader.Close()
            Return
        End Try
    End Sub

    Public Sub SaveDebugInfo(ByVal szFilename As String)
        Dim xmlOut As XmlTextWriter

        If szFilename = "" Then
            Return
        End If

        Try
            xmlOut = New XmlTextWriter(szFilename, System.Text.Encoding.UTF8)

            xmlOut.Formatting = Formatting.Indented
            xmlOut.Indentation = 4


            xmlOut.WriteStartDocument(True)        ' Write XML header.

            xmlOut.WriteComment(" DO NOT EDIT THIS FILE! ")
            xmlOut.WriteComment(" CBM prg Studio debug information ")
            xmlOut.WriteComment(" Application version : " & My.Settings.cfgAppVersion & " ")

            xmlOut.WriteStartElement("Debug")

            '
            ' Watches
            '
            xmlOut.WriteStartElement("WatchList")

            Dim Info As WatchInfo

            For Each Info In m_lWatchList
                xmlOut.WriteStartElement("Address")
                xmlOut.WriteString(Info.m_nAddress)
                xmlOut.WriteEndElement()
            Next

            xmlOut.WriteEndElement()


            '
            ' Breakpoints
            '
            xmlOut.WriteStartElement("Breakpoints")

            Dim Point As cBreakpoint

            For Each Point In m_cBreakPoints
                ' Limit to persistent (Editor added) breakpoints ONLY
                If Point.bOneShot = False Then
                    xmlOut.WriteStartElement("Breakpoint")

                    xmlOut.WriteStartElement("Enabled")
                    xmlOut.WriteString(Point.bEnabled)
                    xmlOut.WriteEndElement()

                    xmlOut.WriteStartElement("Source")
                    xmlOut.WriteString(Point.eSource)
                    xmlOut.WriteEndElement()

                    xmlOut.WriteStartElement("Type")
                    xmlOut.WriteString(Point.eType)
                    xmlOut.WriteEndElement()

                    xmlOut.WriteStartElement("Value")
                    xmlOut.WriteString(Point.nValue)
                    xmlOut.WriteEndElement()

                    xmlOut.WriteStartElement("SourceValue")
                    xmlOut.WriteString(Point.nSourceVal)
                    xmlOut.WriteEndElement()

                    xmlOut.WriteEndElement()
                End If
            Next

            xmlOut.WriteEndElement()

            xmlOut.WriteEndElement()        ' Debug

            xmlOut.WriteEndDocument()       ' end document
            xmlOut.Close()
        Catch ex As Exception
            Return
        End Try
    End Sub

End Class
