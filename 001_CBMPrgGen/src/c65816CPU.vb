Imports System.Text

Partial Public Class c65816CPU
    Private m_AReg As Integer  ' Defines the 65816 A (or 16 bit accumulator) register
    Private m_XReg As Integer  ' Defines the 65816 X register
    Private m_YReg As Integer  ' Defines the 65816 Y register
    Private m_SRReg As Integer  ' Defines the 65816 SR register
    Private m_SPReg As Integer  ' Defines the 65816 SP register
    Private m_PCReg As Integer  ' Defines the 65816 PC register
    Private m_DPReg As Integer  ' Defines the 65816 Direct Page register
    Private m_DBReg As Integer  ' Defines the 65816 direct bank register - bad name really - for use in setting the (actual) 65816 PC register.
    Private m_CycleCount As Integer  ' Counts the number of clock cycles the processor has seen
    Private m_PreviousPCReg As Integer  ' Defines the PC register before it's incremented (useful for debugging)
    Private m_nStackBase As Integer  ' Defines the stack base
    Private Const MAX_ADDRESS As Double = 2 ^ 24  ' We use 16MB of address space
    Private Const LABEL_PAD As Integer = 15
    ''' <summary>
    ''' The upper bound is MAX_ADDRESS, so the buffer holds 2^24 + 1 bytes with valid indexes 0 to
    ''' &amp;H1000000 inclusive; any address outside that range throws IndexOutOfRangeException in
    ''' every memory helper below.
    ''' </summary>
    Private m_byBuffer(MAX_ADDRESS) As Byte  ' our 65816 (and 64 KB) memory buffer
    Private m_szBuffer As StringBuilder  ' holds the current instruction and operand
    Private m_szSource() As String = {""}  ' we don't care for the source just now
    Public m_bGotText As Boolean  ' disassembly text flag
    Private cInsts As Collection  ' holds all the 65816 instruction definitions
    Private m_cWatchList As Collection  ' watch list for use by the debugger (incomplete internal implementation)
    Private m_cBreakPoints As Collection  ' breakpoint list for use by the debugger
    Private m_cLabels As Collection  ' this collection holds all labels the user has set
    Private m_cTransitions As New List(Of cLongAITrans)  ' transitions
    Private m_bKeepRunning As Boolean  ' debugger (or external code) control flags
    Public m_nLastInstructionCycles As Integer  ' used by the debugger to display instruction cycles
    Public m_bPageBoundaryCrossed As Boolean  ' used by the debugger to display instruction cycles
    Private m_szDebugWinSave As String  ' A text variable used to save debugger window state on docking
    Public m_bExecute As Boolean  ' is the current processor state active ?
    Private m_eHaltReason As Constants.DBGHaltReason ' the reason we stop executing (exit debugger)
    Private m_b6502SourceMode As Boolean ' The processor type we're emulating (6502 - 65816)
    Private m_b6502EmulationMode As Boolean ' The processor emulation mode
    Private m_byBank As Byte ' current bank setting (Electron only - not part of the processor)
    Private m_bLongIActive As Boolean ' is the processor in IAAL transition mode?
    Private m_bLongAActive As Boolean ' is the processor in AAAL transition mode?
    Public m_bGetEffectiveAddress As Boolean = False ' Default EA to off
    Private m_szEABlank As String = "Effective Address : ----"
    Private m_szEA As String = "Effective Address : $"
    Private m_szEffectiveAddress As String = ""
    Public Property CycleCount As Integer
        Get
            Return m_CycleCount
        End Get
        Set(value As Integer)
            m_CycleCount = value
        End Set
    End Property
    Public ReadOnly Property EffectiveAddress As String
        Get
            Return m_szEffectiveAddress
        End Get
    End Property
    Public Property DPReg As Integer
        Get
            Return m_DPReg
        End Get
        Set(value As Integer)
            m_DPReg = value
        End Set
    End Property
    Public Property DBReg As Integer
        Get
            Return m_DBReg
        End Get
        Set(value As Integer)
            m_DBReg = value
        End Set
    End Property
    Public Property PreviousPCReg As Integer
        Get
            Return m_PreviousPCReg
        End Get
        Set(value As Integer)
            m_PreviousPCReg = value
        End Set
    End Property
    Public Property SPReg As Integer
        Get
            Return m_SPReg
        End Get
        Set(value As Integer)
            m_SPReg = value
        End Set
    End Property
    Public Property SRReg As Integer
        Get
            Return m_SRReg
        End Get
        Set(value As Integer)
            m_SRReg = value
        End Set
    End Property
    Public Property PCReg As Integer
        Get
            Return m_PCReg
        End Get
        Set(value As Integer)
            m_PCReg = value
        End Set
    End Property
    Public Property AReg As Integer
        Get
            Return m_AReg
        End Get
        Set(value As Integer)
            m_AReg = value
        End Set
    End Property
    Public Property XReg As Integer
        Get
            Return m_XReg
        End Get
        Set(value As Integer)
            m_XReg = value
        End Set
    End Property
    Public Property YReg As Integer
        Get
            Return m_YReg
        End Get
        Set(value As Integer)
            m_YReg = value
        End Set
    End Property
    Private Sub SetIndexRegisterFlag()
        ' Shares bit 4 with the break flag helpers; IndexRegisterSet and BreakFlagSet always
        ' return the same value.
        m_SRReg = m_SRReg Or 16  ' bit 4
    End Sub
    Private Sub ClearIndexRegisterFlag()
        ' The 8-bit mask also drops any bits above bit 7, so every Clear... helper leaves m_SRReg
        ' within 0-255.
        m_SRReg = m_SRReg And 239  ' bit 4
    End Sub ' X and Y to 8 bit
    Private Function IndexRegisterSet() As Boolean ' X and Y will be 8 bits
        If (m_SRReg And 16) = 16 Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub SetMemAccFlag()
        m_SRReg = m_SRReg Or 32  ' bit 5
    End Sub
    Private Sub ClearMemAccFlag()
        m_SRReg = m_SRReg And 223  ' bit 5
    End Sub ' A reg and memory access 8 bits
    ''' <summary>
    ''' Tests bit 5, the bit SetMemAccFlag and ClearMemAccFlag change.
    ''' </summary>
    Private Function In8BitEmuMode() As Boolean
        If (m_SRReg And 32) = 32 Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub SetCarryFlag()
        m_SRReg = m_SRReg Or 1  ' bit 0
    End Sub
    Private Sub ClearCarryFlag()
        m_SRReg = m_SRReg And 254  ' bit 0
    End Sub
    Private Function CarryFlagSet() As Boolean
        If (m_SRReg And 1) = 1 Then  ' bit 0
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub SetZeroFlag()
        m_SRReg = m_SRReg Or 2  ' bit 1
    End Sub
    Private Sub ClearZeroFlag()
        m_SRReg = m_SRReg And 253  ' bit 1
    End Sub
    Private Function ZeroFlagSet() As Boolean
        If (m_SRReg And 2) = 2 Then  ' bit 1
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub SetInterruptFlag()
        m_SRReg = m_SRReg Or 4  ' bit 2
    End Sub
    Private Sub ClearInterruptFlag()
        m_SRReg = m_SRReg And 251  ' bit 2
    End Sub
    Private Function InterruptFlagSet() As Boolean
        If (m_SRReg And 4) = 4 Then  ' bit 2
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub SetDecimalFlag()
        m_SRReg = m_SRReg Or 8  ' bit 3
    End Sub
    Private Sub ClearDecimalFlag()
        m_SRReg = m_SRReg And 247  ' bit 3
    End Sub
    Private Function DecimalFlagSet() As Boolean
        If (m_SRReg And 8) = 8 Then  ' bit 3
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub SetBreakFlag()
        ' Uses bit 4, the same bit as SetIndexRegisterFlag, so the break and index-register
        ' helpers read and write one shared bit.
        m_SRReg = m_SRReg Or 16  ' bit 4
    End Sub
    Private Sub ClearBreakFlag()
        m_SRReg = m_SRReg And 239  ' bit 4
    End Sub
    Private Function BreakFlagSet() As Boolean
        If (m_SRReg And 16) = 16 Then  ' bit 4
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub SetOverflowFlag()
        m_SRReg = m_SRReg Or 64  ' bit 6 
    End Sub
    Private Sub ClearOverflowFlag()
        m_SRReg = m_SRReg And 191  ' bit 6
    End Sub
    Private Function OverflowFlagSet() As Boolean
        If (m_SRReg And 64) = 64 Then  ' bit 6
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub SetNegativeFlag()
        m_SRReg = m_SRReg Or 128  ' bit 7 
    End Sub
    Private Sub ClearNegativeFlag()
        m_SRReg = m_SRReg And 127  ' bit 7
    End Sub
    Private Function NegativeFlagSet() As Boolean
        If (m_SRReg And 128) = 128 Then  ' bit 7
            Return True
        Else
            Return False
        End If
    End Function
    Public Function HaltReason() As Constants.DBGHaltReason
        Return m_eHaltReason
    End Function
    Public Sub New(nAddress As Integer)
        ' The instruction list is built before any register or collection setup.
        CreateInstructionList()
        ' reset the 65816 processor
        m_AReg = &H0  ' clear the A register
        m_XReg = &H0  ' clear the X register
        m_YReg = &H0  ' clear the Y register
        ' m_SRReg is still 0 here, so after the next two calls SR is &H30.
        SetIndexRegisterFlag() ' set 8 bit X and Y registers
        SetMemAccFlag() ' set 8 bit A register
        m_SPReg = &H1FF  ' set stack at page 1
        ' The stack base is recorded from the initial SP of &H1FF, which is the top of page 1.
        m_nStackBase = m_SPReg
        m_PCReg = nAddress
        m_PreviousPCReg = nAddress
        m_szBuffer = New StringBuilder("")
        m_bGotText = False
        m_cWatchList = New Collection
        m_cLabels = New Collection
        m_cBreakPoints = New Collection
        m_bKeepRunning = True
        m_bExecute = True
        m_eHaltReason = Constants.DBGHaltReason.None
        m_b6502EmulationMode = True
        m_byBank = 0
        m_bLongIActive = My.Settings.cfgLONGION
        m_bLongAActive = My.Settings.cfgLONGAON
        m_b6502SourceMode = True
        AddDefaultWatches()
    End Sub
    Private Sub AddDefaultWatches()
        Dim nAddress As Integer = 0
        Dim szItem As String
        Dim szValues() As String

        ' this processes the default watches for the debugger from the settings file
        ' $FF;$C4;1B:4050
        If My.Settings.cfgDefaultWatches <> "empty" And My.Settings.cfgDefaultWatchesEnabled Then
            szValues = My.Settings.cfgDefaultWatches.Split(";")
            nAddress = 0
            For Each szItem In szValues
                If szItem.StartsWith("$") Then
                    ' Replace removes every "$" in the item, not just the leading one.
                    szItem = szItem.Replace("$", "")
                    ' With "$FF;$C4", the watches are 255 and 196. An entry that does not parse
                    ' throws FormatException out of the constructor.
                    nAddress = Convert.ToInt32(szItem, 16)
                Else
                    nAddress = Convert.ToInt32(szItem, 10)
                End If
                ' The watch list is keyless, so duplicate addresses are kept.
                m_cWatchList.Add(nAddress)
            Next
        End If
    End Sub
    Public Function GetMemBuffer() As Byte()
        ' Returns the live array, not a copy, so a caller's writes change emulator memory
        ' directly.
        Return m_byBuffer
    End Function
    Public Function GetRAMBuffer(nRAMStart, nRAMEnd) As Byte()
        Dim byTemp(2) As Byte
        Dim index As Integer
        Dim n As Object

        byTemp = New Byte(nRAMEnd - nRAMStart) {}
        index = 0
        ' n is an Object and the parameters are untyped, so this loop relies on late binding to
        ' convert them to integers.
        For n = nRAMStart To nRAMEnd
            byTemp(index) = m_byBuffer(n)
            index += 1
        Next
        Return byTemp
    End Function
    Public Sub SetMemory(nAddr As Integer, nValue As Byte)
        m_byBuffer(nAddr) = nValue
    End Sub
    Public Sub SetMemory(nStartAddr As Integer, nEndAddr As Integer, nValue As Byte)
        Dim n As Integer
        ' The range is inclusive, and an end below the start writes nothing.
        For n = nStartAddr To nEndAddr
            m_byBuffer(n) = nValue
        Next
    End Sub
    Public Sub CopyMemory(nStartAddr As Integer, nEndAddr As Integer, nDestAddr As Integer)
        ' Array.Copy reads an overlapping source before it is overwritten.
        Array.Copy(m_byBuffer, nStartAddr, m_byBuffer, nDestAddr, nEndAddr - nStartAddr + 1)
    End Sub
    Public Sub ClearRegisters()
        m_AReg = 0
        m_XReg = 0
        m_YReg = 0
        ' Leaves only bit 5 set (&H20), so the index flag is clear, unlike the constructor, which
        ' leaves &H30. PC and the stack base are not touched.
        m_SRReg = &H20
        m_SPReg = &H1FF
        m_DPReg = 0
        m_DBReg = 0
    End Sub
    ' return whether we already have a breakpoint at this address
    Public Function BreakpointExists(nAddress As Integer) As Boolean
        Dim bFound As Boolean = False

        ' This compares against nValue, the third argument of AddBreakpoint, not nSourceVal.
        For Each oBreak As cBreakpoint In m_cBreakPoints
            If oBreak.nValue = nAddress Then
                bFound = True
                Exit For
            End If
        Next
        Return bFound
    End Function
    ' add a breakpoint to the breakpoint list
    Public Sub AddBreakpoint(nSource As Integer, nTest As Integer, nValue As Integer, nAddress As Integer, bEnabled As Boolean, Optional bOneShot As Boolean = False)
        Dim oBreak As New cBreakpoint
        oBreak.bEnabled = bEnabled
        oBreak.eSource = nSource
        oBreak.eType = nTest
        oBreak.nValue = nValue
        oBreak.nSourceVal = nAddress
        oBreak.bOneShot = bOneShot
        ' No duplicate check is done; BreakpointExists is the way to test first.
        m_cBreakPoints.Add(oBreak)
    End Sub
    ' delete all breakpoints
    Public Sub DeleteBreakpoints()
        m_cBreakPoints.Clear()
    End Sub
    ' we need to grab the current instruction (used to trigger breakpoints)
    Public Function CurrentInstruction() As Byte
        ' This reads the opcode byte at PC without advancing PC.
        Return m_byBuffer(m_PCReg)
    End Function
    ' delete a breakpoint
    Public Sub RemoveBreakpoint(szBreakpoint As String, Optional bOneshot As Boolean = False)
        Dim nCount As Integer
        Dim oBreak As cBreakpoint

        Trace.WriteLine("Remove : " + szBreakpoint)
        ' Collection indexes start at 1, so nCount tracks the 1-based position of oBreak.
        nCount = 1
        For Each oBreak In m_cBreakPoints
            ' A match needs both the text form and the one-shot flag to agree, so a one-shot
            ' breakpoint and a normal one with the same text are removed separately.
            If oBreak.ToString = szBreakpoint And oBreak.bOneShot = bOneshot Then
                m_cBreakPoints.Remove(nCount)
                ' The loop stops straight after Remove, so only the first match is deleted and
                ' enumeration never continues over the changed collection.
                Exit For
            End If
            nCount += 1
        Next
    End Sub
    Public Sub RemoveBreakpoint(nAddress As Integer)
        Dim nCount As Integer
        Dim oBreak As cBreakpoint

        nCount = 1
        For Each oBreak In m_cBreakPoints
            ' Only the first breakpoint whose nValue equals nAddress is removed.
            If oBreak.nValue = nAddress Then
                m_cBreakPoints.Remove(nCount)
                Exit For
            End If
            nCount += 1
        Next
    End Sub
    ' disable a breakpoint
    Public Sub DisableBreakpoint(szBreakpoint As String)
        Dim nCount As Integer
        Dim oBreak As cBreakpoint

        Trace.WriteLine("Disable : " + szBreakpoint)
        nCount = 1
        For Each oBreak In m_cBreakPoints
            If oBreak.ToString = szBreakpoint Then
                ' nCount is the 1-based position of oBreak, so this changes the same entry. Only
                ' the first breakpoint with matching text is disabled.
                m_cBreakPoints.Item(nCount).bEnabled = False
                Exit For
            End If
            nCount += 1
        Next
    End Sub
    ' disable all breakpoints
    Public Sub DisableAllBreakpoints()
        Dim oBreak As cBreakpoint

        Trace.WriteLine("Disable All")
        For Each oBreak In m_cBreakPoints
            oBreak.bEnabled = False
        Next
    End Sub
    ' enable all breakpoints
    Public Sub EnableAllBreakpoints()
        Dim oBreak As cBreakpoint

        Trace.WriteLine("Enable All")
        For Each oBreak In m_cBreakPoints
            oBreak.bEnabled = True
        Next
    End Sub
    ' enable a breakpoint
    Public Sub EnableBreakpoint(szBreakpoint As String)
        Dim nCount As Integer
        Dim oBreak As cBreakpoint

        Trace.WriteLine("Enable : " + szBreakpoint)
        nCount = 1
        For Each oBreak In m_cBreakPoints
            If oBreak.ToString = szBreakpoint Then
                ' Only the first breakpoint with matching text is enabled.
                m_cBreakPoints.Item(nCount).bEnabled = True
                Exit For
            End If
            nCount += 1
        Next
    End Sub
End Class
