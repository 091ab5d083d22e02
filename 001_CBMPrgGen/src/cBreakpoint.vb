''' <summary>
''' One debugger breakpoint: it fires when the value of its source (PC, a register, the byte at
''' memory address nSourceVal, or the cycle count) stands in the relation eType to nValue. For a
''' source-line breakpoint nSourceLine is the editor line and nValue the address the assembler
''' gave it. A one-shot breakpoint is removed when it fires and is neither listed nor saved.
''' </summary>
Public Class cBreakpoint
    Public Enum BreakPointSource
        BPPC
        BPAcc
        BPXReg
        BPYReg
        BPMem
        BPCycle
    End Enum

    Public Enum BreakPointType
        EqualTo
        NotEqualTo
        LessThan
        LessThanOrEqualTo
        GreaterThan
        GreaterThanOrEqualTo
    End Enum

    Public bEnabled As Boolean
    Public bOneShot As Boolean
    Public eSource As BreakPointSource
    Public eType As BreakPointType
    Public nValue As Integer
    Public nSourceVal As Integer
    Public nSourceLine As Integer

    ''' <summary>
    ''' The fields as one line of plain text, "enabled,oneshot,source,type,value,sourceval,line"
    ''' (e.g. "True,False,0,0,2064,0,12"). It holds no XML markup, so it reads back unchanged from
    ''' the .dbg and project files.
    ''' </summary>
    Public Function Encode() As String
        Return String.Join(",", bEnabled, bOneShot, CInt(eSource), CInt(eType), nValue, nSourceVal, nSourceLine)
    End Function

    ''' <summary>
    ''' Sets the fields from a line written by Encode.
    ''' </summary>
    Public Sub Decode(ByVal szEncoded As String)
        Dim szFields() As String = szEncoded.Trim.Split(","c)
        bEnabled = CBool(szFields(0))
        bOneShot = CBool(szFields(1))
        eSource = CInt(szFields(2))
        eType = CInt(szFields(3))
        nValue = CInt(szFields(4))
        nSourceVal = CInt(szFields(5))
        nSourceLine = CInt(szFields(6))
    End Sub

    ''' <summary>
    ''' One row under the debugger's header "Enabled Source          Test Value", e.g.
    ''' "Yes     PC              =    $0810".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return IIf(bEnabled, "Yes", "No").ToString.PadRight(8) & GetSourceName().PadRight(16) & GetTestSymbol().PadRight(5) & GetValueText()
    End Function

    ''' <summary>
    ''' The breakpoint as a VICE monitor command ("-moncommands" file): "break $0810" for a PC
    ''' equal to an address, otherwise a break over all of memory with the test as its condition.
    ''' VICE has no total cycle count to test, so a cycle breakpoint is written as a comment.
    ''' </summary>
    Public Function ToVICEString() As String
        Dim szTest As String = GetTestSymbol().Replace("<>", "!=")
        If szTest = "=" Then szTest = "=="
        Select Case eSource
            Case BreakPointSource.BPPC
                If eType = BreakPointType.EqualTo Then Return "break $" & nValue.ToString("X4")
                Return "break $0000 $ffff if PC " & szTest & " $" & nValue.ToString("X4")
            Case BreakPointSource.BPAcc
                Return "break $0000 $ffff if A " & szTest & " $" & nValue.ToString("X2")
            Case BreakPointSource.BPXReg
                Return "break $0000 $ffff if X " & szTest & " $" & nValue.ToString("X2")
            Case BreakPointSource.BPYReg
                Return "break $0000 $ffff if Y " & szTest & " $" & nValue.ToString("X2")
            Case BreakPointSource.BPMem
                Return "break $0000 $ffff if @cpu:$" & nSourceVal.ToString("X4") & " " & szTest & " $" & nValue.ToString("X2")
            Case Else
                Return ";cycles " & szTest & " " & nValue.ToString
        End Select
    End Function

    ''' <summary>
    ''' The breakpoint as a line of a C64 Debugger breakpoints file: "break $0810" for the PC,
    ''' "breakmem $D020 == $01" for a memory byte. That file has no register or cycle tests, so
    ''' those give an empty line.
    ''' </summary>
    Public Function ToC64DebuggerString() As String
        Dim szTest As String = GetTestSymbol().Replace("<>", "!=")
        If szTest = "=" Then szTest = "=="
        Select Case eSource
            Case BreakPointSource.BPPC
                Return "break $" & nValue.ToString("X4")
            Case BreakPointSource.BPMem
                Return "breakmem $" & nSourceVal.ToString("X4") & " " & szTest & " $" & nValue.ToString("X2")
            Case Else
                Return ""
        End Select
    End Function

    Private Function GetSourceName() As String
        Select Case eSource
            Case BreakPointSource.BPPC
                Return "PC"
            Case BreakPointSource.BPAcc
                Return "Accumulator"
            Case BreakPointSource.BPXReg
                Return "X Register"
            Case BreakPointSource.BPYReg
                Return "Y Register"
            Case BreakPointSource.BPMem
                Return "Memory $" & nSourceVal.ToString("X4")
            Case Else
                Return "Cycles"
        End Select
    End Function

    Private Function GetTestSymbol() As String
        Select Case eType
            Case BreakPointType.EqualTo
                Return "="
            Case BreakPointType.NotEqualTo
                Return "<>"
            Case BreakPointType.LessThan
                Return "<"
            Case BreakPointType.LessThanOrEqualTo
                Return "<="
            Case BreakPointType.GreaterThan
                Return ">"
            Case Else
                Return ">="
        End Select
    End Function

    Private Function GetValueText() As String
        Select Case eSource
            Case BreakPointSource.BPPC
                Return "$" & nValue.ToString("X4")
            Case BreakPointSource.BPCycle
                Return nValue.ToString
            Case Else
                Return "$" & nValue.ToString("X2")
        End Select
    End Function
End Class
