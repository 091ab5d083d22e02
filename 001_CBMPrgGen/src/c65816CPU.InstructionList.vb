' Builds the assembler's instruction table for the 65816 and reads a return address from the
' simulated stack. CreateInstructionList fills cInsts with one cInstruction per mnemonic and
' addressing-mode pair. Each entry carries the opcode byte, the encoded length in bytes and a
' cAssembler.eAddrMode value. The first block holds the base instruction set and the second holds
' the 65816 additions, which include new opcodes for mnemonics already listed. cInsts is only
' created when CreateInstructionList runs. CurrentReturnAddress reads the two bytes just above
' m_SPReg in m_byBuffer and combines them into a 16-bit address.
Imports CBMPrgGen.cSymbol.eSymType
Imports CBMPrgGen.cGlobalSymbol.eGlobalTypes
Imports CBMPrgGen.cDataDef.eDataDefType
Imports CBMPrgGen.cAssembler.eOpSizes
Imports CBMPrgGen.cAssembler.eOpTypes
Imports CBMPrgGen.cAssembler.eLineType
Imports CBMPrgGen.cContext.eLineOrigin
Partial Public Class c65816CPU

    ''' <summary>
    ''' Build the instruction table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateInstructionList()
        ' A fresh Collection replaces any earlier table, so calling this again rebuilds the list
        ' rather than appending to it. Entries are added without keys, so one mnemonic can appear
        ' many times and one opcode can appear under more than one mnemonic. Collection keeps
        ' insertion order.
        cInsts = New Collection
        ' Arguments are mnemonic, opcode, total length in bytes (opcode plus operand), addressing
        ' mode, and a final value that is 1 for every entry in this table. For example, ADC
        ' absolute (&H6D, length 3) is emitted as the opcode followed by a two-byte address, low
        ' byte first: $1234 becomes 6D 34 12.
        cInsts.Add(New cInstruction("ADC", &H69, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("ADC", &H65, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("ADC", &H75, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("ADC", &H6D, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("ADC", &H7D, 3, cAssembler.eAddrMode.AX, 1))
        cInsts.Add(New cInstruction("ADC", &H79, 3, cAssembler.eAddrMode.AY, 1))
        ' Both indirect forms (IX and IY) take a single direct-page byte as operand, so they are
        ' length 2 even though the pointer they reach is 16 bits wide.
        cInsts.Add(New cInstruction("ADC", &H61, 2, cAssembler.eAddrMode.IX, 1))
        cInsts.Add(New cInstruction("ADC", &H71, 2, cAssembler.eAddrMode.IY, 1))

        ' AND repeats ADC's eight-mode pattern: immediate, direct page, direct page X, absolute,
        ' absolute X, absolute Y, and the two indirect forms. Each opcode differs from ADC's in
        ' the same mode.
        cInsts.Add(New cInstruction("AND", &H29, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("AND", &H25, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("AND", &H35, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("AND", &H2D, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("AND", &H3D, 3, cAssembler.eAddrMode.AX, 1))
        cInsts.Add(New cInstruction("AND", &H39, 3, cAssembler.eAddrMode.AY, 1))
        cInsts.Add(New cInstruction("AND", &H21, 2, cAssembler.eAddrMode.IX, 1))
        cInsts.Add(New cInstruction("AND", &H31, 2, cAssembler.eAddrMode.IY, 1))

        ' The ACC form works on the accumulator and has no operand, so its length is only the
        ' opcode byte.
        cInsts.Add(New cInstruction("ASL", &HA, 1, cAssembler.eAddrMode.ACC, 1))
        cInsts.Add(New cInstruction("ASL", &H6, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("ASL", &H16, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("ASL", &HE, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("ASL", &H1E, 3, cAssembler.eAddrMode.AX, 1))

        ' Relative branches carry one signed offset byte, hence length 2; the target is measured
        ' from the address after the two-byte instruction.
        cInsts.Add(New cInstruction("BCC", &H90, 2, cAssembler.eAddrMode.R, 1))
        cInsts.Add(New cInstruction("BCS", &HB0, 2, cAssembler.eAddrMode.R, 1))
        cInsts.Add(New cInstruction("BEQ", &HF0, 2, cAssembler.eAddrMode.R, 1))

        ' Only the direct-page and absolute BIT forms are in this block; the DX, AX and immediate
        ' forms are added in the 65816 block below.
        cInsts.Add(New cInstruction("BIT", &H24, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("BIT", &H2C, 3, cAssembler.eAddrMode.A, 1))

        cInsts.Add(New cInstruction("BMI", &H30, 2, cAssembler.eAddrMode.R, 1))
        cInsts.Add(New cInstruction("BNE", &HD0, 2, cAssembler.eAddrMode.R, 1))
        cInsts.Add(New cInstruction("BPL", &H10, 2, cAssembler.eAddrMode.R, 1))
        'BRA is under 65816 unique instructions below
        cInsts.Add(New cInstruction("BRK", &H0, 1, cAssembler.eAddrMode.SI, 1))
        cInsts.Add(New cInstruction("BVC", &H50, 2, cAssembler.eAddrMode.R, 1))
        cInsts.Add(New cInstruction("BVS", &H70, 2, cAssembler.eAddrMode.R, 1))

        cInsts.Add(New cInstruction("CLC", &H18, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("CLD", &HD8, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("CLI", &H58, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("CLV", &HB8, 1, cAssembler.eAddrMode.I, 1))

        ' CMP follows the same eight-mode pattern as ADC and AND, with one-byte operands for
        ' immediate, direct-page and indirect modes and two-byte operands for absolute modes.
        cInsts.Add(New cInstruction("CMP", &HC9, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("CMP", &HC5, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("CMP", &HD5, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("CMP", &HCD, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("CMP", &HDD, 3, cAssembler.eAddrMode.AX, 1))
        cInsts.Add(New cInstruction("CMP", &HD9, 3, cAssembler.eAddrMode.AY, 1))
        cInsts.Add(New cInstruction("CMP", &HC1, 2, cAssembler.eAddrMode.IX, 1))
        cInsts.Add(New cInstruction("CMP", &HD1, 2, cAssembler.eAddrMode.IY, 1))

        ' CPX and CPY are limited to immediate, direct page and absolute.
        cInsts.Add(New cInstruction("CPX", &HE0, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("CPX", &HE4, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("CPX", &HEC, 3, cAssembler.eAddrMode.A, 1))

        cInsts.Add(New cInstruction("CPY", &HC0, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("CPY", &HC4, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("CPY", &HCC, 3, cAssembler.eAddrMode.A, 1))

        ' DEC has no accumulator entry here; the ACC form under opcode &H3A is added among the
        ' 65816 instructions.
        cInsts.Add(New cInstruction("DEC", &HC6, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("DEC", &HD6, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("DEC", &HCE, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("DEC", &HDE, 3, cAssembler.eAddrMode.AX, 1))

        cInsts.Add(New cInstruction("DEX", &HCA, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("DEY", &H88, 1, cAssembler.eAddrMode.I, 1))

        ' EOR uses the full eight-mode set; the blank line inside the group does not change
        ' anything, since entries are only appended in order.
        cInsts.Add(New cInstruction("EOR", &H49, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("EOR", &H45, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("EOR", &H55, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("EOR", &H4D, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("EOR", &H5D, 3, cAssembler.eAddrMode.AX, 1))

        cInsts.Add(New cInstruction("EOR", &H59, 3, cAssembler.eAddrMode.AY, 1))
        cInsts.Add(New cInstruction("EOR", &H41, 2, cAssembler.eAddrMode.IX, 1))
        cInsts.Add(New cInstruction("EOR", &H51, 2, cAssembler.eAddrMode.IY, 1))

        ' As with DEC, the accumulator form of INC is added later under &H1A.
        cInsts.Add(New cInstruction("INC", &HE6, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("INC", &HF6, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("INC", &HEE, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("INC", &HFE, 3, cAssembler.eAddrMode.AX, 1))

        cInsts.Add(New cInstruction("INX", &HE8, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("INY", &HC8, 1, cAssembler.eAddrMode.I, 1))

        ' The absolute-indirect JMP (AI) still encodes a two-byte operand, the address of the
        ' pointer, so its length is 3 like the direct absolute form.
        cInsts.Add(New cInstruction("JMP", &H4C, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("JMP", &H6C, 3, cAssembler.eAddrMode.AI, 1))

        ' Only the two-byte absolute JSR is here; the long form (&H22) and the indexed form (&HFC)
        ' follow in the 65816 block.
        cInsts.Add(New cInstruction("JSR", &H20, 3, cAssembler.eAddrMode.A, 1))

        ' LDA has the complete eight-mode set, including immediate, since loads take a constant.
        cInsts.Add(New cInstruction("LDA", &HA9, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("LDA", &HA5, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("LDA", &HB5, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("LDA", &HAD, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("LDA", &HBD, 3, cAssembler.eAddrMode.AX, 1))
        cInsts.Add(New cInstruction("LDA", &HB9, 3, cAssembler.eAddrMode.AY, 1))
        cInsts.Add(New cInstruction("LDA", &HA1, 2, cAssembler.eAddrMode.IX, 1))
        cInsts.Add(New cInstruction("LDA", &HB1, 2, cAssembler.eAddrMode.IY, 1))

        ' LDX indexes by Y (DY, AY) instead of X, because X is the register being loaded.
        cInsts.Add(New cInstruction("LDX", &HA2, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("LDX", &HA6, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("LDX", &HB6, 2, cAssembler.eAddrMode.DY, 1))
        cInsts.Add(New cInstruction("LDX", &HAE, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("LDX", &HBE, 3, cAssembler.eAddrMode.AY, 1))

        ' LDY, in contrast, indexes by X in its DX and AX forms.
        cInsts.Add(New cInstruction("LDY", &HA0, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("LDY", &HA4, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("LDY", &HB4, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("LDY", &HAC, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("LDY", &HBC, 3, cAssembler.eAddrMode.AX, 1))

        ' LSR mirrors ASL: an operand-free accumulator form plus four memory forms.
        cInsts.Add(New cInstruction("LSR", &H4A, 1, cAssembler.eAddrMode.ACC, 1))
        cInsts.Add(New cInstruction("LSR", &H46, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("LSR", &H56, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("LSR", &H4E, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("LSR", &H5E, 3, cAssembler.eAddrMode.AX, 1))

        cInsts.Add(New cInstruction("NOP", &HEA, 1, cAssembler.eAddrMode.I, 1))

        ' ORA opcodes sit at the low end of the opcode range; &H9 and &HD are the immediate and
        ' absolute forms.
        cInsts.Add(New cInstruction("ORA", &H9, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("ORA", &H5, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("ORA", &H15, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("ORA", &HD, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("ORA", &H1D, 3, cAssembler.eAddrMode.AX, 1))
        cInsts.Add(New cInstruction("ORA", &H19, 3, cAssembler.eAddrMode.AY, 1))
        cInsts.Add(New cInstruction("ORA", &H1, 2, cAssembler.eAddrMode.IX, 1))
        cInsts.Add(New cInstruction("ORA", &H11, 2, cAssembler.eAddrMode.IY, 1))

        ' Push and pull of A and P are single-byte implied instructions; the 65816 block adds the
        ' other registers' push and pull opcodes.
        cInsts.Add(New cInstruction("PHA", &H48, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("PHP", &H8, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("PLA", &H68, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("PLP", &H28, 1, cAssembler.eAddrMode.I, 1))

        ' ROL and ROR keep the same five-mode shape as ASL and LSR.
        cInsts.Add(New cInstruction("ROL", &H2A, 1, cAssembler.eAddrMode.ACC, 1))
        cInsts.Add(New cInstruction("ROL", &H26, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("ROL", &H36, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("ROL", &H2E, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("ROL", &H3E, 3, cAssembler.eAddrMode.AX, 1))

        cInsts.Add(New cInstruction("ROR", &H6A, 1, cAssembler.eAddrMode.ACC, 1))
        cInsts.Add(New cInstruction("ROR", &H66, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("ROR", &H76, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("ROR", &H6E, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("ROR", &H7E, 3, cAssembler.eAddrMode.AX, 1))
        ' RTI and RTS take no operand; the return address they use sits on the stack, the bytes
        ' CurrentReturnAddress reads.
        cInsts.Add(New cInstruction("RTI", &H40, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("RTS", &H60, 1, cAssembler.eAddrMode.I, 1))

        ' SBC uses the same eight modes as ADC.
        cInsts.Add(New cInstruction("SBC", &HE9, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("SBC", &HE5, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("SBC", &HF5, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("SBC", &HED, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("SBC", &HFD, 3, cAssembler.eAddrMode.AX, 1))
        cInsts.Add(New cInstruction("SBC", &HF9, 3, cAssembler.eAddrMode.AY, 1))
        cInsts.Add(New cInstruction("SBC", &HE1, 2, cAssembler.eAddrMode.IX, 1))
        cInsts.Add(New cInstruction("SBC", &HF1, 2, cAssembler.eAddrMode.IY, 1))

        ' SEC, SED and SEI are the set counterparts of CLC, CLD and CLI above.
        cInsts.Add(New cInstruction("SEC", &H38, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("SED", &HF8, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("SEI", &H78, 1, cAssembler.eAddrMode.I, 1))

        ' STA has no immediate entry because a store needs a memory destination; its other seven
        ' modes match LDA's.
        cInsts.Add(New cInstruction("STA", &H85, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("STA", &H95, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("STA", &H8D, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("STA", &H9D, 3, cAssembler.eAddrMode.AX, 1))
        cInsts.Add(New cInstruction("STA", &H99, 3, cAssembler.eAddrMode.AY, 1))
        cInsts.Add(New cInstruction("STA", &H81, 2, cAssembler.eAddrMode.IX, 1))
        cInsts.Add(New cInstruction("STA", &H91, 2, cAssembler.eAddrMode.IY, 1))

        ' STX indexes by Y in its direct-page form, matching LDX.
        cInsts.Add(New cInstruction("STX", &H86, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("STX", &H96, 2, cAssembler.eAddrMode.DY, 1))
        cInsts.Add(New cInstruction("STX", &H8E, 3, cAssembler.eAddrMode.A, 1))

        ' STY keeps the X-indexed direct-page form.
        cInsts.Add(New cInstruction("STY", &H84, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("STY", &H94, 2, cAssembler.eAddrMode.DX, 1))
        cInsts.Add(New cInstruction("STY", &H8C, 3, cAssembler.eAddrMode.A, 1))

        ' Register transfers are single-byte implied instructions.
        cInsts.Add(New cInstruction("TAX", &HAA, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("TAY", &HA8, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("TSX", &HBA, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("TXA", &H8A, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("TXS", &H9A, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("TYA", &H98, 1, cAssembler.eAddrMode.I, 1))

        '65816 unique instructions
        cInsts.Add(New cInstruction("COP", &H2, 2, cAssembler.eAddrMode.SIG, 1))
        ' From here on, entries run in rising opcode order. Most trailing comments give the opcode
        ' in decimal, e.g. &HF is 15 and &H1F is 31. SR forms take one stack-offset byte.
        cInsts.Add(New cInstruction("ORA", &H3, 2, cAssembler.eAddrMode.SR, 1))
        cInsts.Add(New cInstruction("TSB", &H4, 2, cAssembler.eAddrMode.D, 1))
        cInsts.Add(New cInstruction("ORA", &H7, 2, cAssembler.eAddrMode.DL, 1))
        cInsts.Add(New cInstruction("PHD", &HB, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("TSB", &HC, 3, cAssembler.eAddrMode.A, 1))
        ' Long-address modes (AL, ALX) use length 4: opcode plus a three-byte address, low, high,
        ' then bank.
        cInsts.Add(New cInstruction("ORA", &HF, 4, cAssembler.eAddrMode.AL, 1)) '15
        cInsts.Add(New cInstruction("ORA", &H12, 2, cAssembler.eAddrMode.DI, 1)) '18
        cInsts.Add(New cInstruction("ORA", &H13, 2, cAssembler.eAddrMode.SIY, 1)) '19
        cInsts.Add(New cInstruction("TRB", &H14, 2, cAssembler.eAddrMode.D, 1)) '20
        ' DL and DIL forms take one direct-page byte pointing to a three-byte pointer, so the
        ' instruction itself is still only 2 bytes.
        cInsts.Add(New cInstruction("ORA", &H17, 2, cAssembler.eAddrMode.DIL, 1)) '23
        ' INC and INA share opcode &H1A in ACC mode, so either spelling produces the same byte.
        ' DEC/DEA at &H3A and JMP/JML at &HDC are paired the same way.
        cInsts.Add(New cInstruction("INC", &H1A, 1, cAssembler.eAddrMode.ACC, 1)) '26
        cInsts.Add(New cInstruction("INA", &H1A, 1, cAssembler.eAddrMode.ACC, 1)) '26
        cInsts.Add(New cInstruction("TCS", &H1B, 1, cAssembler.eAddrMode.I, 1)) '27
        cInsts.Add(New cInstruction("TRB", &H1C, 3, cAssembler.eAddrMode.A, 1)) '28
        cInsts.Add(New cInstruction("ORA", &H1F, 4, cAssembler.eAddrMode.ALX, 1)) '31
        ' The long JSR (&H22) uses the same 4-byte AL encoding as the long data accesses.
        cInsts.Add(New cInstruction("JSR", &H22, 4, cAssembler.eAddrMode.AL, 1)) '34
        cInsts.Add(New cInstruction("AND", &H23, 2, cAssembler.eAddrMode.SR, 1)) '35
        cInsts.Add(New cInstruction("AND", &H27, 2, cAssembler.eAddrMode.DL, 1)) '39
        cInsts.Add(New cInstruction("PLD", &H2B, 1, cAssembler.eAddrMode.I, 1)) '43
        cInsts.Add(New cInstruction("AND", &H2F, 4, cAssembler.eAddrMode.AL, 1)) '47
        cInsts.Add(New cInstruction("AND", &H32, 2, cAssembler.eAddrMode.DI, 1)) '50
        cInsts.Add(New cInstruction("AND", &H33, 2, cAssembler.eAddrMode.SIY, 1)) '51
        ' BIT gains direct-page X here and absolute X at &H3C; the immediate form is added at
        ' &H89.
        cInsts.Add(New cInstruction("BIT", &H34, 2, cAssembler.eAddrMode.DX, 1)) '52
        cInsts.Add(New cInstruction("AND", &H37, 2, cAssembler.eAddrMode.DIL, 1)) '55
        cInsts.Add(New cInstruction("DEC", &H3A, 1, cAssembler.eAddrMode.ACC, 1)) '58
        cInsts.Add(New cInstruction("DEA", &H3A, 1, cAssembler.eAddrMode.ACC, 1)) '58
        cInsts.Add(New cInstruction("TSC", &H3B, 1, cAssembler.eAddrMode.I, 1)) '59
        cInsts.Add(New cInstruction("BIT", &H3C, 3, cAssembler.eAddrMode.AX, 1)) '60
        cInsts.Add(New cInstruction("AND", &H3F, 4, cAssembler.eAddrMode.ALX, 1)) '63
        ' WDM is listed twice under different modes, and both entries give length 2, so whichever
        ' is matched reserves one operand byte after &H42.
        cInsts.Add(New cInstruction("WDM", &H42, 2, cAssembler.eAddrMode.I, 1)) '66
        cInsts.Add(New cInstruction("WDM", &H42, 2, cAssembler.eAddrMode.IMM, 1)) '66
        cInsts.Add(New cInstruction("EOR", &H43, 2, cAssembler.eAddrMode.SR, 1)) '67
        ' Block-move instructions (mode BM) take two operand bytes, the source and destination
        ' banks, giving length 3. MVN at &H54 has the same shape.
        cInsts.Add(New cInstruction("MVP", &H44, 3, cAssembler.eAddrMode.BM, 1)) '68
        cInsts.Add(New cInstruction("EOR", &H47, 2, cAssembler.eAddrMode.DL, 1)) '71
        cInsts.Add(New cInstruction("PHK", &H4B, 1, cAssembler.eAddrMode.I, 1)) '75
        cInsts.Add(New cInstruction("EOR", &H4F, 4, cAssembler.eAddrMode.AL, 1)) '79
        cInsts.Add(New cInstruction("EOR", &H52, 2, cAssembler.eAddrMode.DI, 1)) '82
        cInsts.Add(New cInstruction("EOR", &H53, 2, cAssembler.eAddrMode.SIY, 1)) '83
        cInsts.Add(New cInstruction("MVN", &H54, 3, cAssembler.eAddrMode.BM, 1)) '84
        cInsts.Add(New cInstruction("EOR", &H57, 2, cAssembler.eAddrMode.DIL, 1)) '87
        cInsts.Add(New cInstruction("PHY", &H5A, 1, cAssembler.eAddrMode.I, 1)) '90
        cInsts.Add(New cInstruction("TCD", &H5B, 1, cAssembler.eAddrMode.I, 1)) '91
        ' JMP &H5C is the long jump, with a 24-bit target in AL mode.
        cInsts.Add(New cInstruction("JMP", &H5C, 4, cAssembler.eAddrMode.AL, 1)) '92
        cInsts.Add(New cInstruction("EOR", &H5F, 4, cAssembler.eAddrMode.ALX, 1)) '95

        ' PER is recorded with mode A and length 3, i.e. a two-byte operand after the opcode.
        cInsts.Add(New cInstruction("PER", &H62, 3, cAssembler.eAddrMode.A, 1)) '98
        cInsts.Add(New cInstruction("ADC", &H63, 2, cAssembler.eAddrMode.SR, 1)) '99
        ' STZ appears in four modes across this block: D at &H64, DX at &H74, A at &H9C and AX at
        ' &H9E.
        cInsts.Add(New cInstruction("STZ", &H64, 2, cAssembler.eAddrMode.D, 1)) '100
        cInsts.Add(New cInstruction("ADC", &H67, 2, cAssembler.eAddrMode.DL, 1)) '103
        cInsts.Add(New cInstruction("RTL", &H6B, 1, cAssembler.eAddrMode.I, 1)) '107
        cInsts.Add(New cInstruction("ADC", &H6F, 4, cAssembler.eAddrMode.AL, 1)) '111
        cInsts.Add(New cInstruction("ADC", &H72, 2, cAssembler.eAddrMode.DI, 1)) '114
        cInsts.Add(New cInstruction("ADC", &H73, 2, cAssembler.eAddrMode.SIY, 1)) '115
        cInsts.Add(New cInstruction("STZ", &H74, 2, cAssembler.eAddrMode.DX, 1)) '116
        cInsts.Add(New cInstruction("ADC", &H77, 2, cAssembler.eAddrMode.DIL, 1)) '119
        cInsts.Add(New cInstruction("PLY", &H7A, 1, cAssembler.eAddrMode.I, 1)) '122
        cInsts.Add(New cInstruction("TDC", &H7B, 1, cAssembler.eAddrMode.I, 1)) '123
        ' This JMP uses mode IX with length 3, so its operand is two bytes, unlike the 2-byte IX
        ' entries in the base block. JSR &HFC at the end of the table has the same shape.
        cInsts.Add(New cInstruction("JMP", &H7C, 3, cAssembler.eAddrMode.IX, 1)) '124
        cInsts.Add(New cInstruction("ADC", &H7F, 4, cAssembler.eAddrMode.ALX, 1)) '127

        ' BRA is the unconditional form of the two-byte relative branches. BRL (mode RL) uses a
        ' two-byte offset, so its length is 3.
        cInsts.Add(New cInstruction("BRA", &H80, 2, cAssembler.eAddrMode.R, 1)) '128
        cInsts.Add(New cInstruction("BRL", &H82, 3, cAssembler.eAddrMode.RL, 1)) '130
        cInsts.Add(New cInstruction("STA", &H83, 2, cAssembler.eAddrMode.SR, 1)) '131
        cInsts.Add(New cInstruction("STA", &H87, 2, cAssembler.eAddrMode.DL, 1)) '135
        cInsts.Add(New cInstruction("BIT", &H89, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("PHB", &H8B, 1, cAssembler.eAddrMode.I, 1)) '139
        cInsts.Add(New cInstruction("STA", &H8F, 4, cAssembler.eAddrMode.AL, 1)) '143
        cInsts.Add(New cInstruction("STA", &H92, 2, cAssembler.eAddrMode.DI, 1)) '146
        cInsts.Add(New cInstruction("STA", &H93, 2, cAssembler.eAddrMode.SIY, 1)) '147
        cInsts.Add(New cInstruction("STA", &H97, 2, cAssembler.eAddrMode.DIL, 1)) '151
        cInsts.Add(New cInstruction("TXY", &H9B, 1, cAssembler.eAddrMode.I, 1)) '155
        cInsts.Add(New cInstruction("STZ", &H9C, 3, cAssembler.eAddrMode.A, 1)) '156
        cInsts.Add(New cInstruction("STZ", &H9E, 3, cAssembler.eAddrMode.AX, 1)) '158
        cInsts.Add(New cInstruction("STA", &H9F, 4, cAssembler.eAddrMode.ALX, 1)) '159

        cInsts.Add(New cInstruction("LDA", &HA3, 2, cAssembler.eAddrMode.SR, 1)) '163
        cInsts.Add(New cInstruction("LDA", &HA7, 2, cAssembler.eAddrMode.DL, 1)) '167
        cInsts.Add(New cInstruction("PLB", &HAB, 1, cAssembler.eAddrMode.I, 1)) '171
        cInsts.Add(New cInstruction("LDA", &HAF, 4, cAssembler.eAddrMode.AL, 1)) '175
        cInsts.Add(New cInstruction("LDA", &HB2, 2, cAssembler.eAddrMode.DI, 1)) '178
        cInsts.Add(New cInstruction("LDA", &HB3, 2, cAssembler.eAddrMode.SIY, 1)) '179
        cInsts.Add(New cInstruction("LDA", &HB7, 2, cAssembler.eAddrMode.DIL, 1)) '183
        cInsts.Add(New cInstruction("TYX", &HBB, 1, cAssembler.eAddrMode.I, 1)) '187
        cInsts.Add(New cInstruction("LDA", &HBF, 4, cAssembler.eAddrMode.ALX, 1)) '191
        ' REP and SEP take one immediate byte, a mask of status bits to clear (REP) or set (SEP).
        cInsts.Add(New cInstruction("REP", &HC2, 2, cAssembler.eAddrMode.IMM, 1)) '194
        cInsts.Add(New cInstruction("CMP", &HC3, 2, cAssembler.eAddrMode.SR, 1)) '195
        cInsts.Add(New cInstruction("CMP", &HC7, 2, cAssembler.eAddrMode.DL, 1)) '199
        cInsts.Add(New cInstruction("WAI", &HCB, 1, cAssembler.eAddrMode.I, 1)) '203
        cInsts.Add(New cInstruction("CMP", &HCF, 4, cAssembler.eAddrMode.AL, 1)) '207
        cInsts.Add(New cInstruction("CMP", &HD2, 2, cAssembler.eAddrMode.DI, 1)) '210
        cInsts.Add(New cInstruction("CMP", &HD3, 2, cAssembler.eAddrMode.SIY, 1)) '211
        ' PEI is listed with mode DI: one direct-page byte, total length 2.
        cInsts.Add(New cInstruction("PEI", &HD4, 2, cAssembler.eAddrMode.DI, 1))
        cInsts.Add(New cInstruction("CMP", &HD7, 2, cAssembler.eAddrMode.DIL, 1))
        cInsts.Add(New cInstruction("PHX", &HDA, 1, cAssembler.eAddrMode.I, 1))
        cInsts.Add(New cInstruction("STP", &HDB, 1, cAssembler.eAddrMode.I, 1)) '219
        ' JMP and JML both map to &HDC in mode AIIndirectLabel with a two-byte operand.
        cInsts.Add(New cInstruction("JMP", &HDC, 3, cAssembler.eAddrMode.AIIndirectLabel, 1)) '220
        cInsts.Add(New cInstruction("JML", &HDC, 3, cAssembler.eAddrMode.AIIndirectLabel, 1)) '220
        cInsts.Add(New cInstruction("CMP", &HDF, 4, cAssembler.eAddrMode.ALX, 1)) '223

        cInsts.Add(New cInstruction("SEP", &HE2, 2, cAssembler.eAddrMode.IMM, 1)) '226
        cInsts.Add(New cInstruction("SBC", &HE3, 2, cAssembler.eAddrMode.SR, 1)) '227
        cInsts.Add(New cInstruction("SBC", &HE7, 2, cAssembler.eAddrMode.DL, 1)) '231
        cInsts.Add(New cInstruction("XBA", &HEB, 1, cAssembler.eAddrMode.I, 1)) '235
        cInsts.Add(New cInstruction("CPX", &HEC, 2, cAssembler.eAddrMode.IMM, 1))
        cInsts.Add(New cInstruction("SBC", &HEF, 4, cAssembler.eAddrMode.AL, 1)) '239
        cInsts.Add(New cInstruction("SBC", &HF2, 2, cAssembler.eAddrMode.DI, 1)) '242
        cInsts.Add(New cInstruction("SBC", &HF3, 2, cAssembler.eAddrMode.SIY, 1)) '243
        ' PEA pushes its two-byte operand, recorded as absolute mode with length 3.
        cInsts.Add(New cInstruction("PEA", &HF4, 3, cAssembler.eAddrMode.A, 1))
        cInsts.Add(New cInstruction("SBC", &HF7, 2, cAssembler.eAddrMode.DIL, 1)) '247
        cInsts.Add(New cInstruction("PLX", &HFA, 1, cAssembler.eAddrMode.I, 1)) '250
        ' XCE, like XBA above, is a single-byte implied instruction.
        cInsts.Add(New cInstruction("XCE", &HFB, 1, cAssembler.eAddrMode.I, 1)) '251
        cInsts.Add(New cInstruction("JSR", &HFC, 3, cAssembler.eAddrMode.IX, 1)) '252
        cInsts.Add(New cInstruction("SBC", &HFF, 4, cAssembler.eAddrMode.ALX, 1)) '255

    End Sub

    ''' <summary>
    ''' Rebuilds the 16-bit return address held just above the stack pointer in m_byBuffer, low byte
    ''' at the lower index and high byte above it. m_SPReg is used directly as the index, with no
    ''' page offset added, and the two bytes are returned as stored with no adjustment. If m_SPReg +
    ''' 2 lies beyond the end of m_byBuffer, the read fails.
    ''' </summary>
    Public Function CurrentReturnAddress() As Integer

        ' The stack pointer sits one below the last byte pushed, so the high byte is at m_SPReg +
        ' 2 and the low byte at m_SPReg + 1.
        Dim ptr As Integer = m_SPReg + 2 'pre-increment pointer
        Dim h As Byte = m_byBuffer(ptr) 'get the high return byte
        ptr -= 1 '...and decrement our pointer
        Dim l As Byte = m_byBuffer(ptr) 'get the low return byte

        ' Multiplying the Byte by the Integer 256 is done in Integer arithmetic, so it does not
        ' overflow a byte. Example: m_SPReg = 250, m_byBuffer(252) = &H12, m_byBuffer(251) = &H34
        ' gives &H12 * 256 + &H34 = 4660 (&H1234).
        Return (h * 256) + l

    End Function

End Class
