' Gathers shared constants, enums, record structures and Win32 declarations in a public module, so
' any code in the project can use its members without naming the module. Several enums take their
' values from another enum rather than from literals: targetMachine from AssyTargetMachine, the
' 6502 mode enums from ADDR_MODES, NT from cAssembler.eAddrMode and eFileType from sourceFileType.
' A cast between such a pair keeps its meaning, and renumbering the source enum carries through to
' the other. The message, scroll-bar and key constants are arguments for the user32 declarations
' at the end of the module.
Option Strict On
Option Explicit On
Public Module Constants

    Public Const gbEnableControls As Boolean = True
    Public Const gbDisableControls As Boolean = False

    ''' <summary>
    ''' Ends with gszProjectExtension, so if either value changes, change the other to match.
    ''' </summary>
    Public Const gszDefaultProjectName As String = "NewProject.cbmprj"

    Public Const gszProjectExtension As String = ".cbmprj"

    ''' <summary>
    ''' Each display string carries the target's BASIC start address in brackets. Several targets
    ''' share an address ($1001 for the unexpanded VIC20, C16 and Plus/4) but remain distinct
    ''' strings, and C128 Basic 7.1 has two entries that differ only in address.
    ''' </summary>
    Public Const gszTargetC64StartAddress As String = "C64 ($0801)"
    Public Const gszTargetV20UnExpStartAddress As String = "VIC20 Unexpanded ($1001)"
    Public Const gszTargetV203KExpStartAddress As String = "VIC20 3K Expansion ($0401)"
    Public Const gszTargetV208KPlusExpStartAddress As String = "VIC20 8K Or Greater Expansion ($1201)"
    Public Const gszTargetC128B7StartAddress As String = "C128 Basic 7 ($1C01)"
    Public Const gszTargetC128B71StartAddress As String = "C128 Basic 7.1 ($132D)"
    Public Const gszTargetC128B711StartAddress As String = "C128 Basic 7.1 ($4001)"
    Public Const gszTargetC16StartAddress As String = "C16 Basic 3.5 ($1001)"
    Public Const gszTargetPlus4StartAddress As String = "Plus/4 Basic 3.5 ($1001)"
    Public Const gszTargetPETBV2StartAddress As String = "PET Basic 2.0 ($0401)"
    Public Const gszTargetPETBV4StartAddress As String = "PET Basic 4.0 ($0401)"
    Public Const gszTargetMega65StartAddress As String = "Mega65 ($2001)"
    Public Const gszTargetX16StartAddress As String = "Commander X16 ($1000)"

    ''' <summary>
    ''' Neither marker is a prefix of the other, so a search for the start marker never matches the
    ''' end marker, and the reverse.
    ''' </summary>
    Public Const gszStartIgnoreBlock As String = "IGNOREBLOCKSTART##"
    Public Const gszEndIgnoreBlock As String = "IGNOREBLOCKEND##"

    Public Const gszGitIgnore As String = ".gitignore"
    Public Const gszInvalidLineNumber As String = "N/A"

    ''' <summary>
    ''' The bar ids 0 (horizontal) and 1 (vertical) go to GetScrollPos and SetScrollPos as nBar. A
    ''' scroll message with SB_THUMBPOSITION in the low word of wParam carries the new position in
    ''' the high word, so position 10 gives wParam 4 + 10 × 65536 = 655364.
    ''' </summary>
    Public Const gSB_THUMBPOSITION As Integer = 4
    Public Const gSBS_HORZ As Integer = 0
    Public Const gSBS_VERT As Integer = 1
    Public Const gWM_VSCROLL As Integer = &H115
    Public Const gWM_HSCROLL As Integer = &H114

    ''' <summary>
    ''' Returns the character index of the first character of the line given in wParam, or of the
    ''' caret's line when wParam is -1.
    ''' </summary>
    Public Const gEM_LINEINDEX As Integer = &HBB

    Public Const ERROR_FILE_NOT_FOUND As Integer = 2
    Public Const ERROR_ACCESS_DENIED As Integer = 5

    ''' <summary>
    ''' Returns the zero-based index of the topmost visible line of a multiline edit control.
    ''' </summary>
    Public Const EM_GETFIRSTVISIBLELINE As Integer = &HCE
    ''' <summary>
    ''' Takes a count of tab stops in wParam and a pointer to them in lParam, in dialog template
    ''' units. With a count of 1, the single value sets a stop at each of its multiples, so 16 gives
    ''' a stop every four average characters.
    ''' </summary>
    Public Const EM_SETTABSTOPS As Integer = &HCB
    Public Const WM_CHAR As Integer = &H102

    ''' <summary>
    ''' wParam 0 stops the window repainting and 1 resumes it. The window still needs invalidating
    ''' before changes made in between appear.
    ''' </summary>
    Public Const WM_SETREDRAW As Integer = &HB
    ''' <summary>
    ''' These virtual-key values also equal the character codes that WM_CHAR carries for backspace
    ''' (8), carriage return (13) and tab (9).
    ''' </summary>
    Public Const VK_BACKSPACE As Integer = &H8
    Public Const VK_RETURN As Integer = &HD
    Public Const VK_TAB As Integer = &H9

    Public Enum BuildDestination
        ToMemory
        ToFile
        ToEmulator
        ToP00
        ToDebugger
        ToNull
        ToDiskImage
    End Enum

    Public Enum dataGen
        dataGenByte
        dataGenWORD
        dataGenBits
    End Enum

    Public Enum exportOptions
        exportToListing
        exportToMemory
        exportToPreview
    End Enum

    Public Enum exportDescription
        exportDescNone
        exportDescAsComment
        exportDescAsLabel
    End Enum

    Public Enum exportRLEOptions
        exportRLESeperate
        exportRLEInterleave
    End Enum

    Public Enum exportRLEDataType
        exportCharData
        exportColorData
    End Enum

    Public Enum EmuSettings
        EmuNameAndPath
        EmuAutoPrgAndPath
        EmuParams
        EmuCloseIfRunniing
        EmuWaitBeforeLaunch
    End Enum

    Public Enum statusTabPages
        eTabPageOutput
        eTabPageErrList
        eTabPageTaskList
        eTabPageSearchResult
        eTabBreakpoints
    End Enum
    ''' <summary>
    ''' Each value equals its AssyTargetMachine counterpart, so casting between the two enums keeps
    ''' its meaning. X16 has no counterpart and takes 12, the next free value after TGT_MEGA65 = 11;
    ''' C64dtv2 and C64dtv3 (the extended DTV palettes of ColourGen) have none either.
    ''' </summary>
    Public Enum targetMachine As Integer
        VIC20 = AssyTargetMachine.TGT_VIC20
        C64 = AssyTargetMachine.TGT_C64
        PETBV2 = AssyTargetMachine.TGT_PETBV2
        C128 = AssyTargetMachine.TGT_C128
        C16 = AssyTargetMachine.TGT_C16
        Plus4 = AssyTargetMachine.TGT_Plus4
        None = AssyTargetMachine.TGT_None
        PETBV4 = AssyTargetMachine.TGT_PETBV4
        VIC20_3K = AssyTargetMachine.TGT_VIC20_3K
        VIC20_8K = AssyTargetMachine.TGT_VIC20_8K
        Mega65 = AssyTargetMachine.TGT_MEGA65
        ''' <summary>
        ''' A literal, not tied to AssyTargetMachine, so a member added there with the value 12, 13
        ''' or 14 would share a number with X16 or a DTV palette.
        ''' </summary>
        X16 = 12
        C64dtv2 = 13
        C64dtv3 = 14
    End Enum

    Public Enum video
        PAL
        NTSC
        Custom
    End Enum

    Public Enum ImportCharOption
        optFromCharEditor
        optFromDefaultCharSet
        optFromUserCharSet
    End Enum

    Public Enum ImportBase
        BaseHexadecimal
        BaseDecimal
        BaseBinary
        BaseOctal
    End Enum

    Public Enum sourceFileType
        None
        BASIC
        Assembly
        Library
        Binary
        Text
        CharData
        SpriteData
        Memory
        ScreenDesignerData
        Assembly65816
        SIDSettings
        KickAssembler
        SEQ
        DiskImage
        PBASIC
        Other
        TopBASIC
    End Enum

    ''' <summary>
    ''' Colour resolution of a character cell; the colour tool tips pass it as GetBrush's
    ''' luminance, where 7 is the default, full level.
    ''' </summary>
    Public Enum COL_RESOLUTION
        RES_1X8 = 7
    End Enum

    Public Enum TidyCodeOpts
        tdyNoChange
        tdyKeyToUpper
        tdyKeyAndTextToUpper
        tdyTextToUpper
        tdyKeyToLower
        tdyKeyAndTextToLower
        tdyTextToLower
    End Enum

    Public Enum SysGenOpts
        Decorated
        Plain
        Obfuscated
    End Enum

    Public Enum LinkerSettings
        UseSource
        UseUser
    End Enum

    Public Enum SpriteGenDestination
        ToBASICListing
        TopBASICListing
        toAssemblyListing
    End Enum

    Public Enum Debugger
        dbgInternal
        dgbVICE
        dbgC64Debugger
    End Enum

    Public Enum LinkBrowser
        UseDefault
        UseSpecified
    End Enum

    Public Enum SnippetTypes
        snpSprites
        snpCharacters
        snpHiRes
        snpSound
        snpMisc
        snpMCode
        snpTerm
    End Enum

    Public Enum DesignerMode
        DrawModeChars
        DrawModeLines
        DrawModeBoxes
        SelectMode
        RecolourMode
        TextMode
        PathMode
        Dragging
        Digitiser
        PixelsMode
    End Enum

    Public Enum CurrentScreen
        NoProjectLoaded
        ProjectLoadedNoFile
        EditingBASICFile
        EditingpBASICFile
        EditingAssemblyFile
        EditingTextFile
        EditingSEQFile
        Unknown
    End Enum

    Public Enum CharMode
        Hires
        Multicolour
        Mixed
    End Enum

    Public Enum BackupFrequencies
        Never
        AtProjectLoad
        AtBuild
    End Enum

    Public Enum RenameScope
        CurrentSelection
        CurrentFile
        CurrentProject
    End Enum

    ''' <summary>
    ''' Holds base addresses, register offsets and waveform bits whose values repeat (FreqHi and
    ''' wGate are both 1), so turning a value back into a name, as ToString does, may give a name
    ''' from another group.
    ''' </summary>
    Public Enum SID As Integer
        'SID base addresses
        Voice1Base = 54272
        ''' <summary>
        ''' Each voice has seven registers, so adding a register offset to a voice base gives its
        ''' address, e.g. the voice 2 waveform is at 54279 + 4 = 54283. The Emu bases apply the same
        ''' offsets from 0.
        ''' </summary>
        Voice2Base = 54279
        Voice3Base = 54286
        EmuVoice1Base = 0
        EmuVoice2Base = 7
        EmuVoice3Base = 14
        'SID Regisiter offsets
        FreqLo = 0
        FreqHi = 1
        PulseWidth7to0 = 2
        PulseWidth11to8 = 3
        Waveform = 4
        AttackDecay = 5
        SustainRelease = 6
        ''' <summary>
        ''' These offsets count from the chip base 54272, not from a voice base, so the cutoff low
        ''' byte is at 54272 + 21 = 54293.
        ''' </summary>
        CutoffLo = 21
        CutoffHi = 22
        FilterRes = 23
        FilterModeVolume = 24
        PotX = 25
        PotY = 26
        Channel3Osc = 27
        Channel3Env = 28

        ''' <summary>
        ''' Each value is one bit of the waveform register, combined with Or. wPulse Or wGate = 65
        ''' starts a pulse note, and writing 64 afterwards clears the gate and starts the release.
        ''' </summary>
        wGate = 1
        wSync = 2
        wRing = 4
        wTest = 8
        wTri = 16
        wSaw = 32
        wPulse = 64
        wNoise = 128
    End Enum

    Public Enum ROMType As Integer
        KERNAL = 1
        BASIC = 2
        CHARGEN = 3
        EDITOR = 4
    End Enum
    Public Enum TextTranslation
        None
        ToUpper
        ToLower
    End Enum

    Public Enum DocOrientation
        Horizontal
        Vertical
        ForwardDiagonal
        BackwardDiagonal
    End Enum

    Public Enum ColourPalette
        VICE
        Pepto
        User
    End Enum

    Public Enum TVItemType
        Drive
        Folder
        File
    End Enum

    ''' <summary>
    ''' A 16-bit value stored low byte first, equal to byHIByte × 256 + byLOByte, so $C000 splits
    ''' into 0 and 192.
    ''' </summary>
    Public Structure tOperand
        Public byLOByte As Byte
        Public byHIByte As Byte
        Public bValid As Boolean
    End Structure

    ''' <summary>
    ''' Adds a bank as the third byte of a 24-bit address (bank × 65536 + high × 256 + low), so
    ''' $7E1234 gives bank 126, high 18 and low 52.
    ''' </summary>
    Public Structure tOperand24
        Public byLOByte As Byte
        Public byHIByte As Byte
        Public byBank As Byte
    End Structure

    Public Structure tInst
        Public szInst As String
        Public nArgs As Integer
        Public nAddrMode As Integer
    End Structure

    Public Structure tInstFind
        Public byOpcode As Byte
        Public byByteCount As Byte
    End Structure

    Public Structure tConstant
        Public sConstant As String
        Public sValue As String
    End Structure

    Public Enum BitMask
        bmAnd
        bmOr
        bmNot
    End Enum

    Public Enum AddFile
        ExistingFile
        NewFile
    End Enum

    ''' <summary>
    ''' Numbered from 1, with TGT_None at 7, so the default 0 of an unset variable matches no
    ''' target.
    ''' </summary>
    Public Enum AssyTargetMachine
        TGT_VIC20 = 1
        TGT_C64 = 2
        TGT_PETBV2 = 3
        TGT_C128 = 4
        TGT_C16 = 5
        TGT_Plus4 = 6
        TGT_None = 7
        TGT_PETBV4 = 8
        TGT_VIC20_3K = 9
        TGT_VIC20_8K = 10
        TGT_MEGA65 = 11
    End Enum

    ''' <summary>
    ''' The 13 addressing modes of the 6502/6510, numbered as the disassemblers read them (0
    ''' immediate to 12 implied). AddressModes, tAddrModes and AddrMode name the same modes and
    ''' carry the same values, and so do the first 13 members of cAssembler.eAddrMode.
    ''' </summary>
    Public Enum ADDR_MODES
        IMMEDIATE
        ZEROPAGE
        ZEROPAGEX
        ZEROPAGEY
        ABSOLUTE
        ABSOLUTEX
        ABSOLUTEY
        INDIRECT
        INDIRECTX
        INDIRECTY
        ACCUMULATOR
        RELATIVE
        IMPLIED
    End Enum

    Public Enum AddressModes
        _IMM = ADDR_MODES.IMMEDIATE
        _Z = ADDR_MODES.ZEROPAGE
        _ZX = ADDR_MODES.ZEROPAGEX
        _ZY = ADDR_MODES.ZEROPAGEY
        _AB = ADDR_MODES.ABSOLUTE
        _ABX = ADDR_MODES.ABSOLUTEX
        _ABY = ADDR_MODES.ABSOLUTEY
        _IND = ADDR_MODES.INDIRECT
        _IZX = ADDR_MODES.INDIRECTX
        _IZY = ADDR_MODES.INDIRECTY
        _ACC = ADDR_MODES.ACCUMULATOR
        _REL = ADDR_MODES.RELATIVE
        _IMP = ADDR_MODES.IMPLIED
    End Enum

    Public Enum tAddrModes
        Immediate = ADDR_MODES.IMMEDIATE
        ZeroPage = ADDR_MODES.ZEROPAGE
        ZeroPageX = ADDR_MODES.ZEROPAGEX
        ZeroPageY = ADDR_MODES.ZEROPAGEY
        Absolute = ADDR_MODES.ABSOLUTE
        AbsoluteX = ADDR_MODES.ABSOLUTEX
        AbsoluteY = ADDR_MODES.ABSOLUTEY
        Indirect = ADDR_MODES.INDIRECT
        IndexedIndirect = ADDR_MODES.INDIRECTX
        IndirectIndexed = ADDR_MODES.INDIRECTY
        Accumulator = ADDR_MODES.ACCUMULATOR
        Relative = ADDR_MODES.RELATIVE
        Implicit = ADDR_MODES.IMPLIED
    End Enum

    Public Enum AddrMode
        Imm = ADDR_MODES.IMMEDIATE
        Zero = ADDR_MODES.ZEROPAGE
        ZeroX = ADDR_MODES.ZEROPAGEX
        ZeroY = ADDR_MODES.ZEROPAGEY
        Abs = ADDR_MODES.ABSOLUTE
        AbsX = ADDR_MODES.ABSOLUTEX
        AbsY = ADDR_MODES.ABSOLUTEY
        Ind = ADDR_MODES.INDIRECT
        IndX = ADDR_MODES.INDIRECTX
        IndY = ADDR_MODES.INDIRECTY
        Acc = ADDR_MODES.ACCUMULATOR
        Rel = ADDR_MODES.RELATIVE
        Impl = ADDR_MODES.IMPLIED
    End Enum

    ''' <summary>
    ''' Addressing modes of the 65816 assembler's instruction table. The 6502 modes keep the
    ''' numbers its listing (ShowDisassembly) reads, where zero page is 22; the 65816 modes take
    ''' the numbers left free.
    ''' </summary>
    Public Enum Addressmode
        Immediate_8bit_mode = 0
        ''' <summary>
        ''' This enum puts 16-bit immediate at 1, where ADDR_MODES has zero page, so a cast to
        ''' ADDR_MODES keeps its meaning only for values 0 and 2 to 12.
        ''' </summary>
        Immediate_16bit_mode = 1
        Zero_page_X_mode = 2
        Zero_page_Y_mode = 3
        Zero_page_Absolute_mode = 4
        Absolute_X_mode = 5
        Absolute_Y_mode = 6
        Indirect_Absolute_mode = 7
        Indirect_Z_page_X_mode = 8
        Indirect_Z_page_Y_mode = 9
        Accumulator_mode = 10
        Relative_mode = 11
        Implied_mode = 12
        Absolute_Long_Addressing_mode = 13
        Absolute_Long_X_mode = 14
        Absolute_Zero_page_Indirect_mode = 15
        Indirect_Z_page_Absolute_mode = 16
        Indirect_Z_page_mode = 17
        Z_Indirect_Z_page_Y_mode = 18
        Stack_S_mode = 19
        Stack_S_indirect_mode = 20
        Block_Move = 21
        Zero_page_mode = 22
    End Enum

    ''' <summary>
    ''' The 65816 disassembler's names for the modes of cAssembler.eAddrMode, with the same values.
    ''' impl16 (the 16-bit implied transfers) shares the value of accimp, as the table lists both
    ''' kinds as eAddrMode.I. No table entry uses pcrel_long.
    ''' </summary>
    Public Enum NT
        imm_var = cAssembler.eAddrMode.IMM
        zp = cAssembler.eAddrMode.D
        zpx = cAssembler.eAddrMode.DX
        zpy = cAssembler.eAddrMode.DY
        abs = cAssembler.eAddrMode.A
        absx = cAssembler.eAddrMode.AX
        absy = cAssembler.eAddrMode.AY
        ind = cAssembler.eAddrMode.AI
        izx = cAssembler.eAddrMode.IX
        izy = cAssembler.eAddrMode.IY
        acc = cAssembler.eAddrMode.ACC
        rel = cAssembler.eAddrMode.R
        accimp = cAssembler.eAddrMode.I
        impl16 = cAssembler.eAddrMode.I
        rel16 = cAssembler.eAddrMode.RL
        abs24 = cAssembler.eAddrMode.AL
        abs24x = cAssembler.eAddrMode.ALX
        dp_ind = cAssembler.eAddrMode.DI
        dp_ind_long = cAssembler.eAddrMode.DL
        dp_ind_long_y = cAssembler.eAddrMode.DIL
        dp_ind6 = cAssembler.eAddrMode.SR
        ind_ind6 = cAssembler.eAddrMode.SIY
        imm8 = cAssembler.eAddrMode.SIG
        abs_ind_long = cAssembler.eAddrMode.AIIndirectLabel
        abs16 = cAssembler.eAddrMode.BM
        pcrel_long = cAssembler.eAddrMode.SI + 1
    End Enum

    ''' <summary>
    ''' The build's names for the kinds of sourceFileType that it sorts (SourceFile.FileType holds
    ''' a sourceFileType value).
    ''' </summary>
    Public Enum eFileType
        BasicFile = sourceFileType.BASIC
        AssyFile = sourceFileType.Assembly
        SuperAssembler = sourceFileType.Assembly65816
        SequentialFile = sourceFileType.SEQ
    End Enum

    ''' <summary>
    ''' The sixteen colour numbers in the order the C64 uses, 0 to 15, which fit one nibble. 16 lies
    ''' outside that range, so it names no colour.
    ''' </summary>
    Public Enum SPColours
        SPColourBlack = 0
        SPColourWhite = 1
        SPColourRed = 2
        SPColourCyan = 3
        SPColourPurple = 4
        SPColourGreen = 5
        SPColourBlue = 6
        SPColourYellow = 7
        SPColourOrange = 8
        SPColourBrown = 9
        SPColourOrangeRed = 10
        SPColourDarkGray = 11
        SPColourGray = 12
        SPColourLightGreen = 13
        SPColourLightBlue = 14
        SPColourLightGray = 15
        SPColourNotAssigned = 16
    End Enum

    ''' <summary>
    ''' Each value reads as RGBI bits: red 8, green 4, blue 2 and intensity 1. So 9 = 8 + 1 is light
    ''' red, 6 = 4 + 2 is dark cyan and 14 = 8 + 4 + 2 is light grey, while 16 is outside the four
    ''' bits.
    ''' </summary>
    Public Enum VDCColours
        VDCColourBlack = 0
        VDCColourDarkGray = 1
        VDCColourDarkBlue = 2
        VDCColourLightBlue = 3
        VDCColourDarkGreen = 4
        VDCColourLightGreen = 5
        VDCColourDarkCyan = 6
        VDCColourLightCyan = 7
        VDCColourDarkRed = 8
        VDCColourLightRed = 9
        VDCColourDarkPurple = 10
        VDCColourLightPurple = 11
        VDCColourDarkYellow = 12
        VDCColourYellow = 13
        VDCColourLightGrey = 14
        VDCColourWhite = 15
        VDCColourNotAssigned = 16
    End Enum

    Public Enum ScreenMode
        SingleColour
        Multicolour
        ExtendedColour
        MixedMode
    End Enum

    Public Enum ScreenDesignerColumnMode
        Mode40Columns
        Mode80Columns
        ModeDontCare
    End Enum

    ''' <summary>
    ''' One byte per pixel row of an 8 by 8 character, matching the eight bytes each character takes
    ''' in a CBM character set.
    ''' </summary>
    Public Structure tCharData
        Public byRow0 As Byte
        Public byRow1 As Byte
        Public byRow2 As Byte
        Public byRow3 As Byte
        Public byRow4 As Byte
        Public byRow5 As Byte
        Public byRow6 As Byte
        Public byRow7 As Byte
    End Structure

    Public Enum DBGHaltReason
        None
        Breakpoint
        IllegalInstruction
        StackFull
        StackEmpty
    End Enum

    Public Const gnTok64 As Integer = 0
    Public Const gnBasText As Integer = 1
    Public Const gnCustom As Integer = 2

    ''' <summary>
    ''' Pixel aspect ratios relative to a C64 PAL pixel width of 1, with every derived value scaling
    ''' with gdC64AspectXPAL. For example, 176 pixels at 1.67 span about 294 units.
    ''' </summary>
    Public Const gdC64AspectXPAL As Integer = 1
    Public Const gdC64AspectYPAL As Double = gdC64AspectXPAL * 0.936
    Public Const gdV20AspectXPAL As Double = gdC64AspectXPAL * 1.67
    Public Const gdV20AspectYPAL As Integer = gdC64AspectXPAL * 1

    Public Const gdC64AspectXNTSC As Integer = 1
    Public Const gdC64AspectYNTSC As Double = gdC64AspectXNTSC * 0.75
    Public Const gdV20AspectXNTSC As Double = gdC64AspectXNTSC * 1.33
    Public Const gdV20AspectYNTSC As Integer = gdC64AspectXNTSC * 1

    ''' <summary>
    ''' Moves the scroll box to nPos, redraws only when bRedraw is True, and returns the previous
    ''' position.
    ''' </summary>
    Public Declare Function SetScrollPos Lib "user32.dll" (ByVal hWnd As IntPtr,
                             ByVal nBar As Integer, ByVal nPos As Integer,
                             ByVal bRedraw As Boolean) As Integer

    Public Declare Function GetScrollPos Lib "user32.dll" (ByVal hWnd As IntPtr,
                             ByVal nBar As Integer) As Integer

    ''' <summary>
    ''' PostMessageA queues the message and returns at once, whereas SendMessageA waits until the
    ''' window has handled it and returns the result.
    ''' </summary>
    Public Declare Function PostMessageA Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean

    Public Declare Function SendMessageA Lib "user32" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Same entry point as SendMessageA, but the ByRef lParam passes the address of the Integer,
    ''' which is the pointer EM_SETTABSTOPS expects.
    ''' </summary>
    Public Declare Function SendTabMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    ''' <summary>
    ''' Only one window can be locked at a time, and passing IntPtr.Zero unlocks it.
    ''' </summary>
    Public Declare Function LockWindowUpdate Lib "user32" (ByVal hwnd As IntPtr) As Integer

    ''' <summary>
    ''' Copies a pixel rectangle between device contexts. dwRop sets how source and destination
    ''' combine, and &amp;HCC0020 is a plain copy.
    ''' </summary>
    Public Declare Auto Function BitBlt Lib "GDI32.DLL" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer,
        ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer,
        ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer,
        ByVal dwRop As Integer) As Boolean

    ''' <summary>
    ''' A DC made here is freed with DeleteDC, after the handle that SelectObject returned has been
    ''' selected back into it.
    ''' </summary>
    Public Declare Auto Function CreateCompatibleDC Lib "GDI32.DLL" (ByVal hdcDest As IntPtr) As IntPtr
    Public Declare Auto Function DeleteDC Lib "GDI32.DLL" (ByVal hdcDest As IntPtr) As Boolean

    Public Declare Auto Function SelectObject Lib "GDI32.DLL" (ByVal hdcDest As IntPtr, ByVal hObject As IntPtr) As IntPtr

    ''' <summary>
    ''' A negative result (high bit set) means the key is down, and the low bit gives its toggle
    ''' state.
    ''' </summary>
    Public Declare Auto Function GetKeyState Lib "user32.dll" (ByVal nVirtKey As Integer) As Integer

    Public Declare Auto Function GetDeviceCaps Lib "GDI32.DLL" (ByVal hDc As IntPtr, ByVal funct As Integer) As Integer

End Module

''' <summary>
''' Serializable, so the .NET serializers can write and read a whole tVoice; adding or renaming a
''' field changes what those streams hold.
''' </summary>
<Serializable>
Public Structure tVoice
    ''' <summary>
    ''' The pulse width has twelve bits: byPulseWidthHI holds bits 11 to 8 (0 to 15) and
    ''' byPulseWidthLO holds bits 7 to 0, so 2048 gives HI 8 and LO 0.
    ''' </summary>
    Public byPulseWidthHI As Byte
    Public byPulseWidthLO As Byte
    Public byFreqLo As Byte
    Public byFreqHi As Byte
    Public byWaveform As Byte
    ''' <summary>
    ''' Packs two 4-bit values, as the AttackDecay register does, so &amp;H9A puts 9 in the high
    ''' nibble and 10 in the low.
    ''' </summary>
    Public byAD As Byte
    Public bySR As Byte
    Public byOctave As Byte
    Public szNote As String
End Structure

Public Structure tTSRecord
    Public byTrack As Byte
    Public bySector As Byte
End Structure

Public Enum LongAITransStatus
    longAION
    longAIOFF
End Enum

Public Enum LongAITransType
    TypeLONGA
    TypeLONGI
End Enum
