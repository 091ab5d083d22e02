Imports System.IO
Imports System.Xml

Partial Public Class c65816CPU


    Public Function ExecuteInstruction(ByVal bPrgRunning As Boolean) As Boolean

        Try

            m_bKeepRunning = bPrgRunning
            m_PreviousPCReg = m_PCReg
            m_eHaltReason = Constants.DBGHaltReason.None 'reset halt reason
            'Evaluate breakpoints only when not stepping
            If m_bKeepRunning Then
                If bPrgRunning Then
                    m_bKeepRunning = True
                    If m_bKeepRunning = False Then m_eHaltReason = Constants.DBGHaltReason.Breakpoint 'indicate breakpoint reason
                End If
            End If
            m_bPageBoundaryCrossed = False

            Select Case m_byBuffer(m_PCReg)
                Case &H69 : ADCImm() 'ADC  : ADC #$nn    
                Case &H29 : ANDImm() 'AND  : AND #$nn    
                Case &HC9 : CMPImm() 'CMP  : CMP #$nn    
                Case &HE0 : CPXImm() 'CPX  : CPX #$nn    
                Case &HC0 : CPYImm() 'CPY  : CPY #$nn    
                Case &H49 : EORImm() 'EOR  : EOR #$nn    
                Case &HA9 : LDAImm() 'LDA  : LDA #$nn    
                Case &HA2 : LDXImm() 'LDX  : LDX #$nn    
                Case &HA0 : LDYImm() 'LDY  : LDY #$nn    
                Case &H9 : ORAImm() 'ORA  : ORA #$nn    
                Case &HE9 : SBCImm() 'SBC  : SBC #$nn    

                Case &H6D : ADCAbs() 'ADC  : ADC aaaa    
                Case &H2D : ANDAbs() 'AND  : AND aaaa    
                Case &HE : ASLAbs() 'ASL  : ASL aaaa    
                Case &H2C : BITAbs() 'BIT  : BIT aaaa    
                Case &HCD : CMPAbs() 'CMP  : CMP aaaa    
                Case &HEC : CPXAbs() 'CPX  : CPX aaaa    
                Case &HCC : CPYAbs() 'CPY  : CPY aaaa    
                Case &HCE : DECAbs() 'DEC  : DEC aaaa    
                Case &H4D : EORAbs() 'EOR  : EOR aaaa    
                Case &HEE : INCAbs() 'INC  : INC aaaa    
                Case &H4C : JMPAbs() 'JMP  : JMP aaaa    
                Case &H20 : JSRAbs() 'JSR  : JSR aaaa    
                Case &HAD : LDAAbs() 'LDA  : LDA aaaa    
                Case &HAE : LDXAbs() 'LDX  : LDX aaaa    
                Case &HAC : LDYAbs() 'LDY  : LDY aaaa    
                Case &H4E : LSRAbs() 'LSR  : LSR aaaa    
                Case &HD : ORAAbs() 'ORA  : ORA aaaa    
                Case &H2E : ROLAbs() 'ROL  : ROL aaaa    
                Case &H6E : RORAbs() 'ROR  : ROR aaaa    
                Case &HED : SBCAbs() 'SBC  : SBC aaaa    
                Case &H8D : STAAbs() 'STA  : STA aaaa    
                Case &H8E : STXAbs() 'STX  : STX aaaa    
                Case &H8C : STYAbs() 'STY  : STY aaaa    

                Case &HB6 : LDXZPY() 'LDX  : LDX zp,Y     
                Case &H96 : STXZPY() 'STX  : STX zp,Y     

                Case &H65 : ADCZeroPage() 'ADC  : ADC zp   
                Case &H25 : ANDZeroPage() 'AND  : AND zp   
                Case &H6 : ASLZeroPage() 'ASL  : ASL zp   
                Case &H24 : BITZeroPage() 'BIT  : BIT zp   
                Case &HC5 : CMPZeroPage() 'CMP  : CMP zp   
                Case &HE4 : CPXZeroPage() 'CPX  : CPX zp   
                Case &HC4 : CPYZeroPage() 'CPY  : CPY zp   
                Case &HC6 : DECZeroPage() 'DEC  : DEC zp   
                Case &H45 : EORZeroPage() 'EOR  : EOR zp   
                Case &HE6 : INCZeroPage() 'INC  : INC zp   
                Case &HA5 : LDAZeroPage() 'LDA  : LDA zp   
                Case &HA6 : LDXZeroPage() 'LDX  : LDX zp   
                Case &HA4 : LDYZeroPage() 'LDY  : LDY zp   
                Case &H46 : LSRZeroPage() 'LSR  : LSR zp   
                Case &H5 : ORAZeroPage() 'ORA  : ORA zp   
                Case &H26 : ROLZeroPage() 'ROL  : ROL zp   
                Case &H66 : RORZeroPage() 'ROR  : ROR zp   
                Case &HE5 : SBCZeroPage() 'SBC  : SBC zp   
                Case &H85 : STAZeroPage() 'STA  : STA zp   
                Case &H86 : STXZeroPage() 'STX  : STX zp   
                Case &H84 : STYZeroPage() 'STY  : STY zp   

                Case &H0 : BRKImp(False) 'BRK  : BRK      
                Case &H18 : CLCImp() 'CLC  : CLC      
                Case &HD8 : CLDImp() 'CLD  : CLD      
                Case &H58 : CLIImp() 'CLI  : CLI      
                Case &HB8 : CLVImp() 'CLV  : CLV      
                Case &HCA : DEXImp() 'DEX  : DEX      
                Case &H88 : DEYImp() 'DEY  : DEY      
                Case &HE8 : INXImp() 'INX  : INX      
                Case &HC8 : INYImp() 'INY  : INY      
                Case &HEA : NOPImp() 'NOP  : NOP      
                Case &H48 : PHAImp() 'PHA  : PHA      
                Case &H8 : PHPImp() 'PHP  : PHP      
                Case &H68 : PLAImp() 'PLA  : PLA      
                Case &H28 : PLPImp() 'PLP  : PLP      
                Case &H40 : RTIImp() 'RTI  : RTI      
                Case &H60 : RTSImp() 'RTS  : RTS      
                Case &H38 : SECImp() 'SEC  : SEC      
                Case &HF8 : SEDImp() 'SED  : SED      
                Case &H78 : SEIImp() 'SEI  : SEI      
                Case &HAA : TAXImp() 'TAX  : TAX      
                Case &HA8 : TAYImp() 'TAY  : TAY      
                Case &HBA : TSXImp() 'TSX  : TSX      
                Case &H8A : TXAImp() 'TXA  : TXA      
                Case &H9A : TXSImp() 'TXS  : TXS      
                Case &H98 : TYAImp() 'TYA  : TYA      

                Case &H6C : JMPIndAbs() 'JMP  : JMP ($aaaa)   
                Case &H7D : ADCAbsIndX() 'ADC  : ADC $nnnn,X  
                Case &H3D : ANDAbsIndX() 'AND  : AND $nnnn,X  
                Case &H1E : ASLAbsIndX() 'ASL  : ASL $nnnn,X  
                Case &HDD : CMPAbsIndX() 'CMP  : CMP $nnnn,X  
                Case &HDE : DECAbsIndX() 'DEC  : DEC $nnnn,X  
                Case &H5D : EORAbsIndX() 'EOR  : EOR $nnnn,X  
                Case &HFE : INCAbsIndX() 'INC  : INC $nnnn,X  
                Case &HBD : LDAAbsIndX() 'LDA  : LDA $nnnn,X  
                Case &HBC : LDYAbsIndX() 'LDY  : LDY $nnnn,X  
                Case &H5E : LSRAbsIndX() 'LSR  : LSR $nnnn,X  
                Case &H1D : ORAAbsIndX() 'ORA  : ORA $nnnn,X  
                Case &H3E : ROLAbsIndX() 'ROL  : ROL $nnnn,X  
                Case &H7E : RORAbsIndX() 'ROR  : ROR $nnnn,X  
                Case &HFD : SBCAbsIndX() 'SBC  : SBC $nnnn,X  
                Case &H9D : STAAbsIndX() 'STA  : STA $nnnn,X  

                Case &H79 : ADCAbsIndY() 'ADC  : ADC $nnnn,Y  
                Case &H39 : ANDAbsIndY() 'AND  : AND $nnnn,Y  
                Case &HD9 : CMPAbsIndY() 'CMP  : CMP $nnnn,Y  
                Case &H59 : EORAbsIndY() 'EOR  : EOR $nnnn,Y  
                Case &HB9 : LDAAbsIndY() 'LDA  : LDA $nnnn,Y  
                Case &HBE : LDXAbsIndY() 'LDX  : LDX $nnnn,Y  
                Case &H19 : ORAAbsIndY() 'ORA  : ORA $nnnn,Y  
                Case &HF9 : SBCAbsIndY() 'SBC  : SBC $nnnn,Y  
                Case &H99 : STAAbsIndY() 'STA  : STA $nnnn,Y  


                Case &H75 : ADCZPX() 'ADC  : ADC $nn,X  
                Case &H35 : ANDZPX() 'AND  : AND $nn,X  
                Case &H16 : ASLZPX() 'ASL  : ASL $nn,X  
                Case &HD5 : CMPZPX() 'CMP  : CMP $nn,X  
                Case &HD6 : DECZPX() 'DEC  : DEC $nn,X  
                Case &H55 : EORZPX() 'EOR  : EOR $nn,X  
                Case &HF6 : INCZPX() 'INC  : INC $nn,X  
                Case &HB5 : LDAZPX() 'LDA  : LDA $nn,X  
                Case &HB4 : LDYZPX() 'LDY  : LDY $nn,X  
                Case &H56 : LSRZPX() 'LSR  : LSR $nn,X  
                Case &H15 : ORAZPX() 'ORA  : ORA $nn,X  
                Case &H36 : ROLZPX() 'ROL  : ROL $nn,X  
                Case &H76 : RORZPX() 'ROR  : ROR $nn,X  
                Case &HF5 : SBCZPX() 'SBC  : SBC $nn,X  
                Case &H95 : STAZPX() 'STA  : STA $nn,X  
                Case &H94 : STYZPX() 'STY  : STY $nn,X  

                Case &H61 : ADCIndxInd() 'ADC  : ADC ($nn,X)  
                Case &H21 : ANDIndxInd() 'AND  : AND ($nn,X)  
                Case &HC1 : CMPIndxInd() 'CMP  : CMP ($nn,X)  
                Case &H41 : EORIndxInd() 'EOR  : EOR ($nn,X)  
                Case &HA1 : LDAIndxInd() 'LDA  : LDA ($nn,X)  
                Case &H1 : ORAIndxInd() 'ORA  : ORA ($nn,X)  
                Case &HE1 : SBCIndxInd() 'SBC  : SBC ($nn,X)  
                Case &H81 : STAIndxInd() 'STA  : STA ($nn,X)  

                Case &H71 : ADCIndIndy() 'ADC  : ADC ($nn),Y 
                Case &H31 : ANDIndIndx() 'AND  : AND ($nn),Y 
                Case &HD1 : CMPIndIndx() 'CMP  : CMP ($nn),Y 
                Case &H51 : EORIndIndx() 'EOR  : EOR ($nn),Y 
                Case &HB1 : LDAIndIndx() 'LDA  : LDA ($nn),Y 
                Case &H11 : ORAIndIndx() 'ORA  : ORA ($nn),Y 
                Case &HF1 : SBCIndIndy() 'SBC  : SBC ($nn),Y 
                Case &H91 : STAIndIndx() 'STA  : STA ($nn),Y 

                Case &H90 : BCCRel() 'BCC  : BCC *+nn `
                Case &HB0 : BCSRel() 'BCS  : BCS *+nn `
                Case &HF0 : BEQRel() 'BEQ  : BEQ *+nn `
                Case &H30 : BMIRel() 'BMI  : BMI *+nn `
                Case &HD0 : BNERel() 'BNE  : BNE *+nn `
                Case &H10 : BPLRel() 'BPL  : BPL *+nn `
                Case &H50 : BVCRel() 'BVC  : BVC *+nn `
                Case &H70 : BVSRel() 'BVS  : BVS *+nn `

                Case &HA : ASLAcc() 'ASL  : ASL A     
                Case &H4A : LSRAcc() 'LSR  : LSR A     
                Case &H2A : ROLAcc() 'ROL  : ROL A     
                Case &H6A : RORAcc() 'ROR  : ROR A     

                Case &H2 : COPImplied() 'COP
                Case &H3 : ORAStackRelative() 'ORA
                Case &H4 : TSBDirectPage() 'TSB
                Case &H7 : ORADirectPageIndirectLong() 'ORA
                Case &HB : PHDImplied() 'PHD
                Case &HC : TSBAbsolute() 'TSB
                Case &HF : ORAAbsoluteLong() 'ORA
                Case &H12 : ORADirectPageIndirect() 'ORA
                Case &H13 : ORAStackRelativeIndIndexY() 'ORA
                Case &H14 : TRBDirectPage() 'TRB
                Case &H17 : ORADirectPageIndirectLongIndexedY() 'ORA
                Case &H1A : INCAccumulator() 'INC
                Case &H1B : TCSImplied() 'TCS
                Case &H1C : TRBAbsolute() 'TRB
                Case &H1F : ORAAbsoluteLongIndexedX() 'ORA
                Case &H22 : JSRAbsoluteLong() 'JSR
                Case &H23 : ANDStackRelative() 'AND
                Case &H27 : ANDDirectPageIndirectLong() 'AND
                Case &H2B : PLDImplied() 'PLD
                Case &H2F : ANDAbsoluteLong() 'AND
                Case &H32 : ANDDirectPageIndirect() 'AND
                Case &H33 : ANDStackRelativeIndIndexY() 'AND
                Case &H34 : BITZeroPageX() 'BIT
                Case &H37 : ANDDirectPageIndirectLongIndexedY() 'AND
                Case &H3A : DECAccumulator() 'DEC
                Case &H3B : TSCImplied() 'TSC
                Case &H3C : BITAbsoluteX() 'BIT
                Case &H3F : ANDAbsoluteLongIndexedX() 'AND
                Case &H42 : WDMImplied() 'WDM
                Case &H43 : EORStackRelative() 'EOR
                Case &H44 : MVPBlockMove() 'MVP
                Case &H47 : EORDirectPageIndirectLong() 'EOR
                Case &H4B : PHKImplied() 'PHK
                Case &H4F : EORAbsoluteLong() 'EOR
                Case &H52 : EORDirectPageIndirect() 'EOR
                Case &H53 : EORStackRelativeIndIndexY() 'EOR
                Case &H54 : MVNBlockMove() 'MVN
                Case &H57 : EORDirectPageIndirectLongIndexedY() 'EOR
                Case &H5A : PHYImplied() 'PHY
                Case &H5B : TCDImplied() 'TCD
                Case &H5C : JMPAbsoluteLong() 'JMP
                Case &H5F : EORAbsoluteLongIndexedX() 'EOR
                Case &H62 : PERAbsolute() 'PER
                Case &H63 : ADCStackRelative() 'ADC
                Case &H64 : STZDirectPage() 'STZ
                Case &H67 : ADCDirectPageIndirectLong() 'ADC
                Case &H6B : RTLImplied() 'RTL
                Case &H6F : ADCAbsoluteLong() 'ADC
                Case &H72 : ADCDirectPageIndirect() 'ADC
                Case &H73 : ADCStackRelativeIndIndexY() 'ADC
                Case &H74 : STZZeroPageX() 'STZ
                Case &H77 : ADCDirectPageIndirectLongIndexedY() 'ADC
                Case &H7A : PLYImplied() 'PLY
                Case &H7B : TDCImplied() 'TDC
                Case &H7C : JMPIndirectX() 'JMP
                Case &H7F : ADCAbsoluteLongIndexedX() 'ADC
                Case &H80 : BRARelative() 'BRA
                Case &H82 : BRLProgramCounterRelativeLong() 'BRL
                Case &H83 : STAStackRelative() 'STA
                Case &H87 : STADirectPageIndirectLong() 'STA
                Case &H89 : BITImmediate() 'BIT
                Case &H8B : PHBImplied() 'PHB
                Case &H8F : STAAbsoluteLong() 'STA
                Case &H92 : STADirectPageIndirect() 'STA
                Case &H93 : STAStackRelativeIndIndexY() 'STA
                Case &H97 : STADirectPageIndirectLongIndexedY() 'STA
                Case &H9B : TXYImplied() 'TXY
                Case &H9C : STZAbsolute() 'STZ
                Case &H9E : STZAbsoluteX() 'STZ
                Case &H9F : STAAbsoluteLongIndexedX() 'STA
                Case &HA3 : LDAStackRelative() 'LDA
                Case &HA7 : LDADirectPageIndirectLong() 'LDA
                Case &HAB : PLBImplied() 'PLB
                Case &HAF : LDAAbsoluteLong() 'LDA
                Case &HB2 : LDADirectPageIndirect() 'LDA
                Case &HB3 : LDAStackRelativeIndIndexY() 'LDA
                Case &HB7 : LDADirectPageIndirectLongIndexedY() 'LDA
                Case &HBB : TYXImplied() 'TYX
                Case &HBF : LDAAbsoluteLongIndexedX() 'LDA
                Case &HC2 : REPImmediate() 'REP
                Case &HC3 : CMPStackRelative() 'CMP
                Case &HC7 : CMPDirectPageIndirectLong() 'CMP
                Case &HCB : WAIImplied() 'WAI
                Case &HCF : CMPAbsoluteLong() 'CMP
                Case &HD2 : CMPDirectPageIndirect() 'CMP
                Case &HD3 : CMPStackRelativeIndIndexY() 'CMP
                Case &HD4 : PEIDirectPageIndirect() 'PEI
                Case &HD7 : CMPDirectPageIndirectLongIndexedY() 'CMP
                Case &HDA : PHXImplied() 'PHX
                Case &HDB : STPImplied() 'STP
                Case &HDC : JMPAbsoluteIndirectLong() 'JMP
                Case &HDF : CMPAbsoluteLongIndexedX() 'CMP
                Case &HE2 : SEPImmediate() 'SEP
                Case &HE3 : SBCStackRelative() 'SBC
                Case &HE7 : SBCDirectPageIndirectLong() 'SBC
                Case &HEB : XBAImplied() 'XBA
                Case &HEF : SBCAbsoluteLong() 'SBC
                Case &HF2 : SBCDirectPageIndirect() 'SBC
                Case &HF3 : SBCStackRelativeIndIndexY() 'SBC
                Case &HF4 : PEAAbsolute() 'PEA
                Case &HF7 : SBCDirectPageIndirectLongIndexedY() 'SBC
                Case &HFA : PLXImplied() 'PLX
                Case &HFB : XCEImplied() 'XCE
                Case &HFC : JSRIndirectX() 'JSR
                Case &HFF : SBCAbsoluteLongIndexedX() 'SBC

                Case Else
                    IllegalInstruction()
            End Select

            'Evaluate breakpoints only when not stepping
            If m_bKeepRunning Then
                If bPrgRunning Then
                    m_bKeepRunning = Not EvaluateBreakpoints()
                    If m_bKeepRunning = False Then m_eHaltReason = Constants.DBGHaltReason.Breakpoint 'indicate breakpoint reason
                End If
            End If

            Return m_bKeepRunning

        Catch ex As Exception
            MessageBox.Show(ShowRegisters() & vbNewLine & ex.ToString)
        End Try

    End Function

    Private Sub IllegalInstruction()
        m_bKeepRunning = False
        m_eHaltReason = Constants.DBGHaltReason.IllegalInstruction
    End Sub

    Public Sub LoadDebugInfo(ByVal szFilename As String)
        Dim szXMLCurrentNodeName As String = ""
        Dim bEnabled As Boolean = False
        Dim nSource As Integer = 0
        Dim nType As Integer = 0
        Dim nValue As Integer = 0
        Dim oXMLTextReader As XmlTextReader = Nothing

        Try

            If File.Exists(szFilename) = False Then Return

            'Clear debug info before loading
            m_cBreakPoints.Clear()
            m_cWatchList.Clear()

            oXMLTextReader = New XmlTextReader(szFilename)

            Do While oXMLTextReader.Read()
                szXMLCurrentNodeName = oXMLTextReader.Name
                Select Case szXMLCurrentNodeName
                    Case "Address"
                        m_cWatchList.Add(oXMLTextReader.ReadInnerXml)
                    Case "Enabled"
                        bEnabled = oXMLTextReader.ReadInnerXml
                    Case "Source"
                        nSource = oXMLTextReader.ReadInnerXml
                    Case "Type"
                        nType = oXMLTextReader.ReadInnerXml
                    Case "Value"
                        nValue = oXMLTextReader.ReadInnerXml
                    Case "SourceValue"
                        Dim co As New cBreakpoint
                        ' Create New breakpoint
                        co.bEnabled = bEnabled
                        co.eSource = nSource
                        co.eType = nType
                        co.nValue = nValue
                        co.nSourceVal = oXMLTextReader.ReadInnerXml
                        m_cBreakPoints.Add(co)
                End Select
            Loop

            oXMLTextReader.Close()

        Catch ex As Exception

        Finally
            If oXMLTextReader IsNot Nothing Then oXMLTextReader.Close()
        End Try

    End Sub


    Public Sub SaveDebugInfo(ByVal szFilename As String)
        Dim oXMLTextWriter As XmlTextWriter

        If szFilename = "" Then Exit Sub

        Try
            oXMLTextWriter = New XmlTextWriter(szFilename, System.Text.Encoding.UTF8)                       'Set up the XMLTextWriter to the current path
            oXMLTextWriter.Formatting = Formatting.Indented                                                 'Make it indent
            oXMLTextWriter.Indentation = 4
            oXMLTextWriter.WriteStartDocument(True)

            oXMLTextWriter.WriteComment(" DO NOT EDIT THIS FILE! ")
            oXMLTextWriter.WriteComment(" CBM prg Studio debug information ")
            oXMLTextWriter.WriteComment(" Application version : " & My.Settings.cfgAppVersion & " ")

            oXMLTextWriter.WriteStartElement("Debug")
            ' Write Watch list
            oXMLTextWriter.WriteStartElement("WatchList")
            For Each nAddress As Integer In m_cWatchList
                oXMLTextWriter.WriteStartElement("Address")
                oXMLTextWriter.WriteString(nAddress)
                oXMLTextWriter.WriteEndElement()
            Next
            oXMLTextWriter.WriteEndElement()

            ' Write breakpoints
            oXMLTextWriter.WriteStartElement("Breakpoints")

            For Each oBrk As cBreakpoint In m_cBreakPoints
                If oBrk.bOneShot = False Then
                    oXMLTextWriter.WriteStartElement("Breakpoint")
                    oXMLTextWriter.WriteStartElement("Enabled")
                    oXMLTextWriter.WriteString(oBrk.bEnabled)
                    oXMLTextWriter.WriteEndElement()
                    oXMLTextWriter.WriteStartElement("Source")
                    oXMLTextWriter.WriteString(oBrk.eSource)
                    oXMLTextWriter.WriteEndElement()
                    oXMLTextWriter.WriteStartElement("Type")
                    oXMLTextWriter.WriteString(oBrk.eType)
                    oXMLTextWriter.WriteEndElement()
                    oXMLTextWriter.WriteStartElement("Value")
                    oXMLTextWriter.WriteString(oBrk.nValue)
                    oXMLTextWriter.WriteEndElement()
                    oXMLTextWriter.WriteStartElement("SourceValue")
                    oXMLTextWriter.WriteString(oBrk.nSourceVal)
                    oXMLTextWriter.WriteEndElement()
                    oXMLTextWriter.WriteEndElement()
                End If
            Next

            oXMLTextWriter.WriteEndElement()

            oXMLTextWriter.WriteEndElement()

            oXMLTextWriter.WriteEndDocument()

            oXMLTextWriter.Close()

        Catch ex As Exception

        End Try

    End Sub


    Private Function LoadDebugProgram(ByVal szFileName As String) As Integer
        Dim nStartAddress As Integer = -1
        Dim nDebuggerStartAddress As Integer = -1
        Dim oXMLTextReader As XmlTextReader = Nothing
        Dim szCurrentName As String = ""
        Dim byBinary() As Byte = New Byte(0) {}
        Dim szLabelName As String = ""
        Dim nLabelVal As Integer
        Dim nTransAddy As Integer
        Dim nTransType As Integer
        Dim nTransStatus As Integer

        Try

            oXMLTextReader = New XmlTextReader(szFileName)
            oXMLTextReader.WhitespaceHandling = WhitespaceHandling.None
            ' Clear break point list
            m_cBreakPoints = New Collection
            ' Clear label list
            m_cLabels = New Collection
            ' Clear transactions list
            m_cTransitions = New List(Of cLongAITrans)
            ' Loop Thru debug file
            Do While oXMLTextReader.Read()

                szCurrentName = oXMLTextReader.Name

                Select Case szCurrentName
                    Case "StartAddress"
                        nStartAddress = Convert.ToInt32(oXMLTextReader.ReadString)
                        If My.Settings.cfgLONGION Then
                            m_cTransitions.Insert(0, New cLongAITrans(nStartAddress, LongAITransType.TypeLONGI, LongAITransStatus.longAION))
                        Else
                            m_cTransitions.Insert(0, New cLongAITrans(nStartAddress, LongAITransType.TypeLONGI, LongAITransStatus.longAIOFF))
                        End If
                        If My.Settings.cfgLONGAON Then
                            m_cTransitions.Insert(0, New cLongAITrans(nStartAddress, LongAITransType.TypeLONGA, LongAITransStatus.longAION))
                        Else
                            m_cTransitions.Insert(0, New cLongAITrans(nStartAddress, LongAITransType.TypeLONGA, LongAITransStatus.longAIOFF))
                        End If

                    Case "Binary"
                        byBinary = Convert.FromBase64String(oXMLTextReader.ReadString)

                    Case "BreakpointLine"

                    Case "DebuggerStartAddress"
                        nDebuggerStartAddress = Convert.ToInt32(oXMLTextReader.ReadString)

                    Case "BreakpointDetails"
                        Dim szBreakpoint As String = oXMLTextReader.ReadString
                        Dim cNewBreakPoint As New cBreakpoint
                        cNewBreakPoint.Decode(szBreakpoint)
                        m_cBreakPoints.Add(cNewBreakPoint)

                    Case "LabelText"
                        szLabelName = oXMLTextReader.ReadString

                    Case "LabelValue"
                        nLabelVal = Convert.ToInt32(oXMLTextReader.ReadString)
                        Dim cNewLabel As New cLabel(szLabelName, nLabelVal, "~!~GLOBAL~!~", "filescope", 0, False)
                        m_cLabels.Add(cNewLabel)

                    Case "TransAddress"
                        nTransAddy = Convert.ToInt32(oXMLTextReader.ReadString)

                    Case "TransType"
                        nTransType = Convert.ToInt32(oXMLTextReader.ReadString)

                    Case "TransState"
                        nTransStatus = Convert.ToInt32(oXMLTextReader.ReadString)
                        If nStartAddress <> nTransAddy Then
                            m_cTransitions.Add(New cLongAITrans(nTransAddy, nTransType, nTransStatus))
                        End If

                End Select

            Loop

            For i As Integer = 0 To byBinary.Count - 1
                m_byBuffer(nStartAddress + i) = byBinary(i)
            Next

            If nDebuggerStartAddress <> -1 Then m_PCReg = nDebuggerStartAddress Else m_PCReg = nStartAddress

        Catch ex As Exception
            Trace.WriteLine("Exception " & ex.ToString)
        Finally
            If oXMLTextReader IsNot Nothing Then oXMLTextReader.Close()
        End Try

        Return nStartAddress

    End Function


    Public Function LoadProgram(ByRef szFileName As String, Optional bShowProgram As Boolean = True) As Integer
        Dim nByteLo As Integer
        Dim nByteHi As Integer
        Dim bKeepGoing As Boolean
        Dim nStartAddress As Integer
        Dim nKeepAddress As Integer
        Dim nStartAddressBeforeLoad As Integer = -1

        If szFileName.EndsWith(".dbg", True, Nothing) Then Return LoadDebugProgram(szFileName)

        If szFileName = "" Then
            Dim dlgOpen As New Windows.Forms.OpenFileDialog
            dlgOpen.InitialDirectory = frmMain.m_project.Location
            dlgOpen.Filter = "Program files (*.prg)|*.prg|All Files (*.*)|*.*"
            If dlgOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
                szFileName = dlgOpen.FileName
            Else
                Return -1
            End If
        End If

        Dim oStreamer As New FileStream(szFileName, FileMode.Open, FileAccess.Read)
        Dim oBinReader As New BinaryReader(oStreamer)
        bKeepGoing = True

        nKeepAddress = m_PCReg
        nStartAddress = 0

        Try

            If bShowProgram Then
                nByteLo = oBinReader.ReadByte()
                nByteHi = oBinReader.ReadByte()
                m_PCReg = nByteLo + 256 * nByteHi
                nStartAddressBeforeLoad = m_PCReg

            Else
                nKeepAddress = m_PCReg
                nByteLo = oBinReader.ReadByte()
                nByteHi = oBinReader.ReadByte()
                m_PCReg = nByteLo + 256 * nByteHi
            End If

            nStartAddress = m_PCReg

            While bKeepGoing

                m_byBuffer(m_PCReg) = oBinReader.ReadByte
                m_PCReg += 1

            End While
        Catch ex As Exception
            bKeepGoing = False

            If bShowProgram = False Then
                m_PCReg = nKeepAddress
            Else
                m_PCReg = nStartAddressBeforeLoad
            End If
            nStartAddressBeforeLoad = m_PCReg

        End Try

        oBinReader.Close()
        oStreamer.Close()

        m_bGotText = False
        Return nStartAddress

    End Function


End Class
