Option Strict Off
Option Explicit On

Partial Public Class CBasic

    ''' <summary>
    ''' The CBM BASIC tokens the expanded keyword tables use: BASIC 2 from &amp;H80 to &amp;HCB,
    ''' the BASIC 4 disk commands from &amp;HCC to &amp;HDA, and PI at &amp;HFF.
    ''' </summary>
    Public Enum enumTokens
        ''' <summary>
        ''' Each member sets its byte value explicitly, so members can be reordered without shifting
        ''' any other value, and a new member needs its exact byte. Each # form comes just before
        ''' its plain form: INPUT# is &amp;H84 and INPUT is &amp;H85, PRINT# is &amp;H98 and PRINT
        ''' is &amp;H99.
        ''' </summary>
        Token_End = &H80
        Token_For = &H81
        Token_Next = &H82
        Token_Data = &H83
        Token_Input_Hashtag = &H84
        Token_Input = &H85
        Token_Dim = &H86
        Token_Read = &H87
        Token_Let = &H88
        Token_GoTo = &H89
        Token_Run = &H8A
        Token_If = &H8B
        Token_Restore = &H8C
        Token_Gosub = &H8D
        Token_Return = &H8E
        Token_Rem = &H8F
        Token_Stop = &H90
        Token_On = &H91
        Token_Wait = &H92
        Token_Load = &H93
        Token_Save = &H94
        Token_Verify = &H95
        Token_Def = &H96
        Token_Poke = &H97
        Token_Print_Hashtag = &H98
        Token_Print = &H99
        Token_Cont = &H9A
        Token_List = &H9B
        Token_Clr = &H9C
        Token_Cmd = &H9D
        Token_Sys = &H9E
        Token_Open = &H9F
        Token_Close = &HA0
        Token_Get = &HA1
        Token_New = &HA2
        Token_Tab = &HA3
        Token_To = &HA4
        Token_Fn = &HA5
        Token_Spc = &HA6
        Token_Then = &HA7
        Token_Not = &HA8
        Token_Step = &HA9
        ''' <summary>
        ''' The bytes &amp;HAA to &amp;HAE have no member here, so this enum names no token for +,
        ''' -, *, / or ^. cbasic_tokens names them as T_PLUS to T_POW.
        ''' </summary>
        Token_And = &HAF
        Token_Or = &HB0
        ''' <summary>
        ''' &amp;HB1 and &amp;HB3 on either side are also left out, so the equal sign is the only
        ''' comparison byte this enum names.
        ''' </summary>
        Token_Equalsign = &HB2
        Token_Sgn = &HB4
        Token_Int = &HB5
        Token_Abs = &HB6
        Token_Usr = &HB7
        Token_Fre = &HB8
        Token_Pos = &HB9
        Token_Sqr = &HBA
        Token_Rnd = &HBB
        Token_Log = &HBC
        Token_Exp = &HBD
        Token_Cos = &HBE
        Token_Sin = &HBF
        Token_Tan = &HC0
        Token_Atn = &HC1
        Token_Peek = &HC2
        Token_Len = &HC3
        Token_Str_Dollar = &HC4
        Token_Val = &HC5
        Token_Asc = &HC6
        Token_Chr_Dollar = &HC7
        Token_Left_Dollar = &HC8
        Token_Right_Dollar = &HC9
        Token_Mid_Dollar = &HCA
        ''' <summary>
        ''' Token_Go is the last BASIC 2 value, at &amp;HCB. cbasic_tokens stops its base set at
        ''' T_MIDSTR (&amp;HCA) and has no GO member.
        ''' </summary>
        Token_Go = &HCB
        ''' <summary>
        ''' The disk commands run without a gap from &amp;HCC to &amp;HDA: fifteen values for
        ''' fifteen members.
        ''' </summary>
        Token_Concat = &HCC
        Token_Dopen = &HCD
        Token_Dclose = &HCE
        Token_Record = &HCF
        Token_Header = &HD0
        Token_Collect = &HD1
        Token_Backup = &HD2
        Token_Copy = &HD3
        Token_Append = &HD4
        Token_Dsave = &HD5
        Token_Dload = &HD6
        Token_Catalog = &HD7
        Token_Rename = &HD8
        Token_Scratch = &HD9
        Token_Directory = &HDA
        ''' <summary>
        ''' PI jumps to &amp;HFF, so &amp;HDB to &amp;HFE have no member.
        ''' </summary>
        Token_PI = &HFF
    End Enum

    ''' <summary>
    ''' Commander X16 BASIC: the BASIC 2 tokens, and the extended statements (from &amp;H80) and
    ''' functions (from &amp;HD0) that follow the prefix PREFIX_EXT. Members of both sets may
    ''' share a value; the prefix tells them apart.
    ''' </summary>
    Public Enum cbasic_tokens
        ''' <summary>
        ''' Where both enums name the same keyword, the BASIC 2 values here equal those in
        ''' enumTokens. For example, T_PRINT and Token_Print are both &amp;H99, and T_STRSTR and
        ''' Token_Str_Dollar are both &amp;HC4.
        ''' </summary>
        T_END = &H80
        T_FOR = &H81
        T_NEXT = &H82
        T_DATA = &H83
        T_INPUT_N = &H84
        T_INPUT = &H85
        T_DIM = &H86
        T_READ = &H87
        T_LET = &H88
        T_GOTO = &H89
        T_RUN = &H8A
        T_IF = &H8B
        T_RESTORE = &H8C
        T_GOSUB = &H8D
        T_RETURN = &H8E
        T_REM = &H8F
        T_STOP = &H90
        T_ON = &H91
        T_WAIT = &H92
        T_LOAD = &H93
        T_SAVE = &H94
        T_VERIFY = &H95
        T_DEF = &H96
        T_POKE = &H97
        T_PRINT_N = &H98
        T_PRINT = &H99
        T_CONT = &H9A
        T_LIST = &H9B
        T_CLR = &H9C
        T_CMD = &H9D
        T_SYS = &H9E
        T_OPEN = &H9F
        T_CLOSE = &HA0
        T_GET = &HA1
        T_NEW = &HA2
        T_TAB = &HA3
        T_TO = &HA4
        T_FN = &HA5
        T_SPC = &HA6
        T_THEN = &HA7
        T_NOT = &HA8
        T_STEP = &HA9
        ''' <summary>
        ''' T_PLUS to T_LT fill &amp;HAA to &amp;HB3 with the operator bytes. LoadX16BasicKeywords
        ''' maps +, -, *, /, ^, &gt;, = and &lt; onto them.
        ''' </summary>
        T_PLUS = &HAA
        T_MINUS = &HAB
        T_MUL = &HAC
        T_DIV = &HAD
        T_POW = &HAE
        T_AND = &HAF
        T_OR = &HB0
        T_GT = &HB1
        T_EQ = &HB2
        T_LT = &HB3
        T_SGN = &HB4
        T_INT = &HB5
        T_ABS = &HB6
        T_USR = &HB7
        T_FRE = &HB8
        T_POS = &HB9
        T_SQR = &HBA
        T_RND = &HBB
        T_LOG = &HBC
        T_EXP = &HBD
        T_COS = &HBE
        T_SIN = &HBF
        T_TAN = &HC0
        T_ATN = &HC1
        T_PEEK = &HC2
        T_LEN = &HC3
        T_STRSTR = &HC4
        T_VAL = &HC5
        T_ASC = &HC6
        T_CHRSTR = &HC7
        T_LEFTSTR = &HC8
        T_RIGHTSTR = &HC9
        ''' <summary>
        ''' T_MIDSTR (&amp;HCA) ends the base set. A VB enum accepts repeated values, so the
        ''' extended members below reuse this range: T_MON and T_END are both &amp;H80, and T_CLS
        ''' and T_STOP are both &amp;H90. A bare value therefore cannot tell which of the two it
        ''' came from.
        ''' </summary>
        T_MIDSTR = &HCA

        ' Extended statements (after PREFIX_EXT); GEOS, TEST, CODEX and BANNER keep their places.
        T_MON = &H80
        T_DOS = &H81
        T_OLD = &H82
        T_VPOKE = &H84
        T_VLOAD = &H85
        T_SCREEN = &H86
        T_PSET = &H87
        T_LINE = &H88
        T_FRAME = &H89
        T_RECT = &H8A
        T_CHAR = &H8B
        T_MOUSE = &H8C
        T_COLOR = &H8D
        T_RESET = &H8F
        T_CLS = &H90
        T_LOCATE = &H92
        T_BOOT = &H93
        T_KEYMAP = &H94
        T_BLOAD = &H95
        T_BVLOAD = &H96
        T_BVERIFY = &H97
        T_BANK = &H98
        T_FMINIT = &H99
        T_FMNOTE = &H9A
        T_FMDRUM = &H9B
        T_FMINST = &H9C
        T_FMVIB = &H9D
        T_FMFREQ = &H9E
        T_FMVOL = &H9F
        T_FMPAN = &HA0
        T_FMPLAY = &HA1
        T_FMCHORD = &HA2
        T_FMPOKE = &HA3
        T_PSGINIT = &HA4
        T_PSGNOTE = &HA5
        T_PSGVOL = &HA6
        T_PSGWAV = &HA7
        T_PSGFREQ = &HA8
        T_PSGPAN = &HA9
        T_PSGPLAY = &HAA
        T_PSGCHORD = &HAB
        T_REBOOT = &HAC
        T_POWEROFF = &HAD
        T_I2CPOKE = &HAE
        T_SLEEP = &HAF
        T_BSAVE = &HB0
        T_MENU = &HB1
        T_REN = &HB2
        T_LINPUT = &HB3
        T_LINPUT_N = &HB4
        T_BINPUT = &HB5
        T_HELP = &HB6
        T_EXEC = &HB8
        T_SPRITE = &HB9
        T_MOVSPR = &HBA
        T_SPRMEM = &HBB
        T_EDIT = &HBC
        T_BASLOAD = &HBD
        T_TILE = &HBE
        T_OVAL = &HBF
        ''' <summary>
        ''' T_RING (&amp;HC0) is the last extended statement. No member of this enum, base or
        ''' extended, has a value from &amp;HCB to &amp;HCF, and PREFIX_EXT's &amp;HCE falls inside
        ''' that span.
        ''' </summary>
        T_RING = &HC0

        ' Extended functions (after PREFIX_EXT)
        T_VPEEK = &HD0
        ''' <summary>
        ''' The extended functions run without a gap from &amp;HD0 to &amp;HDD: fourteen values for
        ''' fourteen members.
        ''' </summary>
        T_MX = &HD1
        T_MY = &HD2
        T_MB = &HD3
        T_JOY = &HD4
        T_HEXSTR = &HD5
        T_BINSTR = &HD6
        T_I2CPEEK = &HD7
        T_POINTER = &HD8
        T_STRPTR = &HD9
        T_RPTSTR = &HDA
        T_MWHEEL = &HDB
        T_TDATA = &HDC
        T_TATTR = &HDD
        ''' <summary>
        ''' T_PI sits under the extended heading, but LoadX16BasicKeywords passes it with no prefix,
        ''' as a plain token byte like the BASIC 2 ones.
        ''' </summary>
        T_PI = &HFF
    End Enum

    ''' <summary>
    ''' This enum holds the single prefix byte &amp;HCE. No cbasic_tokens member has that value,
    ''' while in enumTokens the same byte is Token_Dclose.
    ''' </summary>
    Public Enum cbasic_prefixes
        PREFIX_EXT = &HCE
    End Enum

    ''' <summary>
    ''' C64 screen codes under the tok64 names, e.g. {clear}, {reverse on}, {light green}.
    ''' </summary>
    Public Sub LoadTok64ScreenCodes()
        ' Tok64 names 35 codes, so one call adds 256 grid entries, 35 upper-case copies and
        ' LAST_CODE, 292 entries in all. A code this table leaves unnamed falls back to the
        ' generic rules; for example, 13 becomes "013".
        LoadNamedScreenCodes(New Dictionary(Of Integer, String) From {
            {5, "white"}, {17, "down"}, {18, "reverse on"}, {19, "home"}, {28, "red"}, {29, "right"},
            {30, "green"}, {31, "blue"}, {32, "space"}, {129, "orange"}, {130, "flash on"},
            {132, "flash off"}, {133, "f1"}, {134, "f3"}, {135, "f5"}, {136, "f7"}, {137, "f2"},
            {138, "f4"}, {139, "f6"}, {140, "f8"}, {144, "black"}, {145, "up"}, {146, "reverse off"},
            {147, "clear"}, {149, "brown"}, {150, "pink"}, {151, "dark grey"}, {152, "grey"},
            {153, "light green"}, {154, "light blue"}, {155, "light grey"}, {156, "purple"},
            {157, "left"}, {158, "yellow"}, {159, "cyan"}})
    End Sub

    ''' <summary>
    ''' C64 screen codes under the BasText names, e.g. {clr}, {rvon}, {lgrn}.
    ''' </summary>
    Public Sub LoadBasTextScreenCodes()
        ' Compared with the tok64 table, this one also names 3, 8, 9, 13, 14, 20, 141, 142 and
        ' 148. It does not name 130 or 132, so those come out as "130" and "132". Its 42 names
        ' make one call add 256 + 42 + 1 = 299 entries.
        LoadNamedScreenCodes(New Dictionary(Of Integer, String) From {
            {3, "stop"}, {5, "wht"}, {8, "dish"}, {9, "ensh"}, {13, "ret"}, {14, "swlc"},
            {17, "down"}, {18, "rvon"}, {19, "home"}, {20, "del"}, {28, "red"}, {29, "rght"},
            {30, "grn"}, {31, "blu"}, {32, "space"}, {129, "orng"}, {133, "f1"}, {134, "f3"},
            {135, "f5"}, {136, "f7"}, {137, "f2"}, {138, "f4"}, {139, "f6"}, {140, "f8"},
            {141, "sret"}, {142, "swuc"}, {144, "blk"}, {145, "up"}, {146, "rvof"}, {147, "clr"},
            {148, "inst"}, {149, "brn"}, {150, "lred"}, {151, "gry1"}, {152, "gry2"}, {153, "lgrn"},
            {154, "lblu"}, {155, "gry3"}, {156, "pur"}, {157, "left"}, {158, "yel"}, {159, "cyn"}})
    End Sub

    ''' <summary>
    ''' C128 screen codes under the tok64 names: the C64 set, with the C128's own codes for
    ''' underline, bell, tab, line feed, flash, escape and HELP.
    ''' </summary>
    Public Sub LoadC128Tok64ScreenCodes()
        ' Compared with the C64 tok64 table, flash moves from 130 and 132 to 15 and 143. Code 130
        ' becomes "underline off" and 132 becomes "help", and 2, 7, 9, 10, 24 and 27 are added.
        LoadNamedScreenCodes(New Dictionary(Of Integer, String) From {
            {2, "underline on"}, {5, "white"}, {7, "bell"}, {9, "tab"}, {10, "line feed"},
            {15, "flash on"}, {17, "down"}, {18, "reverse on"}, {19, "home"}, {24, "tab set"},
            {27, "escape"}, {28, "red"}, {29, "right"}, {30, "green"}, {31, "blue"}, {32, "space"},
            {129, "orange"}, {130, "underline off"}, {132, "help"}, {133, "f1"}, {134, "f3"},
            {135, "f5"}, {136, "f7"}, {137, "f2"}, {138, "f4"}, {139, "f6"}, {140, "f8"},
            {143, "flash off"}, {144, "black"}, {145, "up"}, {146, "reverse off"}, {147, "clear"},
            {149, "brown"}, {150, "pink"}, {151, "dark grey"}, {152, "grey"}, {153, "light green"},
            {154, "light blue"}, {155, "light grey"}, {156, "purple"}, {157, "left"}, {158, "yellow"},
            {159, "cyan"}})
    End Sub

    ''' <summary>
    ''' C128 screen codes under the BasText names, with short names in the same style for the
    ''' C128's own codes.
    ''' </summary>
    Public Sub LoadC128BasTextScreenCodes()
        ' Unlike the C64 BasText table, dish and ensh sit at 11 and 12 here, and 9 is "tab". Code
        ' 8 has no name and so becomes "008".
        LoadNamedScreenCodes(New Dictionary(Of Integer, String) From {
            {2, "ulon"}, {3, "stop"}, {5, "wht"}, {7, "bell"}, {9, "tab"}, {10, "lf"},
            {11, "dish"}, {12, "ensh"}, {13, "ret"}, {14, "swlc"}, {15, "flon"}, {17, "down"},
            {18, "rvon"}, {19, "home"}, {20, "del"}, {24, "tset"}, {27, "esc"}, {28, "red"},
            {29, "rght"}, {30, "grn"}, {31, "blu"}, {32, "space"}, {129, "orng"}, {130, "ulof"},
            {132, "help"}, {133, "f1"}, {134, "f3"}, {135, "f5"}, {136, "f7"}, {137, "f2"},
            {138, "f4"}, {139, "f6"}, {140, "f8"}, {141, "sret"}, {142, "swuc"}, {143, "flof"},
            {144, "blk"}, {145, "up"}, {146, "rvof"}, {147, "clr"}, {148, "inst"}, {149, "brn"},
            {150, "lred"}, {151, "gry1"}, {152, "gry2"}, {153, "lgrn"}, {154, "lblu"}, {155, "gry3"},
            {156, "pur"}, {157, "left"}, {158, "yel"}, {159, "cyn"}})
    End Sub

    ''' <summary>
    ''' Fills m_cScreenCodes as the Plus/4 table does: first one entry per byte 0 to 255 (a named
    ''' code by its name, a printable character by itself, letters 65-90 as "a"-"z" and 193-218
    ''' as "A"-"Z", any other byte by its three-digit number), then an all-caps copy of each name
    ''' (name look-ups compare in binary) kept out of the grid, and last LAST_CODE.
    ''' </summary>
    Private Sub LoadNamedScreenCodes(ByVal dctNames As Dictionary(Of Integer, String))
        Dim szName As String
        ' The dictionary is checked before the character rules, so a given name always wins. Every
        ' table here names 32 "space"; without that entry, 32 is outside 33 to 64 and would come
        ' out as "032".
        For nCode As Integer = 0 To 255
            If dctNames.ContainsKey(nCode) Then
                szName = dctNames(nCode)
            ElseIf (nCode >= 33 And nCode <= 64) Or nCode = 91 Or nCode = 93 Or nCode = 94 Then
                szName = Chr(nCode)
            ElseIf nCode >= 65 And nCode <= 90 Then
                ' Adding 32 reaches the lower-case ASCII letters; for example, 65 + 32 = 97 gives
                ' "a".
                szName = Chr(nCode + 32)
            ElseIf nCode >= 193 And nCode <= 218 Then
                ' Subtracting 128 reaches the upper-case ASCII letters; for example, 193 − 128 =
                ' 65 gives "A". The shifted letters therefore read as capitals in the grid.
                szName = Chr(nCode - 128)
            Else
                ' Anything else, such as 0, 127, 160 or 219, is zero-padded to three digits; for
                ' example, 1 becomes "001".
                szName = nCode.ToString("000")
            End If
            ' One entry is added per code in ascending order from 0 to 255, so the grid part of
            ' the collection comes first and holds the codes in order.
            m_cScreenCodes.Add(New cScreenCode(szName, nCode))
        Next
        ' This second pass runs over the names only, so only named codes get a second entry. For
        ' example, "reverse on" gains "REVERSE ON" with code 18.
        For Each kvName As KeyValuePair(Of Integer, String) In dctNames
            m_cScreenCodes.Add(New cScreenCode(kvName.Value.ToUpper(), kvName.Key, Nothing, False))
        Next
        ' LAST_CODE carries 255, the same code as the grid entry "255". It is added after the
        ' copies, as the final entry of each call.
        m_cScreenCodes.Add(New cScreenCode("LAST_CODE", 255))
    End Sub

End Class
