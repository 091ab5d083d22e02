' Holds the 65816 opcode table and the assembler's run-wide state, and answers mnemonic questions
' against that table. The constructor fills cInsts with one cInstruction per mnemonic and
' addressing-mode pair. It also resets pass, scope, macro and line counters and copies several
' options from My.Settings, so it must run before any lookup. The two FindInstruction overloads
' and FindPreprocessorInstruction all walk cInsts from the start and stop at the first hit: one
' only asks whether a mnemonic exists, one also returns opcode and byte count for emitting code,
' and one also accepts directive keywords. Option Compare Text makes every = comparison between
' strings in this file case-insensitive.
Option Compare Text

Partial Public Class Assembler65816

#Region "Instruction Set Classes"

    ' 65816 instruction class

    ' Application text variables

    Private cLongAITransitions As Generic.List(Of cLongAITrans)

#End Region

#Region "Assembler State"

    ''' <summary>
    ''' Set to 0 by the constructor at the same moment m_cPrograms is replaced by an empty
    ''' Collection, so a fresh instance starts with no programs and this counter at zero.
    ''' </summary>
    Private m_nCurrentPrg As Integer
    Private m_oCurrentPrg As cPrg
    ''' <summary>
    ''' Both this flag and m_bCreatedPrg are set False by the constructor, so a new instance has
    ''' neither a start address nor a created program.
    ''' </summary>
    Private m_bGotStartAddress As Boolean
    ''' <summary>
    ''' Not assigned in the constructor, so it starts at the Integer default of 0.
    ''' </summary>
    Private m_nPC As Integer
    ''' <summary>
    ''' Starts at 1 in the constructor, so global line numbering is one-based.
    ''' </summary>
    Private m_nGlobalLineNumber As Integer
    Private m_bCreatedPrg As Boolean
    ''' <summary>
    ''' Public, so code outside this class can read and change it; the constructor replaces it with
    ''' an empty Visual Basic Collection, which is one-based and keyed by string.
    ''' </summary>
    Public m_cBreakpoints As Collection
    Private m_nTotalMacroLines As Integer
    Private m_nMacrosExpanded As Integer
    Private m_nIgnoredLines As Integer
    ''' <summary>
    ''' This flag and m_nIgnoredLines are not set in the constructor and start at False and 0.
    ''' </summary>
    Private m_bIgnoringLines As Boolean
    ''' <summary>
    ''' Copied from My.Settings.cfgOptimiseZP once in the constructor; changing the setting later
    ''' does not affect an existing instance.
    ''' </summary>
    Private m_bOptimiseZP As Boolean
    ''' <summary>
    ''' The constructor sets 0, which its comment treats as "no warning present".
    ''' </summary>
    Private m_nAssemblyWarning As Integer
    Private m_nInstAddress As Integer
    Private m_bIncludeStartAddress As Boolean
    ''' <summary>
    ''' Created by the field initialiser, so it exists before the constructor body runs and is never
    ''' Nothing.
    ''' </summary>
    Private szBinDump As New System.Text.StringBuilder
    ''' <summary>
    ''' Starts at the same scope marker as m_szCurrentScope, so before any scope change the previous
    ''' and current scopes compare equal.
    ''' </summary>
    Private m_szPreviousScope As String
    Private m_cMacros As Collection
    ''' <summary>
    ''' Declared As Object, so the Integer 1 stored by the constructor is boxed and any arithmetic
    ''' or comparison on it is resolved at run time.
    ''' </summary>
    Private m_nCurrentFileLevel As Object
    Private m_szPrgName As String
    ''' <summary>
    ''' Reset to 0 both here and again in the constructor.
    ''' </summary>
    Private m_nIfDefSkip As Integer = 0
    Private m_nIncAsmLineNumber As Integer = 0
    Private m_bProcessedIncAsm As Boolean = False
    Private m_nBreakpointOffset As Integer = 0
    ''' <summary>
    ''' This flag and m_bLongAActive are snapshots of cfgLONGION and cfgLONGAON, taken in the
    ''' constructor.
    ''' </summary>
    Private m_bLongIActive As Boolean
    Private m_bLongAActive As Boolean
    ''' <summary>
    ''' Snapshot of My.Settings.cfgHiLoOperator taken in the constructor.
    ''' </summary>
    Private m_bHiLoPrecedence As Boolean
    ''' <summary>
    ''' &amp;HFFFFFF is 16,777,215, the largest value that fits in 24 bits.
    ''' </summary>
    Private Const MAX_ADDRESS As Integer = &HFFFFFF
    ''' <summary>
    ''' This counter and the byte list m_lRepeat start at 0 and empty, and the constructor does not
    ''' touch them.
    ''' </summary>
    Private m_nRepeat As Integer = 0
    Private m_lRepeat As New Generic.List(Of Byte)
    ''' <summary>
    ''' The debug options default to off, hexadecimal base on, pass 0 and no highlighting; the
    ''' constructor leaves them as set here.
    ''' </summary>
    Private m_bDebugAuto As Boolean = False
    Private m_bDebugBaseHex As Boolean = True
    Private m_nDebugPass As Integer = 0
    Private m_bDebugHighlight As Boolean = False
    Private oCharTrans As cCharTrans
    ''' <summary>
    ''' Public, so callers can set these two addresses directly; both default to 0 and the
    ''' constructor does not change them.
    ''' </summary>
    Public m_nOverrideStartAddress As Integer = 0
    Public m_nOverrideEndAddress As Integer = 0

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Builds the lookup lists and the instruction table, then resets pass, scope, macro and
    ''' line-tracking state and copies options from My.Settings. Because FindInstruction and
    ''' FindPreprocessorInstruction search cInsts in the order entries were added, the order of the
    ''' Add calls decides which entry wins when a mnemonic and mode pair is listed twice. The last
    ''' step requires frmMain.m_project to be non-Nothing, because its TargetMachineType is read to
    ''' build oCharTrans.
    ''' </summary>
    Public Sub New()

        ' Init Instruction collection
        cInsts = New Generic.List(Of cInstruction)
        ' cLabels, the assembly-file stack and the current assembly source are all freshly created
        ' here, so each new instance starts with no labels and an empty include stack.
        cLabels = New Generic.List(Of cLabel)
        m_lAssemblyStack = New Generic.Stack(Of cAssemblyFile)
        m_oCurrentAssemblySource = New cAssemblyFile
        ' 500 is only the initial capacity; the list still grows past 500 entries when more are
        ' added.
        cVars = New Generic.List(Of cAsmVar)(500)


        ' init program holder
        m_cPrograms = New Collection

        ' Create the instruction list
        cInsts.Add(New cInstruction("ADC", &H69, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        ' Entries are grouped by mnemonic. In this first block the third argument is 1 for Implied
        ' and Accumulator entries, 2 for immediate, zero-page and indirect zero-page forms, and 3
        ' for the Zero_page_Absolute, Absolute_X and Absolute_Y forms.
        cInsts.Add(New cInstruction("ADC", &H65, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H75, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H6D, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H7D, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H79, 3, Constants.Addressmode.Absolute_Y_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H61, 2, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H71, 2, Constants.Addressmode.Indirect_Z_page_Y_mode, 1))

        cInsts.Add(New cInstruction("AND", &H29, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("AND", &H25, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("AND", &H35, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("AND", &H2D, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("AND", &H3D, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("AND", &H39, 3, Constants.Addressmode.Absolute_Y_mode, 1))
        cInsts.Add(New cInstruction("AND", &H21, 2, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("AND", &H31, 2, Constants.Addressmode.Indirect_Z_page_Y_mode, 1))

        ' ASL, LSR, ROL and ROR each carry an Accumulator_mode entry of length 1 next to their
        ' memory forms, so a lookup must ask for Accumulator_mode to get the one-byte form.
        cInsts.Add(New cInstruction("ASL", &HA, 1, Constants.Addressmode.Accumulator_mode, 1))
        cInsts.Add(New cInstruction("ASL", &H6, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("ASL", &H16, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("ASL", &HE, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("ASL", &H1E, 3, Constants.Addressmode.Absolute_X_mode, 1))

        cInsts.Add(New cInstruction("BCC", &H90, 2, Constants.Addressmode.Relative_mode, 1))
        ' BLT shares opcode &H90 with BCC, and BGE shares &HB0 with BCS. Because lookups match on
        ' the mnemonic text, each spelling needs its own entry to be accepted.
        cInsts.Add(New cInstruction("BLT", &H90, 2, Constants.Addressmode.Relative_mode, 1))
        cInsts.Add(New cInstruction("BCS", &HB0, 2, Constants.Addressmode.Relative_mode, 1))
        cInsts.Add(New cInstruction("BGE", &HB0, 2, Constants.Addressmode.Relative_mode, 1))
        cInsts.Add(New cInstruction("BEQ", &HF0, 2, Constants.Addressmode.Relative_mode, 1))

        cInsts.Add(New cInstruction("BIT", &H24, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("BIT", &H2C, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("BMI", &H30, 2, Constants.Addressmode.Relative_mode, 1))
        cInsts.Add(New cInstruction("BNE", &HD0, 2, Constants.Addressmode.Relative_mode, 1))
        cInsts.Add(New cInstruction("BPL", &H10, 2, Constants.Addressmode.Relative_mode, 1))

        ' BRK is listed only under Implied_mode with length 1; any other addressing mode for it
        ' makes the Integer FindInstruction return -2.
        cInsts.Add(New cInstruction("BRK", &H0, 1, Constants.Addressmode.Implied_mode, 1))

        cInsts.Add(New cInstruction("BVC", &H50, 2, Constants.Addressmode.Relative_mode, 1))
        cInsts.Add(New cInstruction("BVS", &H70, 2, Constants.Addressmode.Relative_mode, 1))

        cInsts.Add(New cInstruction("CLC", &H18, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("CLD", &HD8, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("CLI", &H58, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("CLV", &HB8, 1, Constants.Addressmode.Implied_mode, 1))

        cInsts.Add(New cInstruction("CMP", &HC9, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HC5, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HD5, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HCD, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HDD, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HD9, 3, Constants.Addressmode.Absolute_Y_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HC1, 2, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HD1, 2, Constants.Addressmode.Indirect_Z_page_Y_mode, 1))

        cInsts.Add(New cInstruction("CPX", &HE0, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("CPX", &HE4, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("CPX", &HEC, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))

        cInsts.Add(New cInstruction("CPY", &HC0, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("CPY", &HC4, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("CPY", &HCC, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))

        cInsts.Add(New cInstruction("DEC", &HC6, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("DEC", &HD6, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("DEC", &HCE, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("DEC", &HDE, 3, Constants.Addressmode.Absolute_X_mode, 1))

        cInsts.Add(New cInstruction("DEX", &HCA, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("DEY", &H88, 1, Constants.Addressmode.Implied_mode, 1))

        cInsts.Add(New cInstruction("EOR", &H49, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H45, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H55, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H4D, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H5D, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H59, 3, Constants.Addressmode.Absolute_Y_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H41, 2, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H51, 2, Constants.Addressmode.Indirect_Z_page_Y_mode, 1))

        cInsts.Add(New cInstruction("INC", &HE6, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("INC", &HF6, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("INC", &HEE, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("INC", &HFE, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("INX", &HE8, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("INY", &HC8, 1, Constants.Addressmode.Implied_mode, 1))

        ' JMP has two entries in this block with different modes, so the addressing mode passed to
        ' FindInstruction chooses between &H4C and &H6C.
        cInsts.Add(New cInstruction("JMP", &H4C, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("JMP", &H6C, 3, Constants.Addressmode.Indirect_Absolute_mode, 1))

        cInsts.Add(New cInstruction("JSR", &H20, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))

        cInsts.Add(New cInstruction("LDA", &HA9, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HA5, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HB5, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HAD, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HBD, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HB9, 3, Constants.Addressmode.Absolute_Y_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HA1, 2, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HB1, 2, Constants.Addressmode.Indirect_Z_page_Y_mode, 1))

        cInsts.Add(New cInstruction("LDX", &HA2, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("LDX", &HA6, 2, Constants.Addressmode.Zero_page_mode, 1))
        ' LDX and STX use Zero_page_Y_mode where most other mnemonics here use Zero_page_X_mode,
        ' so a request for LDX with Zero_page_X_mode returns -2.
        cInsts.Add(New cInstruction("LDX", &HB6, 2, Constants.Addressmode.Zero_page_Y_mode, 1))
        cInsts.Add(New cInstruction("LDX", &HAE, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("LDX", &HBE, 3, Constants.Addressmode.Absolute_Y_mode, 1))

        cInsts.Add(New cInstruction("LDY", &HA0, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("LDY", &HA4, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("LDY", &HB4, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("LDY", &HAC, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("LDY", &HBC, 3, Constants.Addressmode.Absolute_X_mode, 1))

        cInsts.Add(New cInstruction("LSR", &H4A, 1, Constants.Addressmode.Accumulator_mode, 1))
        cInsts.Add(New cInstruction("LSR", &H46, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("LSR", &H56, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("LSR", &H4E, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("LSR", &H5E, 3, Constants.Addressmode.Absolute_X_mode, 1))

        cInsts.Add(New cInstruction("NOP", &HEA, 1, Constants.Addressmode.Implied_mode, 1))

        cInsts.Add(New cInstruction("ORA", &H9, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H5, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H15, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("ORA", &HD, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H1D, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H19, 3, Constants.Addressmode.Absolute_Y_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H1, 2, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H11, 2, Constants.Addressmode.Indirect_Z_page_Y_mode, 1))

        cInsts.Add(New cInstruction("PHA", &H48, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("PHP", &H8, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("PLA", &H68, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("PLP", &H28, 1, Constants.Addressmode.Implied_mode, 1))

        cInsts.Add(New cInstruction("ROL", &H2A, 1, Constants.Addressmode.Accumulator_mode, 1))
        cInsts.Add(New cInstruction("ROL", &H26, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("ROL", &H36, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("ROL", &H2E, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("ROL", &H3E, 3, Constants.Addressmode.Absolute_X_mode, 1))

        cInsts.Add(New cInstruction("ROR", &H6A, 1, Constants.Addressmode.Accumulator_mode, 1))
        cInsts.Add(New cInstruction("ROR", &H66, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("ROR", &H76, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("ROR", &H6E, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("ROR", &H7E, 3, Constants.Addressmode.Absolute_X_mode, 1))

        cInsts.Add(New cInstruction("RTI", &H40, 1, Constants.Addressmode.Implied_mode, 1))

        cInsts.Add(New cInstruction("RTS", &H60, 1, Constants.Addressmode.Implied_mode, 1))

        cInsts.Add(New cInstruction("SBC", &HE9, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HE5, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HF5, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HED, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HFD, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HF9, 3, Constants.Addressmode.Absolute_Y_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HE1, 2, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HF1, 2, Constants.Addressmode.Indirect_Z_page_Y_mode, 1))

        cInsts.Add(New cInstruction("SEC", &H38, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("SED", &HF8, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("SEI", &H78, 1, Constants.Addressmode.Implied_mode, 1))

        ' STA has no immediate entry, so STA with Immediate_8bit_mode returns -2 from
        ' FindInstruction.
        cInsts.Add(New cInstruction("STA", &H85, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("STA", &H95, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("STA", &H8D, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("STA", &H9D, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("STA", &H99, 3, Constants.Addressmode.Absolute_Y_mode, 1))
        cInsts.Add(New cInstruction("STA", &H81, 2, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("STA", &H91, 2, Constants.Addressmode.Indirect_Z_page_Y_mode, 1))

        cInsts.Add(New cInstruction("STX", &H86, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("STX", &H96, 2, Constants.Addressmode.Zero_page_Y_mode, 1))
        cInsts.Add(New cInstruction("STX", &H8E, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))

        cInsts.Add(New cInstruction("STY", &H84, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("STY", &H94, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("STY", &H8C, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))

        cInsts.Add(New cInstruction("TAX", &HAA, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TAY", &HA8, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TSX", &HBA, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TXA", &H8A, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TXS", &H9A, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TYA", &H98, 1, Constants.Addressmode.Implied_mode, 1))

        ' New instructions
        cInsts.Add(New cInstruction("COP", &H2, 2, Constants.Addressmode.Implied_mode, 1))
        ' COP and WDM are each listed under both Implied_mode and Immediate_8bit_mode, with the
        ' same opcode and length 2, so a lookup succeeds whether or not the operand was parsed as
        ' immediate.
        cInsts.Add(New cInstruction("COP", &H2, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        ' From here on, many entries reuse a mnemonic from the first block with a new addressing
        ' mode; FindInstruction tells them apart only by the mode argument.
        cInsts.Add(New cInstruction("ORA", &H3, 2, Constants.Addressmode.Stack_S_mode, 1))
        cInsts.Add(New cInstruction("TSB", &H4, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H7, 2, Constants.Addressmode.Indirect_Z_page_mode, 1))
        cInsts.Add(New cInstruction("PHD", &HB, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TSB", &HC, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        ' Entries under Absolute_Long_Addressing_mode and Absolute_Long_X_mode have length 4, one
        ' more than the Zero_page_Absolute_mode forms of the same mnemonics.
        cInsts.Add(New cInstruction("ORA", &HF, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H12, 2, Constants.Addressmode.Indirect_Z_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H13, 2, Constants.Addressmode.Stack_S_indirect_mode, 1))
        cInsts.Add(New cInstruction("TRB", &H14, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H17, 2, Constants.Addressmode.Z_Indirect_Z_page_Y_mode, 1))
        cInsts.Add(New cInstruction("INC", &H1A, 1, Constants.Addressmode.Accumulator_mode, 1))
        ' INA duplicates INC accumulator (&H1A), and TAS duplicates TCS (&H1B); the same pattern
        ' repeats below for DEA, TSA, TAD, TDA, SWA and JML.
        cInsts.Add(New cInstruction("INA", &H1A, 1, Constants.Addressmode.Accumulator_mode, 1))
        cInsts.Add(New cInstruction("TCS", &H1B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TAS", &H1B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TRB", &H1C, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("ORA", &H1F, 4, Constants.Addressmode.Absolute_Long_X_mode, 1))
        cInsts.Add(New cInstruction("JSR", &H22, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        ' JSR and JSL both map Absolute_Long_Addressing_mode to &H22, while plain JSR with
        ' Zero_page_Absolute_mode stays at &H20 (added earlier), so the mode decides the opcode
        ' for JSR.
        cInsts.Add(New cInstruction("JSL", &H22, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("AND", &H23, 2, Constants.Addressmode.Stack_S_mode, 1))
        cInsts.Add(New cInstruction("AND", &H27, 2, Constants.Addressmode.Indirect_Z_page_mode, 1))
        cInsts.Add(New cInstruction("PLD", &H2B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("AND", &H2F, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("AND", &H32, 2, Constants.Addressmode.Indirect_Z_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("AND", &H33, 2, Constants.Addressmode.Stack_S_indirect_mode, 1))
        cInsts.Add(New cInstruction("BIT", &H34, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("AND", &H37, 2, Constants.Addressmode.Z_Indirect_Z_page_Y_mode, 1))
        cInsts.Add(New cInstruction("DEC", &H3A, 1, Constants.Addressmode.Accumulator_mode, 1))
        cInsts.Add(New cInstruction("DEA", &H3A, 1, Constants.Addressmode.Accumulator_mode, 1))
        cInsts.Add(New cInstruction("TSC", &H3B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TSA", &H3B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("BIT", &H3C, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("AND", &H3F, 4, Constants.Addressmode.Absolute_Long_X_mode, 1))
        cInsts.Add(New cInstruction("WDM", &H42, 2, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("WDM", &H42, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H43, 2, Constants.Addressmode.Stack_S_mode, 1))
        ' MVP and MVN are the only Block_Move entries, each with length 3.
        cInsts.Add(New cInstruction("MVP", &H44, 3, Constants.Addressmode.Block_Move, 1))
        cInsts.Add(New cInstruction("EOR", &H47, 2, Constants.Addressmode.Indirect_Z_page_mode, 1))
        cInsts.Add(New cInstruction("PHK", &H4B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H4F, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H52, 2, Constants.Addressmode.Indirect_Z_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H53, 2, Constants.Addressmode.Stack_S_indirect_mode, 1))
        cInsts.Add(New cInstruction("MVN", &H54, 3, Constants.Addressmode.Block_Move, 1))
        cInsts.Add(New cInstruction("EOR", &H57, 2, Constants.Addressmode.Z_Indirect_Z_page_Y_mode, 1))
        cInsts.Add(New cInstruction("PHY", &H5A, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TCD", &H5B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TAD", &H5B, 1, Constants.Addressmode.Implied_mode, 1))
        ' JMP now has an Absolute_Long_Addressing_mode entry of length 4 next to its two earlier
        ' forms.
        cInsts.Add(New cInstruction("JMP", &H5C, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("EOR", &H5F, 4, Constants.Addressmode.Absolute_Long_X_mode, 1))
        ' PER is entered under Zero_page_Absolute_mode with length 3, so its lookup uses the same
        ' mode as an absolute operand.
        cInsts.Add(New cInstruction("PER", &H62, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H63, 2, Constants.Addressmode.Stack_S_mode, 1))
        cInsts.Add(New cInstruction("STZ", &H64, 2, Constants.Addressmode.Zero_page_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H67, 2, Constants.Addressmode.Indirect_Z_page_mode, 1))
        cInsts.Add(New cInstruction("RTL", &H6B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H6F, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H72, 2, Constants.Addressmode.Indirect_Z_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H73, 2, Constants.Addressmode.Stack_S_indirect_mode, 1))
        cInsts.Add(New cInstruction("STZ", &H74, 2, Constants.Addressmode.Zero_page_X_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H77, 2, Constants.Addressmode.Z_Indirect_Z_page_Y_mode, 1))
        cInsts.Add(New cInstruction("PLY", &H7A, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TDC", &H7B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("TDA", &H7B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("JMP", &H7C, 3, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("ADC", &H7F, 4, Constants.Addressmode.Absolute_Long_X_mode, 1))
        cInsts.Add(New cInstruction("BRA", &H80, 2, Constants.Addressmode.Relative_mode, 1))
        ' BRL is entered under Immediate_16bit_mode with length 3, not under Relative_mode, so a
        ' lookup for it must pass Immediate_16bit_mode or get -2.
        cInsts.Add(New cInstruction("BRL", &H82, 3, Constants.Addressmode.Immediate_16bit_mode, 1))
        cInsts.Add(New cInstruction("STA", &H83, 2, Constants.Addressmode.Stack_S_mode, 1))
        cInsts.Add(New cInstruction("STA", &H87, 2, Constants.Addressmode.Indirect_Z_page_mode, 1))
        cInsts.Add(New cInstruction("BIT", &H89, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("PHB", &H8B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("STA", &H8F, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("STA", &H92, 2, Constants.Addressmode.Indirect_Z_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("STA", &H93, 2, Constants.Addressmode.Stack_S_indirect_mode, 1))
        cInsts.Add(New cInstruction("STA", &H97, 2, Constants.Addressmode.Z_Indirect_Z_page_Y_mode, 1))
        cInsts.Add(New cInstruction("TXY", &H9B, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("STZ", &H9C, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("STZ", &H9E, 3, Constants.Addressmode.Absolute_X_mode, 1))
        cInsts.Add(New cInstruction("STA", &H9F, 4, Constants.Addressmode.Absolute_Long_X_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HA3, 2, Constants.Addressmode.Stack_S_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HA7, 2, Constants.Addressmode.Indirect_Z_page_mode, 1))
        cInsts.Add(New cInstruction("PLB", &HAB, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HAF, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HB2, 2, Constants.Addressmode.Indirect_Z_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HB3, 2, Constants.Addressmode.Stack_S_indirect_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HB7, 2, Constants.Addressmode.Z_Indirect_Z_page_Y_mode, 1))
        cInsts.Add(New cInstruction("TYX", &HBB, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("LDA", &HBF, 4, Constants.Addressmode.Absolute_Long_X_mode, 1))
        ' REP and SEP are listed only under Immediate_8bit_mode with length 2.
        cInsts.Add(New cInstruction("REP", &HC2, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HC3, 2, Constants.Addressmode.Stack_S_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HC7, 2, Constants.Addressmode.Indirect_Z_page_mode, 1))
        cInsts.Add(New cInstruction("WAI", &HCB, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HCF, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HD2, 2, Constants.Addressmode.Indirect_Z_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HD3, 2, Constants.Addressmode.Stack_S_indirect_mode, 1))
        ' PEI is entered under Indirect_Z_page_Absolute_mode with length 2, the same mode the
        ' indirect zero-page ORA, AND and similar entries use.
        cInsts.Add(New cInstruction("PEI", &HD4, 2, Constants.Addressmode.Indirect_Z_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HD7, 2, Constants.Addressmode.Z_Indirect_Z_page_Y_mode, 1))
        cInsts.Add(New cInstruction("PHX", &HDA, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("STP", &HDB, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("JMP", &HDC, 3, Constants.Addressmode.Absolute_Zero_page_Indirect_mode, 1))
        ' JML duplicates JMP for &HDC under Absolute_Zero_page_Indirect_mode with length 3.
        cInsts.Add(New cInstruction("JML", &HDC, 3, Constants.Addressmode.Absolute_Zero_page_Indirect_mode, 1))
        cInsts.Add(New cInstruction("CMP", &HDF, 4, Constants.Addressmode.Absolute_Long_X_mode, 1))
        cInsts.Add(New cInstruction("SEP", &HE2, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HE3, 2, Constants.Addressmode.Stack_S_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HE7, 2, Constants.Addressmode.Indirect_Z_page_mode, 1))
        cInsts.Add(New cInstruction("XBA", &HEB, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("SWA", &HEB, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("CPX", &HEC, 2, Constants.Addressmode.Immediate_8bit_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HEF, 4, Constants.Addressmode.Absolute_Long_Addressing_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HF2, 2, Constants.Addressmode.Indirect_Z_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HF3, 2, Constants.Addressmode.Stack_S_indirect_mode, 1))
        ' PEA, like PER, uses Zero_page_Absolute_mode with length 3.
        cInsts.Add(New cInstruction("PEA", &HF4, 3, Constants.Addressmode.Zero_page_Absolute_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HF7, 2, Constants.Addressmode.Z_Indirect_Z_page_Y_mode, 1))
        cInsts.Add(New cInstruction("PLX", &HFA, 1, Constants.Addressmode.Implied_mode, 1))
        cInsts.Add(New cInstruction("XCE", &HFB, 1, Constants.Addressmode.Implied_mode, 1))
        ' JSR gains a third form here, Indirect_Z_page_X_mode at &HFC, again selected only by the
        ' mode argument.
        cInsts.Add(New cInstruction("JSR", &HFC, 3, Constants.Addressmode.Indirect_Z_page_X_mode, 1))
        cInsts.Add(New cInstruction("SBC", &HFF, 4, Constants.Addressmode.Absolute_Long_X_mode, 1))

        ' Neither a start address nor a program exists yet on a new instance.
        m_bGotStartAddress = False
        m_bCreatedPrg = False

        ' Assembly starts on pass 1.
        m_nPass = 1


        ' Line parsing is on by default.
        m_bParseLine = True

        ' Variables used to control .eq, .db, .dw etc
        m_nCurrentPrg = 0

        ' Error line number
        m_nErrLineNo = 0

        ' Init global line numbers
        m_nGlobalLineNumber = 1

        ' Init breakpoint collection
        m_cBreakpoints = New Collection

        ' Optimise Zero Page addressing
        m_bOptimiseZP = My.Settings.cfgOptimiseZP

        ' No warning present
        m_nAssemblyWarning = 0

        ' Set include start address in .prg file
        m_bIncludeStartAddress = My.Settings.cfgIncStartAddr

        ' Initialise scope
        m_szCurrentScope = "~!~GLOBAL~!~"
        ' Both scopes start at the same marker string, so no scope change has happened yet.
        m_szPreviousScope = "~!~GLOBAL~!~"

        ' Init macro collection
        m_cMacros = New Collection


        ' Init assembly/macro file level count
        m_nCurrentFileLevel = 1

        ' Init macro expansion flag
        m_bInMacroExpansion = False
        ' The macro file name starts empty and the macro name line number starts at 1, so a new
        ' instance is not inside any macro expansion.
        m_szMacroFile = ""
        m_nMacronameLineNo = 1

        ' Reset ifdef line skip counter
        m_nIfDefSkip = 0

        ' Init operator precedence
        m_bHiLoPrecedence = My.Settings.cfgHiLoOperator

        ' Init Immediate Long
        m_bLongIActive = My.Settings.cfgLONGION
        ' Like the other options, these are read once here; later changes to the settings reach
        ' only instances built afterwards.
        m_bLongAActive = My.Settings.cfgLONGAON

        ' The transition list starts empty on each new instance.
        cLongAITransitions = New Generic.List(Of cLongAITrans)

        ' Requires frmMain.m_project to be set before any Assembler65816 is created, because
        ' TargetMachineType is read from it here.
        oCharTrans = New cCharTrans(frmMain.m_project.TargetMachineType)
    End Sub

#End Region

    ''' <summary>
    ''' Plain existence test over cInsts. Because of Option Compare Text, "lda", "Lda" and "LDA" all
    ''' match the LDA entries. The addressing mode is ignored, so any entry with the mnemonic
    ''' counts.
    ''' </summary>
    Private Function FindInstruction(ByVal szInst As String) As Boolean
        ' 65816 instruction finder
        ' szInst    option        instruction to look for
        ' Returns   True          instruction exists in 65816 instruction set
        '           False         instruction not found, could be a macro, as yet undefined
        Dim bFound As Boolean = False
        ' Linear scan in table order; the cost grows with the table size on every call.
        For Each oInst As cInstruction In cInsts
            If oInst.GetMnemonic = szInst Then
                ' The first matching mnemonic is enough for a yes, so the loop stops here rather
                ' than checking the remaining entries.
                bFound = True
                Exit For
            End If
        Next
        Return bFound
    End Function

    ''' <summary>
    ''' Returns True when the token either contains one of the directive keywords or begins with any
    ''' mnemonic. Example: ".byte" contains "byte" and returns True at the first test group; "ldx"
    ''' fails every keyword test, then matches the LDX entries in the loop; "10" passes through
    ''' IsNumeric.
    ''' </summary>
    Public Function FindPreprocessorInstruction(ByVal szInst As String) As Boolean
        ' 65816 instruction preprocessor finder
        ' szInst    option        instruction to look for, starts with a period or asterisk
        ' Returns   True          instruction exists in 65816 instruction set
        '           False         instruction not found, as yet undefined
        Dim bFound As Boolean = False
        ' Each keyword test is a substring search that ignores case, not a whole-word match, so
        ' any token that merely contains "text", "word", "$" and so on is accepted. Or does not
        ' short-circuit, so every test is evaluated even after one is True.
        If szInst.StartsWith("*") Or
           szInst.IndexOf("=", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("byte", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("bytes", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("word", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("words", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("long", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("longs", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("text", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("fltp", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("null", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("ptext", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("#region", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("#endregion", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("todo", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("$", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("bits", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("DCB", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("DCW", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("export", StringComparison.OrdinalIgnoreCase) > -1 Or
           szInst.IndexOf("debug", StringComparison.OrdinalIgnoreCase) > -1 Or
           IsNumeric(szInst) Then

            ' A keyword, a "$", a leading asterisk or a numeric token is enough; the mnemonic loop
            ' is skipped.
            bFound = True

        Else

            ' Only reached when no keyword test matched; searches cInsts in table order for a
            ' mnemonic prefix.
            For Each oInst As cInstruction In cInsts
                ' StartsWith compares prefixes, so any token that begins with a mnemonic, such as
                ' "andmask" beginning with "AND", also returns True.
                If szInst.StartsWith(oInst.GetMnemonic, StringComparison.OrdinalIgnoreCase) Then
                    bFound = True
                    Exit For
                End If
            Next

        End If
        ' Holds False only when no keyword test matched and no mnemonic is a prefix of szInst.
        Return bFound

    End Function

    ''' <summary>
    ''' Looks up one mnemonic and addressing-mode pair and, on success, writes the entry's byte
    ''' count and opcode into oInstFind. oInstFind is changed only when the result is 0; on -1 or -2
    ''' the caller's value is left as it was. Example: "LDA" with Immediate_8bit_mode stops at the
    ''' &amp;HA9 entry, writes byte count 2, and returns 0; "LDA" with Block_Move finds the mnemonic
    ''' but no mode, so it returns -2; "FOO" returns -1.
    ''' </summary>
    Private Function FindInstruction(ByVal szInst As String, ByVal byAddrMode As Byte, ByRef oInstFind As Constants.tInstFind) As Integer
        ' 65816 instruction finder
        ' szInst    option        instruction to look for
        ' Returns   0             instruction/addressing mode pair found
        '           -1            instruction not found, could be a macro, as yet undefined
        '           -2            instruction found but not with this addressing mode
        Dim bInstFound As Boolean = False
        Dim bAddrModeFound As Boolean = False
        ' The scan runs in table order, so when the same pair is listed twice the first entry
        ' added by the constructor is the one returned.
        For Each oInst As cInstruction In cInsts
            ' Case-insensitive because of Option Compare Text, so "sta" matches the STA entries.
            If oInst.GetMnemonic = szInst Then
                ' Records that the mnemonic exists even if this entry's mode differs, so that -2
                ' can be told apart from -1 after the loop.
                bInstFound = True
                ' Check instruction pair
                If oInst.GetAddrMode = byAddrMode Then
                    bAddrModeFound = True
                    ' Get instruction details to emit code
                    oInstFind.byByteCount = oInst.GetNumBytes
                    oInstFind.byOpcode = oInst.GetOpCode
                    ' Returns at once on the first matching pair; later entries are not examined.
                    Return 0
                End If
            End If
        Next

        ' After the loop only two outcomes remain: the mnemonic was never seen (-1), or it was
        ' seen but no entry had the requested mode (-2).
        If Not bInstFound Then
            Return -1
        ElseIf Not bAddrModeFound Then
            Return -2
        End If

    End Function


    Private Function MacroExists() As Boolean

    End Function

End Class
