' Loads program images into the emulated memory array m_byBuffer and implements the 6502-family
' instruction handlers for immediate and absolute addressing. The loaders take either an XML debug
' file, which also rebuilds breakpoints, labels and watches, or a raw file that is copied byte by
' byte until reading fails. A raw file's start address comes from its two-byte little-endian
' header or from the caller. Each instruction handler follows one contract on shared state: with
' m_bGetEffectiveAddress set it only fills m_szEffectiveAddress and leaves PC untouched. With
' m_bExecute clear it records zero cycles and only steps PC past the instruction. Otherwise it
' performs the operation, updates registers and flags, and stores the cycle count in
' m_nLastInstructionCycles.
Imports System.IO
Partial Public Class c6510CPU

    ''' <summary>
    ''' Reads an XML debug file element by element. It replaces the breakpoint and label
    ''' collections, appends watches to m_lWatchList, copies the Base64 binary into memory at
    ''' StartAddress and sets PC. It returns the address PC was set to, or -1 if any step throws.
    ''' </summary>
    Private Function LoadDebugProgram(ByVal szFileName As String) As Integer
        ' Both addresses start at -1 so that the code after the loop can tell whether each element
        ' was present.
        Dim nStart As Integer = -1
        Dim nDebugStart As Integer = -1
        Dim xmlTRL As Xml.XmlTextReader = Nothing
        Try
            Dim byBuffer(0) As Byte
            Dim szLastLabelText As String = ""
            Dim nLastLabelValue As Integer
            Dim nLastWatchValue As Integer = 0
            Dim szLastWatchLabel As String = ""
            ' Invalid watches are gathered by label so that one warning lists all of them after
            ' parsing, rather than one message per entry.
            Dim lstAddressErrors As New List(Of String)
            Dim szAddressErrors As String = ""
            Dim wiNew As WatchInfo

            xmlTRL = New Xml.XmlTextReader(szFileName)
            xmlTRL.WhitespaceHandling = Xml.WhitespaceHandling.None
            xmlTRL.XmlResolver = Nothing
            ' The breakpoint and label collections are rebuilt from scratch on every debug load.
            ' The watch list is not cleared here, so watches from earlier loads remain.
            m_cBreakPoints = New Collection
            m_cLabels = New Collection
            While xmlTRL.Read
                'The lines below should contain any elements we want to
                'decode
                Select Case xmlTRL.Name
                    Case "StartAddress"
                        nStart = Convert.ToInt32(xmlTRL.ReadString())
                    Case "Binary"
                        byBuffer = Convert.FromBase64String(xmlTRL.ReadString())
                    Case "BreakpointLine"
                        'Obsolete
                    Case "DebuggerStartAddress"
                        nDebugStart = Convert.ToInt32(xmlTRL.ReadString())
                    Case "BreakpointDetails"
                        Dim szBPInfo As String
                        Dim bp As cBreakpoint

                        szBPInfo = xmlTRL.ReadString()
                        bp = New cBreakpoint
                        bp.Decode(szBPInfo)
                        ' A PC-equals-zero breakpoint is discarded while loading, so it never
                        ' enters m_cBreakPoints.
                        If bp.eSource = cBreakpoint.BreakPointSource.BPPC And
                            bp.eType = cBreakpoint.BreakPointType.EqualTo And
                            bp.nValue = 0 Then
                            'Do not read these items (effectively ignore them)
                        Else
                            m_cBreakPoints.Add(bp)
                        End If
                    Case "LabelText"
                        szLastLabelText = xmlTRL.ReadString()
                    Case "LabelValue"
                        ' A label is created only when its value arrives, using whatever LabelText
                        ' was read last, so a value without preceding text reuses the previous
                        ' name.
                        nLastLabelValue = Convert.ToInt32(xmlTRL.ReadString)
                        Dim lLastLabel As New cLabel(szLastLabelText, nLastLabelValue, "~!~GLOBAL~!~", "filescope", 0, False)
                        m_cLabels.Add(lLastLabel)
                    Case "Watch"
                        ' A Watch element only starts a pending WatchInfo. Its label and comment
                        ' are filled in by the following elements.
                        nLastWatchValue = Convert.ToInt32(xmlTRL.ReadString)
                        wiNew = New WatchInfo(nLastWatchValue, "", "")
                        'Only add items if they have valid values ( 0 - &hFFFF )
                    Case "WatchLabel"
                        szLastWatchLabel = xmlTRL.ReadString()
                        wiNew.m_szVarLab = szLastWatchLabel
                    Case "WatchComment"
                        ' WatchComment is the last element of a watch, so the address range check
                        ' and the decision to add or reject happen here. For example, 70000
                        ' exceeds 65535 and is reported by its label instead.
                        wiNew.m_szComment = xmlTRL.ReadString().Trim
                        If (wiNew.m_nAddress < 0 Or
                            wiNew.m_nAddress > 65535) Then
                            lstAddressErrors.Add(szLastWatchLabel)
                        Else
                            m_lWatchList.Add(wiNew)
                        End If

                End Select
            End While

            If lstAddressErrors.Count > 0 Then
                szAddressErrors = "The following variable(s) have invalid values:" & vbNewLine
                For Each sz As String In lstAddressErrors
                    szAddressErrors &= sz & vbNewLine
                Next
                szAddressErrors &= "They will not be added to the watch list."
                MessageBox.Show(szAddressErrors, My.Settings.cfgAppName,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' The decoded binary is placed byte for byte starting at StartAddress. This happens
            ' after the whole document is read, so the element order of Binary and StartAddress
            ' does not matter.
            For nLoop As Integer = 0 To byBuffer.Count - 1
                m_byBuffer(nStart + nLoop) = byBuffer(nLoop)
            Next
            ' A separate debugger start address, when present, overrides the load address both as
            ' the new PC and as the return value.
            If nDebugStart <> -1 Then
                m_PCReg = nDebugStart
                nStart = m_PCReg
            Else
                m_PCReg = nStart
            End If
        Catch ex As Exception
            Trace.WriteLine("Exception " & ex.ToString())
            nStart = -1
        Finally
            If xmlTRL IsNot Nothing Then
                xmlTRL.Close()
            End If
        End Try
        Return nStart

    End Function
    ''' <summary>
    ''' Loads a program and returns its load address, or -1 when the file dialog is cancelled. Files
    ''' ending in .dbg, case-insensitively, are handed to the XML loader whatever bShowProgram says.
    ''' </summary>
    Public Function LoadProgram(ByRef szFileName As String,
                                Optional ByVal bShowProgram As Boolean = True) As Integer
        Dim result As DialogResult
        Dim fsProg As FileStream
        Dim brProg As BinaryReader
        Dim bPerformLoad As Boolean
        Dim nLoadAddress As Integer
        Dim nReturnPC As Integer
        Dim nDisplayPC As Integer = -1

        If szFileName.EndsWith(".dbg", True, Nothing) Then
            'always show program
            Return LoadDebugProgram(szFileName)
        Else
            ' An empty name opens a file picker in the project folder. Because the name is ByRef,
            ' the caller receives the chosen path.
            If szFileName = "" Then
                Dim ofd As OpenFileDialog

                ofd = New OpenFileDialog
                ofd.InitialDirectory = frmMain.m_project.Location
                ofd.Filter = "Program files (*.prg)|*.prg|All Files (*.*)|*.*"
                result = ofd.ShowDialog
                If result = DialogResult.OK Then
                    szFileName = ofd.FileName
                Else
                    Return -1
                End If
            End If
            fsProg = New IO.FileStream(szFileName, FileMode.Open, FileAccess.Read)
            brProg = New IO.BinaryReader(fsProg)

            bPerformLoad = True

            ' nReturnPC keeps the PC from before the load, so a load that should not show the
            ' program can put PC back afterwards.
            nReturnPC = m_PCReg
            nLoadAddress = 0
            Try
                If bShowProgram Then
                    ' The first two bytes are the load address, low byte first: bytes 01 08 give 1
                    ' + 8 * 256 = 2049 ($0801). PC is used as the write cursor from here on.
                    m_PCReg = brProg.ReadByte + brProg.ReadByte * 256
                    nDisplayPC = m_PCReg
                Else
                    nReturnPC = m_PCReg
                    m_PCReg = brProg.ReadByte + brProg.ReadByte * 256
                End If
                ' The load address is captured before PC advances. It stays 0 if the header cannot
                ' be read.
                nLoadAddress = m_PCReg
                ' The loop has no exit test of its own. It ends only when ReadByte throws at end
                ' of stream, or when a write falls outside the buffer, and both cases land in the
                ' Catch.
                While bPerformLoad
                    m_byBuffer(m_PCReg) = brProg.ReadByte
                    m_PCReg += 1
                End While
            Catch ex As Exception
                bPerformLoad = False
                'Put the PC reg back where it should be.
                If Not bShowProgram Then
                    m_PCReg = nReturnPC
                Else
                    m_PCReg = nDisplayPC
                End If
                nDisplayPC = m_PCReg
            End Try
            brProg.Close()
            fsProg.Close()
            ' For projects using the external assembler, breakpoints are also imported from its
            ' debug output after each raw load.
            If frmMain.m_project.UsingKick Then
                ExtractBreakpointsFromKick()
            End If
            ' m_bGotText is cleared after every load, in all three LoadProgram overloads.
            m_bGotText = False
            Return nLoadAddress
        End If
    End Function
    ''' <summary>
    ''' Builds the assembler's debug file path from the project folder and the current source
    ''' window's title with .asm replaced by .dbg. It then adds a PC breakpoint for each line inside
    ''' the Breakpoints block.
    ''' </summary>
    Private Sub ExtractBreakpointsFromKick()
        Dim fSource As frmProgram
        Dim lstAllLines() As String
        Dim szDebugFile As String
        Dim bDebugLine As Boolean = False
        Dim nAddress As Integer

        'Read all lines
        fSource = frmMain.m_project.CurrentSource
        szDebugFile = frmMain.m_project.Location & "Assembly files\" & fSource.Text.Replace(".asm", ".dbg")
        lstAllLines = File.ReadAllLines(szDebugFile)
        For Each sz As String In lstAllLines
            ' The flag is set on the opening tag line itself and cleared on the closing tag line,
            ' so only the lines strictly between them are parsed.
            If Trim(sz).StartsWith("<Breakpoints") Then
                bDebugLine = True
            Else
                If Trim(sz).StartsWith("</Breakpoints") Then
                    bDebugLine = False
                End If
                If bDebugLine Then
                    'Only look at the lines after breakpoints
                    sz = sz.Replace(",", "")
                    sz = Trim(sz.Replace("Default", ""))
                    sz = sz.Replace("$", "")
                    nAddress = Convert.ToInt32(sz, 16)
                    AddBreakpoint(cBreakpoint.BreakPointSource.BPPC,
                                  cBreakpoint.BreakPointType.EqualTo,
                                  nAddress, 0, True, False)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads a raw file at an address chosen by the caller. No header is skipped, so the file's
    ''' first byte lands at nAddress. It returns nAddress whatever was copied, or -1 if the dialog
    ''' is cancelled.
    ''' </summary>
    Public Function LoadProgram(ByRef szFileName As String,
                                ByVal nAddress As Integer,
                                ByVal bShowProgram As Boolean) As Integer
        Dim result As DialogResult
        Dim fsProg As FileStream
        Dim brProg As BinaryReader
        Dim bPerformLoad As Boolean
        Dim nReturnPC As Integer

        If szFileName = "" Then
            Dim ofd As OpenFileDialog

            ofd = New OpenFileDialog
            ofd.InitialDirectory = frmMain.m_project.Location
            ofd.Filter = "Program files (*.prg)|*.prg|All Files (*.*)|*.*"
            result = ofd.ShowDialog
            If result = DialogResult.OK Then
                szFileName = ofd.FileName
            Else
                Return -1
            End If
        End If
        fsProg = New IO.FileStream(szFileName, FileMode.Open, FileAccess.Read)
        brProg = New IO.BinaryReader(fsProg)

        bPerformLoad = True

        nReturnPC = m_PCReg
        Try
            If bShowProgram Then
                m_PCReg = nAddress
            Else
                nReturnPC = m_PCReg
                m_PCReg = nAddress
            End If
            ' As in the header-based overload, copying stops only when ReadByte throws at end of
            ' file.
            While bPerformLoad
                m_byBuffer(m_PCReg) = brProg.ReadByte
                m_PCReg += 1
            End While
        Catch ex As Exception
            bPerformLoad = False
            'Put the PC reg back where it should be.
            If Not bShowProgram Then
                m_PCReg = nReturnPC
            Else
                m_PCReg = nAddress
            End If
        End Try
        brProg.Close()
        fsProg.Close()
        m_bGotText = False
        Return nAddress
    End Function
    ''' <summary>
    ''' Loads a raw file without touching PC or returning a result. Nothing happens for an empty
    ''' file name.
    ''' </summary>
    Public Sub LoadProgram(ByRef szFileName As String,
                           szAddress As String)
        Dim fsProg As FileStream
        Dim brProg As BinaryReader
        Dim bPerformLoad As Boolean

        If szFileName <> "" Then
            fsProg = New IO.FileStream(szFileName, FileMode.Open, FileAccess.Read)
            brProg = New IO.BinaryReader(fsProg)

            bPerformLoad = True

            Try
                Dim nBufferLocation As Integer = 0

                ' A blank address means the file carries its own two-byte header. An explicit
                ' address copies the file from its first byte with no header skipped. "$C000" is
                ' read as hex (49152) and "4096" as decimal.
                If Trim(szAddress) = "" Then
                    nBufferLocation = brProg.ReadByte + 256 * brProg.ReadByte
                Else
                    If szAddress.StartsWith("$") Then
                        szAddress = szAddress.Replace("$", "")
                        nBufferLocation = Convert.ToInt32(szAddress, 16)
                    Else
                        nBufferLocation = Convert.ToInt32(szAddress, 10)
                    End If
                End If
                While bPerformLoad
                    m_byBuffer(nBufferLocation) = brProg.ReadByte
                    nBufferLocation += 1
                End While
            Catch ex As Exception
                bPerformLoad = False
            End Try
            brProg.Close()
            fsProg.Close()
            m_bGotText = False
        End If
    End Sub
    ''' <summary>
    ''' Returns the live list rather than a copy, so changes made by callers are seen by the CPU.
    ''' </summary>
    Public Function GetWatchList() As List(Of WatchInfo)
        Return m_lWatchList
    End Function
    Public Function GetLabelList() As Collection
        Return m_cLabels
    End Function

