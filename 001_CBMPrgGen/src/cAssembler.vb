Option Compare Text
Imports CBMPrgGen.Constants
Imports FastColoredTextBoxNS
Imports System.IO
Imports System.Windows
Imports CBMBorders
Imports System.Text

Partial Public Class cAssembler
    ''' <summary>
    ''' Instruction table that New fills; both FindInstruction overloads and
    ''' FindPreprocessorInstruction scan it front to back, so the order of entries decides which
    ''' entry each lookup returns.
    ''' </summary>
    Private cInsts As List(Of cInstruction)
    ''' <summary>
    ''' Created empty in New; nothing in this part of the class adds to it.
    ''' </summary>
    Private cLabels As List(Of cLabel)
    ''' <summary>
    ''' Created in New before the instruction table is built; like the other lists here, it starts
    ''' empty for each new assembler.
    ''' </summary>
    Private cVars As List(Of cAsmVar)

    ''' <summary>
    ''' Created empty near the end of New, after the instruction table and scope values are set.
    ''' </summary>
    Private cLongAITransitions As List(Of cLongAITrans)

    ''' <summary>
    ''' Created empty in New, together with a fresh cAssemblyFile for m_oCurrentAssemblySource, so
    ''' there is always a current source object even before any file is pushed.
    ''' </summary>
    Private m_lAssemblyStack As Stack(Of cAssemblyFile)
    Private m_oCurrentAssemblySource As cAssemblyFile

    ''' <summary>
    ''' A VB Collection rather than a typed list, created empty in New; m_nCurrentPrg starts at 0
    ''' alongside it.
    ''' </summary>
    Private m_cPrograms As Collection
    Private m_nCurrentPrg As Integer
    Private m_oCurrentPrg As cPrg

    Private m_bGotStartAddress As Boolean

    ''' <summary>
    ''' Set to 1 in New; passes are numbered from 1, not 0.
    ''' </summary>
    Private m_nPass As Integer
    ''' <summary>
    ''' Starts True in New, so lines are parsed until something turns this off.
    ''' </summary>
    Private m_bParseLine As Boolean
    Private m_nErrLineNo As Integer
    ''' <summary>
    ''' Not set in New, so it holds the Integer default of 0 until assembly code assigns it.
    ''' </summary>
    Private m_nPC As Integer
    ''' <summary>
    ''' Set to 1 in New, because line numbers are 1-based.
    ''' </summary>
    Private m_nGlobalLineNumber As Integer
    Private m_bCreatedPrg As Boolean

    Private m_nTotalMacroLines As Integer
    Private m_nExpandedMacroLines As Integer
    Private m_nMacrosExpanded As Integer

    Private m_nIgnoredLines As Integer

    Private m_bIgnoringLines As Boolean

    ''' <summary>
    ''' Copied from cfgOptimiseZP once in New, so changing the setting later does not affect an
    ''' assembler that already exists.
    ''' </summary>
    Private m_bOptimiseZP As Boolean

    ''' <summary>
    ''' Reset to 0 in New, so each assembler instance starts with no warnings counted.
    ''' </summary>
    Private m_nAssemblyWarning As Integer
    Private m_nInstAddress As Integer
    ''' <summary>
    ''' Copied from cfgIncStartAddr once in New; later changes to the setting do not reach this
    ''' instance.
    ''' </summary>
    Private m_bIncludeStartAddress As Boolean

    ''' <summary>
    ''' Created at declaration, before the constructor body runs.
    ''' </summary>
    Private szBinDump As New StringBuilder

    ''' <summary>
    ''' Set in New to the sentinel "~!~GLOBAL~!~", the same value given to m_szPreviousScope, so
    ''' both start in the global scope.
    ''' </summary>
    Private m_szCurrentScope As String
    Private m_szPreviousScope As String
    ''' <summary>
    ''' A VB Collection created empty in New; m_bInMacroExpansion, m_szMacroFile and
    ''' m_nMacronameLineNo are reset alongside it.
    ''' </summary>
    Private m_cMacros As Collection
    Private m_nMacroLineIndex As Integer
    Private m_bMacroExpanded As Boolean
    Private m_lMacroLines As List(Of String)
    Private m_bInMacroExpansion As Boolean
    Private m_szMacroFile As String
    Private m_nMacronameLineNo As Integer

    ' Allow for nested of files
    Private m_nCurrentFileLevel

    Private m_szPrgName As String

    ''' <summary>
    ''' Given 0 here and again in New, so the value is 0 whichever initialiser a reader checks.
    ''' </summary>
    Private m_nIfDefSkip As Integer = 0
    Private m_nIncAsmLineNumber As Integer = 0
    Private m_bProcessedIncAsm As Boolean = False
    Private m_nBreakpointOffset As Integer = 0

    Private m_bgIgnoreVarLabError = False

    ''' <summary>
    ''' Copied from cfgHiLoOperator in New, and read only once per instance.
    ''' </summary>
    Private m_bHiLoPrecedence As Boolean

    Private m_nRepeat As Integer = 0
    ''' <summary>
    ''' Created at declaration, so it already exists when New runs.
    ''' </summary>
    Private m_lRepeat As New List(Of Byte)

    ' Assembly symbolic debugging
    Private m_bDebugAuto As Boolean = False
    Private m_bDebugBaseHex As Boolean = True
    Private m_nDebugPass As Integer = 0
    Private m_bDebugHighlight As Boolean = False

    ''' <summary>
    ''' Built near the end of New with the project's target machine type at that moment, and then
    ''' has its character translation flag set to True.
    ''' </summary>
    Private oCharTrans As cCharTrans

    Private m_bCanRelocateFirstOp As Boolean = False
    Private m_bCanRelocateSecondOp As Boolean = False

    Private m_nInvalidBranchOffset As Integer = 0

    ''' <summary>
    ''' Created at declaration, so every assembler instance has its own parser before the
    ''' constructor body starts.
    ''' </summary>
    Private m_oExpression As ExpressionParser = New ExpressionParser()

    ''' <summary>
    ''' The machine type is read when the assembler is created. The project's target must therefore
    ''' be set first, and later changes do not reach this instance.
    ''' </summary>
    Public m_oBasic As New CBasic(frmMain.m_project.TargetMachineType)
    ''' <summary>
    ''' Public and 0 by default; callers may set it after construction.
    ''' </summary>
    Public m_nOverrideStartAddress As Integer = 0
    Public m_nOverrideEndAddress As Integer = 0


    Public m_nIncBinCount = 1

    ''' <summary>
    ''' The constructor creates the lists and collections, then builds the instruction table one
    ''' mnemonic at a time in alphabetical order. After that, and only when cfgUseIllegalOpcodes is
    ''' set, it adds the undocumented opcodes. It finishes by copying the settings and resetting the
    ''' pass, line, scope and macro state. Because the table is built only here, toggling
    ''' cfgUseIllegalOpcodes affects only assemblers created afterwards.
    ''' </summary>
    Public Sub New()
        ' Local alias for My.Settings that the end of New uses for the configuration reads; the
        ' undocumented-opcode check reads My.Settings directly, which is the same settings object.
        Dim cSettings = My.Settings
        Dim nBpCount As Integer

        ' Initialise array of instructions
        cInsts = New List(Of cInstruction)
        ' Each collection is created here rather than at declaration, so a new assembler never
        ' shares lists with an earlier one.
        cLabels = New List(Of cLabel)

        m_lAssemblyStack = New Stack(Of cAssemblyFile)
        ' A current source object exists from the start, so code that reads
        ' m_oCurrentAssemblySource does not depend on a file having been pushed first.
        m_oCurrentAssemblySource = New cAssemblyFile

        ' 500 is only the initial capacity; the list grows past it.
        cVars = New List(Of cAsmVar)(500)

        ' m_nCurrentPrg is set to 0 later in New to go with this empty collection.
        m_cPrograms = New Collection

        ' ADC
        cInsts.Add(New cInstruction("ADC", &H69, 2, ADDR_MODES.IMMEDIATE, 1))
        ' Zero page and absolute are separate entries with different lengths. For example, LDA $FB
        ' takes 2 bytes, while LDA $00FB in absolute mode takes 3, so the chosen mode decides the
        ' size.
        cInsts.Add(New cInstruction("ADC", &H65, 2, ADDR_MODES.ZEROPAGE, 1))
        ' Zero page X-indexed is 2 bytes like plain zero page, because the indexed address still
        ' fits in one operand byte.
        cInsts.Add(New cInstruction("ADC", &H75, 2, ADDR_MODES.ZEROPAGEX, 1))
        ' Absolute forms take 3 bytes: the opcode plus a 2-byte address.
        cInsts.Add(New cInstruction("ADC", &H6D, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("ADC", &H7D, 3, ADDR_MODES.ABSOLUTEX, 1))
        cInsts.Add(New cInstruction("ADC", &H79, 3, ADDR_MODES.ABSOLUTEY, 1))
        ' Both indirect indexed forms take 2 bytes, because their operand is a single byte.
        cInsts.Add(New cInstruction("ADC", &H61, 2, ADDR_MODES.INDIRECTX, 1))
        cInsts.Add(New cInstruction("ADC", &H71, 2, ADDR_MODES.INDIRECTY, 1))

        ' AND
        cInsts.Add(New cInstruction("AND", &H29, 2, ADDR_MODES.IMMEDIATE, 1))
        cInsts.Add(New cInstruction("AND", &H25, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("AND", &H35, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("AND", &H2D, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("AND", &H3D, 3, ADDR_MODES.ABSOLUTEX, 1))
        cInsts.Add(New cInstruction("AND", &H39, 3, ADDR_MODES.ABSOLUTEY, 1))
        cInsts.Add(New cInstruction("AND", &H21, 2, ADDR_MODES.INDIRECTX, 1))
        cInsts.Add(New cInstruction("AND", &H31, 2, ADDR_MODES.INDIRECTY, 1))

        ' ASL
        cInsts.Add(New cInstruction("ASL", &HA, 1, ADDR_MODES.ACCUMULATOR, 1))
        ' Shift and rotate instructions have an ACCUMULATOR entry of 1 byte in place of an
        ' IMMEDIATE one, so a lookup of ASL in IMMEDIATE mode returns -2.
        cInsts.Add(New cInstruction("ASL", &H6, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("ASL", &H16, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("ASL", &HE, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("ASL", &H1E, 3, ADDR_MODES.ABSOLUTEX, 1))

        ' BCC
        cInsts.Add(New cInstruction("BCC", &H90, 2, ADDR_MODES.RELATIVE, 1))

        ' BCS
        cInsts.Add(New cInstruction("BCS", &HB0, 2, ADDR_MODES.RELATIVE, 1))

        ' BEQ
        cInsts.Add(New cInstruction("BEQ", &HF0, 2, ADDR_MODES.RELATIVE, 1))

        ' BIT
        cInsts.Add(New cInstruction("BIT", &H24, 2, ADDR_MODES.ZEROPAGE, 1))
        ' BIT has only zero page and absolute entries, so any indexed mode for BIT is reported as
        ' -2 by the mode lookup.
        cInsts.Add(New cInstruction("BIT", &H2C, 3, ADDR_MODES.ABSOLUTE, 1))

        ' BMI
        cInsts.Add(New cInstruction("BMI", &H30, 2, ADDR_MODES.RELATIVE, 1))

        ' BNE
        cInsts.Add(New cInstruction("BNE", &HD0, 2, ADDR_MODES.RELATIVE, 1))

        ' BPL
        cInsts.Add(New cInstruction("BPL", &H10, 2, ADDR_MODES.RELATIVE, 1))

        ' BRK
        cInsts.Add(New cInstruction("BRK", &H0, 1, ADDR_MODES.IMPLIED, 1))

        ' BVC
        cInsts.Add(New cInstruction("BVC", &H50, 2, ADDR_MODES.RELATIVE, 1))

        ' BVS
        cInsts.Add(New cInstruction("BVS", &H70, 2, ADDR_MODES.RELATIVE, 1))

        ' CLC
        cInsts.Add(New cInstruction("CLC", &H18, 1, ADDR_MODES.IMPLIED, 1))

        ' CLD
        cInsts.Add(New cInstruction("CLD", &HD8, 1, ADDR_MODES.IMPLIED, 1))

        ' CLI
        cInsts.Add(New cInstruction("CLI", &H58, 1, ADDR_MODES.IMPLIED, 1))

        ' CLV
        cInsts.Add(New cInstruction("CLV", &HB8, 1, ADDR_MODES.IMPLIED, 1))

        ' CMP
        cInsts.Add(New cInstruction("CMP", &HC9, 2, ADDR_MODES.IMMEDIATE, 1))
        cInsts.Add(New cInstruction("CMP", &HC5, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("CMP", &HD5, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("CMP", &HCD, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("CMP", &HDD, 3, ADDR_MODES.ABSOLUTEX, 1))
        cInsts.Add(New cInstruction("CMP", &HD9, 3, ADDR_MODES.ABSOLUTEY, 1))
        cInsts.Add(New cInstruction("CMP", &HC1, 2, ADDR_MODES.INDIRECTX, 1))
        cInsts.Add(New cInstruction("CMP", &HD1, 2, ADDR_MODES.INDIRECTY, 1))

        ' CPX
        cInsts.Add(New cInstruction("CPX", &HE0, 2, ADDR_MODES.IMMEDIATE, 1))
        cInsts.Add(New cInstruction("CPX", &HE4, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("CPX", &HEC, 3, ADDR_MODES.ABSOLUTE, 1))

        ' CPY
        cInsts.Add(New cInstruction("CPY", &HC0, 2, ADDR_MODES.IMMEDIATE, 1))
        cInsts.Add(New cInstruction("CPY", &HC4, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("CPY", &HCC, 3, ADDR_MODES.ABSOLUTE, 1))

        ' DEC
        cInsts.Add(New cInstruction("DEC", &HC6, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("DEC", &HD6, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("DEC", &HCE, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("DEC", &HDE, 3, ADDR_MODES.ABSOLUTEX, 1))

        ' DEX
        cInsts.Add(New cInstruction("DEX", &HCA, 1, ADDR_MODES.IMPLIED, 1))

        ' DEY
        cInsts.Add(New cInstruction("DEY", &H88, 1, ADDR_MODES.IMPLIED, 1))

        ' EOR
        cInsts.Add(New cInstruction("EOR", &H49, 2, ADDR_MODES.IMMEDIATE, 1))
        cInsts.Add(New cInstruction("EOR", &H45, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("EOR", &H55, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("EOR", &H4D, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("EOR", &H5D, 3, ADDR_MODES.ABSOLUTEX, 1))
        cInsts.Add(New cInstruction("EOR", &H59, 3, ADDR_MODES.ABSOLUTEY, 1))
        cInsts.Add(New cInstruction("EOR", &H41, 2, ADDR_MODES.INDIRECTX, 1))
        cInsts.Add(New cInstruction("EOR", &H51, 2, ADDR_MODES.INDIRECTY, 1))

        ' INC
        cInsts.Add(New cInstruction("INC", &HE6, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("INC", &HF6, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("INC", &HEE, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("INC", &HFE, 3, ADDR_MODES.ABSOLUTEX, 1))

        ' INX
        cInsts.Add(New cInstruction("INX", &HE8, 1, ADDR_MODES.IMPLIED, 1))

        ' INY
        cInsts.Add(New cInstruction("INY", &HC8, 1, ADDR_MODES.IMPLIED, 1))

        ' JMP
        cInsts.Add(New cInstruction("JMP", &H4C, 3, ADDR_MODES.ABSOLUTE, 1))
        ' Indirect JMP takes 3 bytes because its operand is the 16-bit address of the pointer, not
        ' of the target.
        cInsts.Add(New cInstruction("JMP", &H6C, 3, ADDR_MODES.INDIRECT, 1))

        ' JSR
        cInsts.Add(New cInstruction("JSR", &H20, 3, ADDR_MODES.ABSOLUTE, 1))

        ' LDA
        cInsts.Add(New cInstruction("LDA", &HA9, 2, ADDR_MODES.IMMEDIATE, 1))
        ' LDA has the full set of eight modes, the same pattern as ADC, AND, CMP, EOR, ORA and
        ' SBC.
        cInsts.Add(New cInstruction("LDA", &HA5, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("LDA", &HB5, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("LDA", &HAD, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("LDA", &HBD, 3, ADDR_MODES.ABSOLUTEX, 1))
        cInsts.Add(New cInstruction("LDA", &HB9, 3, ADDR_MODES.ABSOLUTEY, 1))
        cInsts.Add(New cInstruction("LDA", &HA1, 2, ADDR_MODES.INDIRECTX, 1))
        cInsts.Add(New cInstruction("LDA", &HB1, 2, ADDR_MODES.INDIRECTY, 1))

        ' LDX
        cInsts.Add(New cInstruction("LDX", &HA2, 2, ADDR_MODES.IMMEDIATE, 1))
        cInsts.Add(New cInstruction("LDX", &HA6, 2, ADDR_MODES.ZEROPAGE, 1))
        ' LDX indexes by Y instead of X. For example, FindInstruction("LDX", ZEROPAGEX, ...)
        ' matches the mnemonic but no mode and returns -2, while ZEROPAGEY finds this 2-byte
        ' entry.
        cInsts.Add(New cInstruction("LDX", &HB6, 2, ADDR_MODES.ZEROPAGEY, 1))
        cInsts.Add(New cInstruction("LDX", &HAE, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("LDX", &HBE, 3, ADDR_MODES.ABSOLUTEY, 1))

        ' LDY
        cInsts.Add(New cInstruction("LDY", &HA0, 2, ADDR_MODES.IMMEDIATE, 1))
        cInsts.Add(New cInstruction("LDY", &HA4, 2, ADDR_MODES.ZEROPAGE, 1))
        ' LDY is the reverse of LDX and indexes by X only, so ABSOLUTEY for LDY returns -2.
        cInsts.Add(New cInstruction("LDY", &HB4, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("LDY", &HAC, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("LDY", &HBC, 3, ADDR_MODES.ABSOLUTEX, 1))

        ' LSR
        cInsts.Add(New cInstruction("LSR", &H4A, 1, ADDR_MODES.ACCUMULATOR, 1))
        cInsts.Add(New cInstruction("LSR", &H46, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("LSR", &H56, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("LSR", &H4E, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("LSR", &H5E, 3, ADDR_MODES.ABSOLUTEX, 1))

        ' NOP
        cInsts.Add(New cInstruction("NOP", &HEA, 1, ADDR_MODES.IMPLIED, 1))

        ' ORA
        cInsts.Add(New cInstruction("ORA", &H9, 2, ADDR_MODES.IMMEDIATE, 1))
        cInsts.Add(New cInstruction("ORA", &H5, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("ORA", &H15, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("ORA", &HD, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("ORA", &H1D, 3, ADDR_MODES.ABSOLUTEX, 1))
        cInsts.Add(New cInstruction("ORA", &H19, 3, ADDR_MODES.ABSOLUTEY, 1))
        cInsts.Add(New cInstruction("ORA", &H1, 2, ADDR_MODES.INDIRECTX, 1))
        cInsts.Add(New cInstruction("ORA", &H11, 2, ADDR_MODES.INDIRECTY, 1))

        ' PHA
        cInsts.Add(New cInstruction("PHA", &H48, 1, ADDR_MODES.IMPLIED, 1))

        ' PHP
        cInsts.Add(New cInstruction("PHP", &H8, 1, ADDR_MODES.IMPLIED, 1))

        ' PLA
        cInsts.Add(New cInstruction("PLA", &H68, 1, ADDR_MODES.IMPLIED, 1))

        ' PLP
        cInsts.Add(New cInstruction("PLP", &H28, 1, ADDR_MODES.IMPLIED, 1))

        ' ROL
        cInsts.Add(New cInstruction("ROL", &H2A, 1, ADDR_MODES.ACCUMULATOR, 1))
        cInsts.Add(New cInstruction("ROL", &H26, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("ROL", &H36, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("ROL", &H2E, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("ROL", &H3E, 3, ADDR_MODES.ABSOLUTEX, 1))

        ' ROR
        cInsts.Add(New cInstruction("ROR", &H6A, 1, ADDR_MODES.ACCUMULATOR, 1))
        cInsts.Add(New cInstruction("ROR", &H66, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("ROR", &H76, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("ROR", &H6E, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("ROR", &H7E, 3, ADDR_MODES.ABSOLUTEX, 1))

        ' RTI
        cInsts.Add(New cInstruction("RTI", &H40, 1, ADDR_MODES.IMPLIED, 1))

        ' RTS
        cInsts.Add(New cInstruction("RTS", &H60, 1, ADDR_MODES.IMPLIED, 1))

        ' SBC
        cInsts.Add(New cInstruction("SBC", &HE9, 2, ADDR_MODES.IMMEDIATE, 1))
        cInsts.Add(New cInstruction("SBC", &HE5, 2, ADDR_MODES.ZEROPAGE, 1))
        cInsts.Add(New cInstruction("SBC", &HF5, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("SBC", &HED, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("SBC", &HFD, 3, ADDR_MODES.ABSOLUTEX, 1))
        cInsts.Add(New cInstruction("SBC", &HF9, 3, ADDR_MODES.ABSOLUTEY, 1))
        cInsts.Add(New cInstruction("SBC", &HE1, 2, ADDR_MODES.INDIRECTX, 1))
        cInsts.Add(New cInstruction("SBC", &HF1, 2, ADDR_MODES.INDIRECTY, 1))

        ' SEC
        cInsts.Add(New cInstruction("SEC", &H38, 1, ADDR_MODES.IMPLIED, 1))

        ' SED
        cInsts.Add(New cInstruction("SED", &HF8, 1, ADDR_MODES.IMPLIED, 1))

        ' SEI
        cInsts.Add(New cInstruction("SEI", &H78, 1, ADDR_MODES.IMPLIED, 1))

        ' STA
        cInsts.Add(New cInstruction("STA", &H85, 2, ADDR_MODES.ZEROPAGE, 1))
        ' STA has no IMMEDIATE entry, so FindInstruction("STA", IMMEDIATE, ...) returns -2 rather
        ' than -1.
        cInsts.Add(New cInstruction("STA", &H95, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("STA", &H8D, 3, ADDR_MODES.ABSOLUTE, 1))
        cInsts.Add(New cInstruction("STA", &H9D, 3, ADDR_MODES.ABSOLUTEX, 1))
        cInsts.Add(New cInstruction("STA", &H99, 3, ADDR_MODES.ABSOLUTEY, 1))
        cInsts.Add(New cInstruction("STA", &H81, 2, ADDR_MODES.INDIRECTX, 1))
        cInsts.Add(New cInstruction("STA", &H91, 2, ADDR_MODES.INDIRECTY, 1))

        ' STX
        cInsts.Add(New cInstruction("STX", &H86, 2, ADDR_MODES.ZEROPAGE, 1))
        ' As with LDX, the indexed zero page store for STX uses Y, and there is no indexed
        ' absolute form for it.
        cInsts.Add(New cInstruction("STX", &H96, 2, ADDR_MODES.ZEROPAGEY, 1))
        cInsts.Add(New cInstruction("STX", &H8E, 3, ADDR_MODES.ABSOLUTE, 1))

        ' STY 
        cInsts.Add(New cInstruction("STY", &H84, 2, ADDR_MODES.ZEROPAGE, 1))
        ' STY has a zero page X entry but no absolute X entry, so ABSOLUTEX for STY returns -2.
        cInsts.Add(New cInstruction("STY", &H94, 2, ADDR_MODES.ZEROPAGEX, 1))
        cInsts.Add(New cInstruction("STY", &H8C, 3, ADDR_MODES.ABSOLUTE, 1))

        ' TAX
        cInsts.Add(New cInstruction("TAX", &HAA, 1, ADDR_MODES.IMPLIED, 1))

        ' TAY
        cInsts.Add(New cInstruction("TAY", &HA8, 1, ADDR_MODES.IMPLIED, 1))

        ' TSX
        cInsts.Add(New cInstruction("TSX", &HBA, 1, ADDR_MODES.IMPLIED, 1))

        ' TXA
        cInsts.Add(New cInstruction("TXA", &H8A, 1, ADDR_MODES.IMPLIED, 1))

        ' TXS
        cInsts.Add(New cInstruction("TXS", &H9A, 1, ADDR_MODES.IMPLIED, 1))

        ' TYA
        cInsts.Add(New cInstruction("TYA", &H98, 1, ADDR_MODES.IMPLIED, 1))

        ' Only add undocumented instructions as configured
        If My.Settings.cfgUseIllegalOpcodes Then
            'ASO (ASL+ORA)
            cInsts.Add(New cInstruction("ASO", &HF, 3, ADDR_MODES.ABSOLUTE, 1))
            ' These mnemonics exist in the table only when cfgUseIllegalOpcodes was set at
            ' construction. Without it, FindInstruction("ASO", ...) returns -1, and
            ' FindPreprocessorInstruction falls back on the documented mnemonics alone for its
            ' prefix test.
            cInsts.Add(New cInstruction("ASO", &H1F, 3, ADDR_MODES.ABSOLUTEX, 1))
            cInsts.Add(New cInstruction("ASO", &H1B, 3, ADDR_MODES.ABSOLUTEY, 1))
            cInsts.Add(New cInstruction("ASO", &H7, 2, ADDR_MODES.ZEROPAGE, 1))
            cInsts.Add(New cInstruction("ASO", &H17, 2, ADDR_MODES.ZEROPAGEX, 1))
            cInsts.Add(New cInstruction("ASO", &H3, 2, ADDR_MODES.INDIRECTX, 1))
            cInsts.Add(New cInstruction("ASO", &H13, 2, ADDR_MODES.INDIRECTY, 1))

            ' RLA (ROL+AND)
            cInsts.Add(New cInstruction("RLA", &H2F, 3, ADDR_MODES.ABSOLUTE, 1))
            cInsts.Add(New cInstruction("RLA", &H3F, 3, ADDR_MODES.ABSOLUTEX, 1))
            cInsts.Add(New cInstruction("RLA", &H3B, 3, ADDR_MODES.ABSOLUTEY, 1))
            cInsts.Add(New cInstruction("RLA", &H27, 2, ADDR_MODES.ZEROPAGE, 1))
            cInsts.Add(New cInstruction("RLA", &H37, 2, ADDR_MODES.ZEROPAGEX, 1))
            cInsts.Add(New cInstruction("RLA", &H23, 2, ADDR_MODES.INDIRECTX, 1))
            cInsts.Add(New cInstruction("RLA", &H33, 2, ADDR_MODES.INDIRECTY, 1))

            'LSE (LSR+EOR)
            cInsts.Add(New cInstruction("LSE", &H4F, 3, ADDR_MODES.ABSOLUTE, 1))
            cInsts.Add(New cInstruction("LSE", &H5F, 3, ADDR_MODES.ABSOLUTEX, 1))
            cInsts.Add(New cInstruction("LSE", &H5B, 3, ADDR_MODES.ABSOLUTEY, 1))
            cInsts.Add(New cInstruction("LSE", &H47, 2, ADDR_MODES.ZEROPAGE, 1))
            cInsts.Add(New cInstruction("LSE", &H57, 2, ADDR_MODES.ZEROPAGEX, 1))
            cInsts.Add(New cInstruction("LSE", &H43, 2, ADDR_MODES.INDIRECTX, 1))
            cInsts.Add(New cInstruction("LSE", &H53, 2, ADDR_MODES.INDIRECTY, 1))

            'RRA (ROR+ADC)
            cInsts.Add(New cInstruction("RRA", &H6F, 3, ADDR_MODES.ABSOLUTE, 1))
            cInsts.Add(New cInstruction("RRA", &H7F, 3, ADDR_MODES.ABSOLUTEX, 1))
            cInsts.Add(New cInstruction("RRA", &H7B, 3, ADDR_MODES.ABSOLUTEY, 1))
            cInsts.Add(New cInstruction("RRA", &H67, 2, ADDR_MODES.ZEROPAGE, 1))
            cInsts.Add(New cInstruction("RRA", &H77, 2, ADDR_MODES.ZEROPAGEX, 1))
            cInsts.Add(New cInstruction("RRA", &H63, 2, ADDR_MODES.INDIRECTX, 1))
            cInsts.Add(New cInstruction("RRA", &H73, 2, ADDR_MODES.INDIRECTY, 1))

            'AXS (SAX)
            cInsts.Add(New cInstruction("AXS", &H8F, 3, ADDR_MODES.ABSOLUTE, 1))
            cInsts.Add(New cInstruction("AXS", &H87, 2, ADDR_MODES.ZEROPAGE, 1))
            ' Like LDX and STX, this store indexes zero page by Y, so ZEROPAGEX for AXS returns
            ' -2.
            cInsts.Add(New cInstruction("AXS", &H97, 2, ADDR_MODES.ZEROPAGEY, 1))
            cInsts.Add(New cInstruction("AXS", &H83, 2, ADDR_MODES.INDIRECTX, 1))

            'LAX
            cInsts.Add(New cInstruction("LAX", &HAF, 3, ADDR_MODES.ABSOLUTE, 1))
            ' LAX follows the LDX pattern of Y-indexing for its absolute and zero page indexed
            ' forms.
            cInsts.Add(New cInstruction("LAX", &HBF, 3, ADDR_MODES.ABSOLUTEY, 1))
            cInsts.Add(New cInstruction("LAX", &HA7, 2, ADDR_MODES.ZEROPAGE, 1))
            cInsts.Add(New cInstruction("LAX", &HB7, 2, ADDR_MODES.ZEROPAGEY, 1))
            cInsts.Add(New cInstruction("LAX", &HA3, 2, ADDR_MODES.INDIRECTX, 1))
            cInsts.Add(New cInstruction("LAX", &HB3, 2, ADDR_MODES.INDIRECTY, 1))

            ' DCM (DEC+CMP)
            cInsts.Add(New cInstruction("DCM", &HCF, 3, ADDR_MODES.ABSOLUTE, 1))
            cInsts.Add(New cInstruction("DCM", &HDF, 3, ADDR_MODES.ABSOLUTEX, 1))
            cInsts.Add(New cInstruction("DCM", &HDB, 3, ADDR_MODES.ABSOLUTEY, 1))
            cInsts.Add(New cInstruction("DCM", &HC7, 2, ADDR_MODES.ZEROPAGE, 1))
            cInsts.Add(New cInstruction("DCM", &HD7, 2, ADDR_MODES.ZEROPAGEX, 1))
            cInsts.Add(New cInstruction("DCM", &HC3, 2, ADDR_MODES.INDIRECTX, 1))
            cInsts.Add(New cInstruction("DCM", &HD3, 2, ADDR_MODES.INDIRECTY, 1))

            'INS/ISB (INC+SBC)
            cInsts.Add(New cInstruction("INS", &HEF, 3, ADDR_MODES.ABSOLUTE, 1))
            cInsts.Add(New cInstruction("INS", &HFF, 3, ADDR_MODES.ABSOLUTEX, 1))
            cInsts.Add(New cInstruction("INS", &HFB, 3, ADDR_MODES.ABSOLUTEY, 1))
            cInsts.Add(New cInstruction("INS", &HE7, 2, ADDR_MODES.ZEROPAGE, 1))
            cInsts.Add(New cInstruction("INS", &HF7, 2, ADDR_MODES.ZEROPAGEX, 1))
            cInsts.Add(New cInstruction("INS", &HE3, 2, ADDR_MODES.INDIRECTX, 1))
            cInsts.Add(New cInstruction("INS", &HF3, 2, ADDR_MODES.INDIRECTY, 1))

            ' ALR
            cInsts.Add(New cInstruction("ALR", &H4B, 2, ADDR_MODES.IMMEDIATE, 1))

            ' ARR
            cInsts.Add(New cInstruction("ARR", &H6B, 2, ADDR_MODES.IMMEDIATE, 1))


            ' XAA (also called ANE)
            cInsts.Add(New cInstruction("XAA", &H8B, 2, ADDR_MODES.IMMEDIATE, 1))

            ' OAL (also called LXA)
            cInsts.Add(New cInstruction("OAL", &HAB, 2, ADDR_MODES.IMMEDIATE, 1))

            ' SAX
            cInsts.Add(New cInstruction("SAX", &HCB, 2, ADDR_MODES.IMMEDIATE, 1))


            ' NOPS
            cInsts.Add(New cInstruction("NOP", &H1A, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("NOP", &H3A, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("NOP", &H5A, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("NOP", &H7A, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("NOP", &HDA, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("NOP", &HFA, 1, ADDR_MODES.IMPLIED, 1))

            ' SKW
            cInsts.Add(New cInstruction("SKW", &HC, 3, ADDR_MODES.ABSOLUTE, 1))
            ' The mode lookup matches mnemonic and mode together, so SKW can have separate entries
            ' with different lengths that share a mnemonic.
            cInsts.Add(New cInstruction("SKW", &H1C, 3, ADDR_MODES.ABSOLUTEX, 1))
            cInsts.Add(New cInstruction("SKW", &H3C, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKW", &H5C, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKW", &H7C, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKW", &HDC, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKW", &HFC, 1, ADDR_MODES.IMPLIED, 1))

            ' SKB
            cInsts.Add(New cInstruction("SKB", &H80, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &H82, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &HC2, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &HE2, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &H4, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &H14, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &H34, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &H44, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &H54, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &H64, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &H74, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &HD4, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("SKB", &HF4, 1, ADDR_MODES.IMPLIED, 1))

            ' HLT
            cInsts.Add(New cInstruction("HLT", &H2, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &H12, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &H22, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &H32, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &H42, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &H52, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &H62, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &H72, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &H92, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &HB2, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &HD2, 1, ADDR_MODES.IMPLIED, 1))
            cInsts.Add(New cInstruction("HLT", &HF2, 1, ADDR_MODES.IMPLIED, 1))

            'TAS/SHS
            cInsts.Add(New cInstruction("TAS", &H9B, 3, ADDR_MODES.ABSOLUTEY, 1))

            ' SAY/SHY
            cInsts.Add(New cInstruction("SAY", &H9C, 3, ADDR_MODES.ABSOLUTEX, 1))

            ' XAS//SHX
            cInsts.Add(New cInstruction("XAS", &H9E, 3, ADDR_MODES.ABSOLUTEY, 1))

            ' AXA/SHA/AHX
            cInsts.Add(New cInstruction("AXA", &H9F, 3, ADDR_MODES.ABSOLUTEY, 1))
            ' AXA has a 3-byte absolute Y form and a 2-byte indirect Y form, and the mode chosen
            ' by the caller decides which one is emitted.
            cInsts.Add(New cInstruction("AXA", &H93, 2, ADDR_MODES.INDIRECTY, 1))

            ' ANC
            cInsts.Add(New cInstruction("ANC", &H2B, 2, ADDR_MODES.IMMEDIATE, 1))
            cInsts.Add(New cInstruction("ANC", &HB, 2, ADDR_MODES.IMMEDIATE, 1))

            ' LAS/LAR/LAE
            cInsts.Add(New cInstruction("LAS", &HBB, 3, ADDR_MODES.ABSOLUTEY, 1))

        End If

        ' Nothing has produced a start address or a program yet, so both flags start False for
        ' each new assembler.
        m_bGotStartAddress = False
        m_bCreatedPrg = False

        ' Passes are counted from 1.
        m_nPass = 1

        ' Line parsing is on by default; the skip counter m_nIfDefSkip is also reset to 0 further
        ' down.
        m_bParseLine = True

        m_nCurrentPrg = 0

        ' 0 means no error line has been recorded yet.
        m_nErrLineNo = 0

        ' Line numbers are 1-based.
        m_nGlobalLineNumber = 1

        nBpCount = frmMain.m_cBreakpoints.Count

        ' The configuration values are read once here and not re-read, so the same instance keeps
        ' the same behaviour throughout all passes.
        m_bOptimiseZP = cSettings.cfgOptimiseZP

        m_nAssemblyWarning = 0

        m_bIncludeStartAddress = cSettings.cfgIncStartAddr

        ' Current and previous scope start at the same sentinel value.
        m_szCurrentScope = "~!~GLOBAL~!~"
        m_szPreviousScope = "~!~GLOBAL~!~"

        ' Macro definitions are kept per instance, because the collection is rebuilt each time an
        ' assembler is constructed.
        m_cMacros = New Collection

        ' Not in a file to begin with
        m_nCurrentFileLevel = 1
        ' Macro expansion state starts cleared: not expanding, no macro file, and a name line of
        ' 1.
        m_bInMacroExpansion = False
        m_szMacroFile = ""
        m_nMacronameLineNo = 1
        m_nIfDefSkip = 0

        ' Read from cfgHiLoOperator here, at the same point as the other settings copies.
        m_bHiLoPrecedence = cSettings.cfgHiLoOperator

        ' Created after the instruction table and settings, still empty.
        cLongAITransitions = New List(Of cLongAITrans)


        ' Like m_oBasic, this takes the target machine type as it stands at construction.
        oCharTrans = New cCharTrans(frmMain.m_project.TargetMachineType)

        ' Translation is switched on for every new assembler regardless of settings; code that
        ' needs it off must clear this flag after construction.
        oCharTrans.m_bCharTranslation = True

    End Sub

    ''' <summary>
    ''' This is an exact mnemonic match, unlike the prefix match in FindPreprocessorInstruction.
    ''' Option Compare Text makes it case-insensitive.
    ''' </summary>
    Private Function FindInstruction(ByVal szInst As String) As Boolean
        ' Stays False unless some table entry's mnemonic equals szInst in full.
        Dim bInst As Boolean = False


        ' A linear scan over the whole table. Mode is ignored, so any entry with the mnemonic is
        ' enough; for example, "lda" returns True and "LDAX" returns False.
        For Each Inst As cInstruction In cInsts
            ' Exits on the first hit, because later entries with the same mnemonic cannot change
            ' the answer.
            If Inst.GetMnemonic = szInst Then
                bInst = True
                Exit For
            End If
        Next


        ' An empty or unknown string never equals any mnemonic and returns False. The result
        ' depends on cfgUseIllegalOpcodes at construction, so "LAX" is True only when the
        ' undocumented opcodes were added.
        Return bInst

    End Function


    ''' <summary>
    ''' Returns True if the text looks like a directive, a number or the start of an instruction,
    ''' and False otherwise. bRet starts True, but every branch assigns it.
    ''' </summary>
    Public Function FindPreprocessorInstruction(szInst As String) As Boolean
        ' Only used by the final prefix test; the earlier branches set bRet directly.
        Dim bInst As Boolean = False
        ' Every branch below assigns bRet, so this starting value never reaches the return.
        Dim bRet As Boolean = True

        ' Check if it a pre-processor instruction
        If szInst.StartsWith("*") = True Or
            szInst.IndexOf("=", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("byte", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("bytes", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("word", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("words", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("DCB", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("DCW", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("text", StringComparison.OrdinalIgnoreCase) > -1 Then
            ' no need to check further
            bRet = True
        ElseIf szInst.IndexOf("fltp", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("null", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("ptext", StringComparison.OrdinalIgnoreCase) > -1 Then
            bRet = True
        ElseIf szInst.IndexOf("#region", StringComparison.OrdinalIgnoreCase) > -1 Or
            szInst.IndexOf("#endregion", StringComparison.OrdinalIgnoreCase) > -1 Then
            bRet = True
        ElseIf szInst.IndexOf("todo", StringComparison.OrdinalIgnoreCase) > -1 Then
            bRet = True
        ElseIf szInst.IndexOf("$", StringComparison.OrdinalIgnoreCase) > -1 Then
            bRet = True
        ElseIf szInst.IndexOf("bits", StringComparison.OrdinalIgnoreCase) > -1 Then
            bRet = True
        ElseIf IsNumeric(szInst) Then
            bRet = True
        Else

            ' This is a prefix match, so any text that begins with a mnemonic in the table returns
            ' True. For example, "LDAX" matches "LDA". The set of mnemonics depends on
            ' cfgUseIllegalOpcodes as it was when this assembler was constructed.
            For Each Inst As cInstruction In cInsts
                ' StringComparison.OrdinalIgnoreCase makes this test case-insensitive by itself,
                ' independent of Option Compare Text.
                If szInst.StartsWith(Inst.GetMnemonic, StringComparison.OrdinalIgnoreCase) Then
                    bInst = True
                    Exit For
                End If
            Next


            ' bRet takes the loop result directly, so text that passes none of the earlier tests
            ' is True only if it starts with a table mnemonic.
            bRet = bInst
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Returns 0 when both the mnemonic and the mode match, and fills oInstFind with the length and
    ''' opcode. Returns -1 when no entry has that mnemonic, and -2 when the mnemonic exists but not
    ''' in that mode. On -1 and -2, oInstFind is left as the caller passed it.
    ''' </summary>
    Private Function FindInstruction(ByVal szInst As String, ByVal byAddrMode As Byte, ByRef oInstFind As tInstFind) As Integer
        ' Set as soon as any entry has the mnemonic, regardless of mode; it separates the -1
        ' result from -2.
        Dim bInst As Boolean = False
        ' Set only when mnemonic and mode match on the same entry.
        Dim bInstFound As Boolean = False
        ' Not given a value here, so it keeps the Integer default of 0 until a branch below
        ' assigns it. The found path assigns 0 explicitly.
        Dim nRet As Integer


        ' The table is scanned in the order it was built, and the first entry matching both
        ' mnemonic and mode wins. So NOP in implied mode always gives $EA, because the documented
        ' entry is added before the undocumented ones.
        For Each Inst As cInstruction In cInsts
            ' Option Compare Text makes this = comparison case-insensitive, so "lda" and "LDA"
            ' find the same entries.
            If Inst.GetMnemonic = szInst Then
                ' A mnemonic match alone does not stop the loop, because a later entry with the
                ' same mnemonic may have the requested mode.
                bInst = True

                ' byAddrMode is a Byte, so callers pass the ADDR_MODES value converted to Byte.
                If Inst.GetAddrMode = byAddrMode Then
                    ' Example: ("LDA", ZEROPAGE) reaches the LDA zero page entry, so byByteCount
                    ' becomes 2 and the result is 0. ("LDA", ABSOLUTE) would give 3 instead.
                    bInstFound = True

                    ' store number of bytes
                    oInstFind.byByteCount = Inst.GetNumBytes
                    ' and opcode
                    oInstFind.byOpcode = Inst.GetOpCode

                    ' Exit For keeps the first full match, so later duplicates of the same
                    ' mnemonic and mode are never returned.
                    nRet = 0
                    Exit For
                End If
            End If
        Next

        ' Checked in this order so an unknown mnemonic is reported as -1 rather than -2, even
        ' though no mode matched either.
        If bInst = False Then
            ' Example: "XYZ" matches no entry, so bInst stays False and the result is -1, whatever
            ' mode was asked for.
            nRet = -1
        Else
            If bInstFound = False Then
                ' Example: ("STA", IMMEDIATE) sets bInst from the STA entries but never
                ' bInstFound, giving -2.
                nRet = -2
            End If
        End If

        ' Callers can test for 0 before reading oInstFind, because the -1 and -2 paths write
        ' nothing to it.
        Return nRet
    End Function

    Private Function MacroExists() As Boolean
        Return False
    End Function

End Class
