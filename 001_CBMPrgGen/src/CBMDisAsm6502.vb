''' <summary>
''' The 6502 disassembler's names for addressing modes, used by the debugger's listing window.
''' </summary>
Public Class CBMDisAsm6502

    ''' <summary>
    ''' The 6502 addressing modes. The debugger also reads Relative as a listing window whose next
    ''' page follows on from it, and Absolute as one pinned at the end of memory.
    ''' </summary>
    Public Enum AddressMode
        Implied
        Accumulator
        Immediate
        ZeroPage
        ZeroPageX
        ZeroPageY
        Relative
        Absolute
        AbsoluteX
        AbsoluteY
        Indirect
        IndexedIndirect
        IndirectIndexed
    End Enum

End Class