#Region "IMMEDIATE FUNCTIONS"
    ''' <summary>
    ''' Adds the operand byte at PC+1 with carry. The decimal flag chooses between the BCD and
    ''' binary adders, each of which is responsible for updating A and the flags.
    ''' </summary>
    Private Sub ADCImm()
        Dim nValue As Integer

        ' An immediate operand has no memory address, so effective-address mode reports the blank
        ' marker and returns before PC is moved.
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(m_PCReg + 1)
            If DecimalFlagSet() Then
                AddBCDWithCarry(nValue)
            Else
                AddWithCarry(nValue)
            End If
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub
    Private Sub ANDImm()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            ' The operand byte is at PC+1. The opcode at PC is not read again here.
            m_AReg = m_AReg And m_byBuffer(m_PCReg + 1)
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2

    End Sub
    Private Sub CMPImm()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            ' The comparison is delegated with the register to compare. The immediate operand is
            ' not passed, so CompareImmediate must read it from PC+1 itself, and PC must not have
            ' moved yet.
            CompareImmediate(m_AReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub
    Private Sub CPXImm()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            CompareImmediate(m_XReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        If Not m_bGetEffectiveAddress Then
            m_PCReg += 2
        End If
    End Sub
    Private Sub CPYImm()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            CompareImmediate(m_YReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        If Not m_bGetEffectiveAddress Then
            m_PCReg += 2
        End If
    End Sub
    Private Sub EORImm()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            m_AReg = m_AReg Xor m_byBuffer(m_PCReg + 1)
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub
    Private Sub LDAImm()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            ' Loads take the operand as is, and N and Z follow the loaded value: $80 sets N, $00
            ' sets Z.
            m_AReg = m_byBuffer(m_PCReg + 1)
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub
    Private Sub LDXImm()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            m_XReg = m_byBuffer(m_PCReg + 1)
            SetNZFlags(m_XReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub
    Private Sub LDYImm()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            m_YReg = m_byBuffer(m_PCReg + 1)
            SetNZFlags(m_YReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub
    Private Sub ORAImm()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            m_AReg = m_AReg Or m_byBuffer(m_PCReg + 1)
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2
    End Sub
    ''' <summary>
    ''' Subtracts the operand byte with borrow through the BCD or binary routine chosen by the
    ''' decimal flag. N and Z are then set from the resulting A.
    ''' </summary>
    Private Sub SBCImm()
        Dim nValue As Integer

        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(m_PCReg + 1)
            If DecimalFlagSet() Then
                SubBCDWithCarry(nValue)
            Else
                SubWithCarry(nValue)
            End If
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 2
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 2

    End Sub

#End Region

#Region "ABSOLUTE FUNCTIONS"
    ''' <summary>
    ''' Absolute operands are little-endian: PC+1 holds the low byte and PC+2 the high byte, so
    ''' bytes 00 D0 give $D000 (53248).
    ''' </summary>
    Private Sub ADCAbs()
        Dim nValue As Integer
        Dim nAddress As Integer

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            ' In effective-address mode the target is reported as four hex digits after the m_szAA
            ' prefix, for example "D000", and PC is left unchanged.
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(nAddress)
            If DecimalFlagSet() Then
                AddBCDWithCarry(nValue)
            Else
                AddWithCarry(nValue)
            End If
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        ' Three-byte instructions advance PC by 3 whether or not they executed.
        m_PCReg += 3
    End Sub
    Private Sub ANDAbs()
        Dim nAddress As Integer

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            m_AReg = m_AReg And m_byBuffer(nAddress)
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub ASLAbs()
        Dim nAddress As Integer
        Dim nValue As Integer

        ' Read-modify-write instructions write back to the same memory address they read from, and
        ' take 6 cycles.
        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(nAddress)
            ' The shift is done in a wider integer so that bit 7 moves into bit 8: $81 becomes
            ' $102 and $02 is stored. The carry decision is made on the unmasked value.
            nValue <<= 1
            m_byBuffer(nAddress) = nValue And &HFF
            SetNZFlags(nValue)
            If IsCarry(nValue) Then
                SetCarryFlag()
            Else
                ClearCarryFlag()
            End If
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    ''' <summary>
    ''' BIT never changes A. It copies bit 7 of memory to N and bit 6 to V, and sets Z from A AND
    ''' memory. For example, A=$0F with memory $C0 gives N=1, V=1, Z=1.
    ''' </summary>
    Private Sub BITAbs()
        Dim nAddress As Integer
        Dim nValue As Integer

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(nAddress)
            'Check NFlag
            If (nValue And &H80) = &H80 Then
                SetNegativeFlag()
            Else
                ClearNegativeFlag()
            End If
            'Check VFlag
            If (nValue And &H40) = &H40 Then
                SetOverflowFlag()
            Else
                ClearOverflowFlag()
            End If
            'Check ZFlag
            If (m_AReg And nValue) = 0 Then
                SetZeroFlag()
            Else
                ClearZeroFlag()
            End If
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub CMPAbs()
        Dim nAddress As Integer

        ' Unlike the other absolute handlers, the compare handlers build the address only for the
        ' effective-address display. CompareAbs is given just the register and must read the
        ' operand bytes itself while PC still points at the opcode.
        If m_bGetEffectiveAddress Then
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            CompareAbs(m_AReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub CPXAbs()
        Dim nAddress As Integer

        If m_bGetEffectiveAddress Then
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            CompareAbs(m_XReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        If Not m_bGetEffectiveAddress Then
            m_PCReg += 3
        End If
    End Sub
    Private Sub CPYAbs()
        Dim nAddress As Integer

        If m_bGetEffectiveAddress Then
            nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            CompareAbs(m_YReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        If Not m_bGetEffectiveAddress Then
            m_PCReg += 3
        End If
    End Sub
    Private Sub DECAbs()
        Dim nAddress As Integer
        Dim nValue As Integer

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(nAddress)
            ' Masking to 8 bits makes decrement wrap: $00 becomes $FF and sets N. INCAbs wraps $FF
            ' to $00 in the same way and sets Z.
            nValue -= 1
            nValue = nValue And &HFF
            m_byBuffer(nAddress) = CByte(nValue)
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub EORAbs()
        Dim nValue As Integer
        Dim nAddress As Integer

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(nAddress)
            m_AReg = (m_AReg Xor nValue) And &HFF
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub INCAbs()
        Dim nAddress As Integer
        Dim nValue As Integer

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(nAddress)
            nValue += 1
            nValue = nValue And &HFF
            m_byBuffer(nAddress) = CByte(nValue)
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    ''' <summary>
    ''' JMP reports no effective address because its operand is the destination. When executing, PC
    ''' is replaced with the operand; when not executing, PC only steps over the 3 bytes.
    ''' </summary>
    Private Sub JMPAbs()
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        If m_bExecute Then
            Dim nNewPC As Integer = 0

            nNewPC = CInt(m_byBuffer(m_PCReg + 2)) * 256 + m_byBuffer(m_PCReg + 1)
            m_PCReg = nNewPC
            m_nLastInstructionCycles = 3
        Else
            m_PCReg += 3
            m_nLastInstructionCycles = 0
        End If
    End Sub
    Private Sub JSRAbs()
        Dim nDestination As Integer
        Dim nPushVal As Integer

        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szEABlank
            Exit Sub
        End If
        ' The pushed value is the address of the last byte of the JSR, following the 6502 rule
        ' that RTS adds one to the value it pulls. At PC=$C000 the value $C002 is pushed.
        nPushVal = m_PCReg + 3 - 1
        If m_bExecute Then
            ' With m_bSkipKernal set, a call into $FF81-$FFF3 is treated as already done. It costs
            ' 6 cycles and steps PC past the JSR, with no push and no jump.
            If m_bSkipKernal Then
                'If we are moving to a kernal address do not execute it
                nDestination = CInt(m_byBuffer(m_PCReg + 2)) * 256 + CInt(m_byBuffer(m_PCReg + 1))
                If nDestination >= &HFF81 And nDestination <= &HFFF3 Then
                    m_PCReg += 3
                    m_nLastInstructionCycles = 6
                    Exit Sub
                End If
            End If
            'Push PC+2 ( next address -1 ) onto the stack
            m_byBuffer(&H100 + m_SPReg) = ((nPushVal >> 8) And &HFF)
            m_SPReg = (m_SPReg - 1) And &HFF
            m_byBuffer(&H100 + m_SPReg) = nPushVal And &HFF
            m_SPReg = (m_SPReg - 1) And &HFF
            ' The destination is read from the operand only after the push, because PC still
            ' points at this JSR until this assignment.
            m_PCReg = CInt(m_byBuffer(m_PCReg + 2)) * 256 + m_byBuffer(m_PCReg + 1)
            m_nLastInstructionCycles = 6
        Else
            m_PCReg += 3
            m_nLastInstructionCycles = 0
        End If
    End Sub
    Private Sub LDAAbs()
        Dim nAddress As Integer = 0

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            m_AReg = m_byBuffer(nAddress)
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub LDXAbs()
        Dim nAddress As Integer = 0

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            m_XReg = m_byBuffer(nAddress)
            SetNZFlags(m_XReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub LDYAbs()
        Dim nAddress As Integer = 0

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            m_YReg = m_byBuffer(nAddress)
            SetNZFlags(m_YReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub LSRAbs()
        Dim nAddress As Integer
        Dim nValue As Integer

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(nAddress)
            ' The shift and its carry handling happen inside LogicalShiftRight. The returned value
            ' must already fit in a byte for the CByte store to succeed.
            nValue = LogicalShiftRight(nValue)
            m_byBuffer(nAddress) = CByte(nValue)
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub ORAAbs()
        Dim nAddress As Integer
        Dim nValue As Integer

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(nAddress)
            m_AReg = (m_AReg Or nValue) And &HFF
            SetNZFlags(m_AReg)
            m_nLastInstructionCycles = 4
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub
    Private Sub ROLAbs()
        Dim nAddress As Integer
        Dim nValue As Integer

        nAddress = m_byBuffer(m_PCReg + 2) * 256 + m_byBuffer(m_PCReg + 1)
        If m_bGetEffectiveAddress Then
            m_szEffectiveAddress = m_szAA & nAddress.ToString("X4")
            Exit Sub
        End If
        If m_bExecute Then
            nValue = m_byBuffer(nAddress)
            ' The old carry enters at bit 0, and bit 7 leaves through bit 8: $80 with carry set
            ' gives $101, so carry is set and $01 is stored.
            If CarryFlagSet() Then
                nValue = (nValue << 1) + 1
            Else
                nValue <<= 1
            End If
            If nValue > 255 Then
                SetCarryFlag()
            Else
                ClearCarryFlag()
            End If
            m_byBuffer(nAddress) = nValue And &HFF
            SetNZFlags(nValue)
            m_nLastInstructionCycles = 6
        Else
            m_nLastInstructionCycles = 0
        End If
        m_PCReg += 3
    End Sub

#End Region
End Class
