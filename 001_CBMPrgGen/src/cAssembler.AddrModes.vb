Partial Public Class cAssembler

    ''' <summary>
    ''' Addressing modes of the 65816 instruction table (c65816CPU). The 6502 modes carry the
    ''' ADDR_MODES values, which the 6502 display of the 65816 debugger reads as numbers; the
    ''' 65816 modes follow. NT gives the same values under the disassembler's names.
    ''' </summary>
    Public Enum eAddrMode
        IMM = ADDR_MODES.IMMEDIATE
        D = ADDR_MODES.ZEROPAGE
        DX = ADDR_MODES.ZEROPAGEX
        DY = ADDR_MODES.ZEROPAGEY
        A = ADDR_MODES.ABSOLUTE
        AX = ADDR_MODES.ABSOLUTEX
        AY = ADDR_MODES.ABSOLUTEY
        AI = ADDR_MODES.INDIRECT
        IX = ADDR_MODES.INDIRECTX
        IY = ADDR_MODES.INDIRECTY
        ACC = ADDR_MODES.ACCUMULATOR
        R = ADDR_MODES.RELATIVE
        I = ADDR_MODES.IMPLIED
        RL                  ' relative long (BRL)
        AL                  ' absolute long
        ALX                 ' absolute long,X
        DI                  ' (direct)
        DL                  ' [direct]
        DIL                 ' [direct],Y
        SR                  ' stack relative: d,S
        SIY                 ' (d,S),Y
        SIG                 ' signature byte (COP)
        AIIndirectLabel     ' [absolute] (JML)
        BM                  ' block move: two bank bytes
        SI                  ' software interrupt (BRK)
    End Enum
End Class
