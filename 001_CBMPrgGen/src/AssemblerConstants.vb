''' <summary>
''' Result codes and choices shared by the assemblers, the emulators and the cartridge builder.
''' Module members are promoted, so callers may also name them without the module.
''' </summary>
Public Module AssemblerConstants

    Public Const NO_ERROR As Integer = 0

    ''' <summary>
    ''' Results of parsing one line. NoError and the three outcomes after it are no errors: they
    ''' tell the caller how the line was taken. Every error is negative, and none shares a value
    ''' with the plain numeric codes the assemblers return (-1 to -78 and -5000).
    ''' </summary>
    Public Enum AssemblyError
        NoError = 0
        NotAVariable = 1            ' no "=" assignment; the line goes on to the label parser
        NotAnInstruction = 2        ' blank or comment line
        EmptyLine = 3               ' nothing left once tabs and the comment are stripped
        DuplicateLabel = -101
        InvalidVarLabel = -102      ' a name used both as a label and as a variable
        InvalidStartAddress = -103
        StartAddressError = -104    ' code before any start address
        UndocumentedOpcode = -105
        PCOverflow = -106
        ImmediateOpBoundsError = -107
        FuncArgCountError = -108
        ArgumentError = -109
        OutOfMemory = -110
    End Enum

    ''' <summary>
    ''' The numeric codes the operand evaluators return, by name.
    ''' </summary>
    Public Enum ErrNo
        NoError = 0
        UnknownLabelOrSymbol = -7
        BranchOutOfRange = -8
        InvalidNumber = -10
        SyntaxError = -53
        BoundaryError = -5000
    End Enum

    ''' <summary>
    ''' The index register whose addition may cross a page and cost the extra cycle.
    ''' </summary>
    Public Enum BoundaryRegister
        XReg
        YReg
    End Enum

    ''' <summary>
    ''' Hardware types of the .crt header (cfgCrtCartType holds one of these values).
    ''' </summary>
    Public Enum Cartridge
        Normal = 0
        ActionReplay = 1
        KCSPowerCartridge = 2
        FinalCartridgeIII = 3
        SimonsBASIC = 4
        OceanType1 = 5
        ExpertCartridge = 6
        FunPlay = 7
        SuperGames = 8
        AtomicPower = 9
        EpyxFastload = 10
        WestermannLearning = 11
        RexUtility = 12
        FinalCartridgeI = 13
        MagicFormel = 14
        C64GameSystem = 15
        WarpSpeed = 16
        Dinamic = 17
        Zaxxon = 18
        MagicDesk = 19
    End Enum
End Module
