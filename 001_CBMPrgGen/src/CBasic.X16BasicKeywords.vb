#Region "Imports"

Imports FastColoredTextBoxNS

#End Region ' Imports

Partial Public Class CBasic

#Region "Variables"

#End Region ' Variables

    ''' <summary>
    ''' Fills m_cKeywords with the dialect's keyword table: 146 upper-case names, then a lower-case
    ''' copy of each, then nine operator symbols. On an empty collection that makes 146 + 146 + 9 =
    ''' 301 entries. Entries already in the collection also get a lower-case copy, and calling this
    ''' a second time adds everything again, because Collection.Add keeps duplicates.
    ''' </summary>
    Public Sub LoadX16BasicKeywords()

        ' Names are grouped by length, longest first, from eight letters down to two, so INPUT#
        ' comes before INPUT, PRINT# before PRINT and LINPUT# before LINPUT. A new name belongs
        ' among the others of its length to keep that order. Entries passing PREFIX_EXT belong to
        ' the extended set; the others pass only a token.
        m_cKeywords.Add(New cKeyWord("POWEROFF", cbasic_tokens.T_POWEROFF, cbasic_prefixes.PREFIX_EXT))
        ' POWEROFF and PSGCHORD make up the whole eight-letter group.
        m_cKeywords.Add(New cKeyWord("PSGCHORD", cbasic_tokens.T_PSGCHORD, cbasic_prefixes.PREFIX_EXT))
        ' The seven-letter group starts here. Within one length the order is free, because two
        ' different names of equal length can never be prefixes of each other.
        m_cKeywords.Add(New cKeyWord("BASLOAD", cbasic_tokens.T_BASLOAD, cbasic_prefixes.PREFIX_EXT))
        ' The name ends in "#", but the token is T_BINPUT (&HB5); the enum has no separate # form
        ' for it.
        m_cKeywords.Add(New cKeyWord("BINPUT#", cbasic_tokens.T_BINPUT, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("BVERIFY", cbasic_tokens.T_BVERIFY, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMCHORD", cbasic_tokens.T_FMCHORD, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("I2CPEEK", cbasic_tokens.T_I2CPEEK, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("I2CPOKE", cbasic_tokens.T_I2CPOKE, cbasic_prefixes.PREFIX_EXT))
        ' LINPUT# takes T_LINPUT_N (&HB4) and LINPUT takes T_LINPUT (&HB3). They are one apart,
        ' like the BASIC 2 pairs INPUT#/INPUT and PRINT#/PRINT.
        m_cKeywords.Add(New cKeyWord("LINPUT#", cbasic_tokens.T_LINPUT_N, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("POINTER", cbasic_tokens.T_POINTER, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("PSGFREQ", cbasic_tokens.T_PSGFREQ, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("PSGINIT", cbasic_tokens.T_PSGINIT, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("PSGNOTE", cbasic_tokens.T_PSGNOTE, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("PSGPLAY", cbasic_tokens.T_PSGPLAY, cbasic_prefixes.PREFIX_EXT))
        ' RESTORE takes no PREFIX_EXT, unlike the names around it.
        m_cKeywords.Add(New cKeyWord("RESTORE", cbasic_tokens.T_RESTORE))
        ' The six-letter group starts here.
        m_cKeywords.Add(New cKeyWord("BVLOAD", cbasic_tokens.T_BVLOAD, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMDRUM", cbasic_tokens.T_FMDRUM, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMFREQ", cbasic_tokens.T_FMFREQ, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMINIT", cbasic_tokens.T_FMINIT, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMINST", cbasic_tokens.T_FMINST, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMNOTE", cbasic_tokens.T_FMNOTE, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMPLAY", cbasic_tokens.T_FMPLAY, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMPOKE", cbasic_tokens.T_FMPOKE, cbasic_prefixes.PREFIX_EXT))
        ' INPUT# and PRINT# pass only a token, so they keep their base bytes &H84 and &H98 even
        ' though their neighbours here pass PREFIX_EXT.
        m_cKeywords.Add(New cKeyWord("INPUT#", cbasic_tokens.T_INPUT_N))
        m_cKeywords.Add(New cKeyWord("KEYMAP", cbasic_tokens.T_KEYMAP, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("LINPUT", cbasic_tokens.T_LINPUT, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("LOCATE", cbasic_tokens.T_LOCATE, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("MOVSPR", cbasic_tokens.T_MOVSPR, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("MWHEEL", cbasic_tokens.T_MWHEEL, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("PRINT#", cbasic_tokens.T_PRINT_N))
        m_cKeywords.Add(New cKeyWord("PSGPAN", cbasic_tokens.T_PSGPAN, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("PSGVOL", cbasic_tokens.T_PSGVOL, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("PSGWAV", cbasic_tokens.T_PSGWAV, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("REBOOT", cbasic_tokens.T_REBOOT, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("RETURN", cbasic_tokens.T_RETURN))
        ' The "$" counts toward the length, so RIGHT$ has six characters and sits in this group,
        ' while LEFT$ sits with the five-character names.
        m_cKeywords.Add(New cKeyWord("RIGHT$", cbasic_tokens.T_RIGHTSTR))
        m_cKeywords.Add(New cKeyWord("SCREEN", cbasic_tokens.T_SCREEN, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("SPRITE", cbasic_tokens.T_SPRITE, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("SPRMEM", cbasic_tokens.T_SPRMEM, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("STRPTR", cbasic_tokens.T_STRPTR, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("VERIFY", cbasic_tokens.T_VERIFY))
        ' The five-letter group starts here.
        m_cKeywords.Add(New cKeyWord("BLOAD", cbasic_tokens.T_BLOAD, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("BSAVE", cbasic_tokens.T_BSAVE, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("CLOSE", cbasic_tokens.T_CLOSE))
        ' COLOR's extended value &H8D equals T_GOSUB. GOSUB, further down, passes no prefix, and
        ' that is the only thing that separates the two entries.
        m_cKeywords.Add(New cKeyWord("COLOR", cbasic_tokens.T_COLOR, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMPAN", cbasic_tokens.T_FMPAN, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMVIB", cbasic_tokens.T_FMVIB, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FMVOL", cbasic_tokens.T_FMVOL, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("FRAME", cbasic_tokens.T_FRAME, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("GOSUB", cbasic_tokens.T_GOSUB))
        m_cKeywords.Add(New cKeyWord("INPUT", cbasic_tokens.T_INPUT))
        m_cKeywords.Add(New cKeyWord("LEFT$", cbasic_tokens.T_LEFTSTR))
        m_cKeywords.Add(New cKeyWord("MOUSE", cbasic_tokens.T_MOUSE, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("PRINT", cbasic_tokens.T_PRINT))
        m_cKeywords.Add(New cKeyWord("RESET", cbasic_tokens.T_RESET, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("SLEEP", cbasic_tokens.T_SLEEP, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("TATTR", cbasic_tokens.T_TATTR, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("TDATA", cbasic_tokens.T_TDATA, cbasic_prefixes.PREFIX_EXT))
        ' Statements and functions are mixed within each length group. VPEEK (&HD0, a function)
        ' sits beside VPOKE (&H84, a statement), and both pass PREFIX_EXT.
        m_cKeywords.Add(New cKeyWord("VPEEK", cbasic_tokens.T_VPEEK, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("VPOKE", cbasic_tokens.T_VPOKE, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("VLOAD", cbasic_tokens.T_VLOAD, cbasic_prefixes.PREFIX_EXT))
        ' The four-letter group starts here.
        m_cKeywords.Add(New cKeyWord("BANK", cbasic_tokens.T_BANK, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("BIN$", cbasic_tokens.T_BINSTR, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("BOOT", cbasic_tokens.T_BOOT, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("CHAR", cbasic_tokens.T_CHAR, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("CHR$", cbasic_tokens.T_CHRSTR))
        m_cKeywords.Add(New cKeyWord("CONT", cbasic_tokens.T_CONT))
        m_cKeywords.Add(New cKeyWord("DATA", cbasic_tokens.T_DATA))
        m_cKeywords.Add(New cKeyWord("EDIT", cbasic_tokens.T_EDIT, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("EXEC", cbasic_tokens.T_EXEC, cbasic_prefixes.PREFIX_EXT))
        ' GET# has no token of its own: it reuses T_GET and passes the code of "#" (35) as the
        ' prefix argument.
        m_cKeywords.Add(New cKeyWord("GET#", cbasic_tokens.T_GET, Asc("#")))
        m_cKeywords.Add(New cKeyWord("GOTO", cbasic_tokens.T_GOTO))
        m_cKeywords.Add(New cKeyWord("HELP", cbasic_tokens.T_HELP, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("HEX$", cbasic_tokens.T_HEXSTR, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("LINE", cbasic_tokens.T_LINE, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("LIST", cbasic_tokens.T_LIST))
        m_cKeywords.Add(New cKeyWord("LOAD", cbasic_tokens.T_LOAD))
        m_cKeywords.Add(New cKeyWord("MENU", cbasic_tokens.T_MENU, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("MID$", cbasic_tokens.T_MIDSTR))
        m_cKeywords.Add(New cKeyWord("NEXT", cbasic_tokens.T_NEXT))
        m_cKeywords.Add(New cKeyWord("OPEN", cbasic_tokens.T_OPEN))
        m_cKeywords.Add(New cKeyWord("OVAL", cbasic_tokens.T_OVAL, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("PEEK", cbasic_tokens.T_PEEK))
        m_cKeywords.Add(New cKeyWord("POKE", cbasic_tokens.T_POKE))
        m_cKeywords.Add(New cKeyWord("PSET", cbasic_tokens.T_PSET, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("READ", cbasic_tokens.T_READ))
        m_cKeywords.Add(New cKeyWord("RECT", cbasic_tokens.T_RECT, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("RING", cbasic_tokens.T_RING, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("RPT$", cbasic_tokens.T_RPTSTR, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("SAVE", cbasic_tokens.T_SAVE))
        m_cKeywords.Add(New cKeyWord("STEP", cbasic_tokens.T_STEP))
        m_cKeywords.Add(New cKeyWord("STOP", cbasic_tokens.T_STOP))
        m_cKeywords.Add(New cKeyWord("STR$", cbasic_tokens.T_STRSTR))
        m_cKeywords.Add(New cKeyWord("THEN", cbasic_tokens.T_THEN))
        m_cKeywords.Add(New cKeyWord("TILE", cbasic_tokens.T_TILE, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("WAIT", cbasic_tokens.T_WAIT))
        ' The three-letter group starts here.
        m_cKeywords.Add(New cKeyWord("ABS", cbasic_tokens.T_ABS))
        m_cKeywords.Add(New cKeyWord("AND", cbasic_tokens.T_AND))
        m_cKeywords.Add(New cKeyWord("ASC", cbasic_tokens.T_ASC))
        m_cKeywords.Add(New cKeyWord("ATN", cbasic_tokens.T_ATN))
        m_cKeywords.Add(New cKeyWord("CLR", cbasic_tokens.T_CLR))
        ' CLS and STOP both carry &H90, and only CLS passes PREFIX_EXT, so the same byte stays
        ' distinct for the two names.
        m_cKeywords.Add(New cKeyWord("CLS", cbasic_tokens.T_CLS, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("CMD", cbasic_tokens.T_CMD))
        m_cKeywords.Add(New cKeyWord("COS", cbasic_tokens.T_COS))
        m_cKeywords.Add(New cKeyWord("DEF", cbasic_tokens.T_DEF))
        m_cKeywords.Add(New cKeyWord("DIM", cbasic_tokens.T_DIM))
        m_cKeywords.Add(New cKeyWord("DOS", cbasic_tokens.T_DOS, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("END", cbasic_tokens.T_END))
        m_cKeywords.Add(New cKeyWord("EXP", cbasic_tokens.T_EXP))
        m_cKeywords.Add(New cKeyWord("FOR", cbasic_tokens.T_FOR))
        m_cKeywords.Add(New cKeyWord("FRE", cbasic_tokens.T_FRE))
        ' GET# already appears in the four-letter group, so the longer GET# entry comes before
        ' this plain GET.
        m_cKeywords.Add(New cKeyWord("GET", cbasic_tokens.T_GET))
        ' INT is the only entry that passes 0 as an explicit prefix argument; the other base
        ' tokens leave the argument out.
        m_cKeywords.Add(New cKeyWord("INT", cbasic_tokens.T_INT, 0))
        m_cKeywords.Add(New cKeyWord("JOY", cbasic_tokens.T_JOY, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("LEN", cbasic_tokens.T_LEN))
        m_cKeywords.Add(New cKeyWord("LET", cbasic_tokens.T_LET))
        m_cKeywords.Add(New cKeyWord("LOG", cbasic_tokens.T_LOG))
        m_cKeywords.Add(New cKeyWord("MON", cbasic_tokens.T_MON, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("NEW", cbasic_tokens.T_NEW))
        m_cKeywords.Add(New cKeyWord("NOT", cbasic_tokens.T_NOT))
        m_cKeywords.Add(New cKeyWord("OLD", cbasic_tokens.T_OLD, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("POS", cbasic_tokens.T_POS))
        m_cKeywords.Add(New cKeyWord("REM", cbasic_tokens.T_REM))
        ' REN's &HB2 equals T_EQ, the value the "=" operator gets at the end, and PREFIX_EXT is
        ' what keeps the two apart.
        m_cKeywords.Add(New cKeyWord("REN", cbasic_tokens.T_REN, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("RND", cbasic_tokens.T_RND))
        m_cKeywords.Add(New cKeyWord("RUN", cbasic_tokens.T_RUN))
        m_cKeywords.Add(New cKeyWord("SGN", cbasic_tokens.T_SGN))
        m_cKeywords.Add(New cKeyWord("SIN", cbasic_tokens.T_SIN))
        m_cKeywords.Add(New cKeyWord("SPC", cbasic_tokens.T_SPC))
        m_cKeywords.Add(New cKeyWord("SQR", cbasic_tokens.T_SQR))
        m_cKeywords.Add(New cKeyWord("SYS", cbasic_tokens.T_SYS))
        m_cKeywords.Add(New cKeyWord("TAB", cbasic_tokens.T_TAB))
        m_cKeywords.Add(New cKeyWord("TAN", cbasic_tokens.T_TAN))
        m_cKeywords.Add(New cKeyWord("USR", cbasic_tokens.T_USR))
        m_cKeywords.Add(New cKeyWord("VAL", cbasic_tokens.T_VAL))
        ' The two-letter group starts here.
        m_cKeywords.Add(New cKeyWord("FN", cbasic_tokens.T_FN))
        m_cKeywords.Add(New cKeyWord("IF", cbasic_tokens.T_IF))
        ' MX, MY and MB are extended functions with values &HD1 to &HD3.
        m_cKeywords.Add(New cKeyWord("MX", cbasic_tokens.T_MX, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("MY", cbasic_tokens.T_MY, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("MB", cbasic_tokens.T_MB, cbasic_prefixes.PREFIX_EXT))
        m_cKeywords.Add(New cKeyWord("ON", cbasic_tokens.T_ON))
        m_cKeywords.Add(New cKeyWord("OR", cbasic_tokens.T_OR))
        ' ST and TI are not tokens: token and prefix are the codes of their own two letters, "S" =
        ' 83 and "T" = 84 for ST, and "T" = 84 and "I" = 73 for TI. Their lower-case copies keep
        ' these upper-case codes.
        m_cKeywords.Add(New cKeyWord("ST", Asc("S"), Asc("T")))
        ' ST and TI share their length, so neither can come before the other by length. Longer
        ' names that start with them, such as TILE, STEP, STOP, STR$ and STRPTR, already appear
        ' earlier in the table.
        m_cKeywords.Add(New cKeyWord("TI", Asc("T"), Asc("I")))
        m_cKeywords.Add(New cKeyWord("TO", cbasic_tokens.T_TO))
        ' T_PI is &HFF, the highest token value in the table, and like the BASIC 2 entries it
        ' passes no prefix.
        m_cKeywords.Add(New cKeyWord("PI", cbasic_tokens.T_PI))

        ' The lower-case copies are gathered in a separate collection and appended only after the
        ' loop, so m_cKeywords is never added to while it is being enumerated.
        Dim l_cKeywords As New Collection

        ' Each copy is built from m_szKeyword, m_nToken and m_byPrefix. An entry added with only a
        ' token, such as RESTORE, is therefore copied with whatever prefix its constructor stored.
        For Each l_cKeyword As cKeyWord In m_cKeywords

            ' Only the name is lowered; token and prefix are copied unchanged, so "print" yields
            ' the same token as "PRINT". Every lower-case entry ends up after all upper-case ones,
            ' in the same length order.
            l_cKeywords.Add(New cKeyWord(l_cKeyword.m_szKeyword.ToLower(), l_cKeyword.m_nToken, l_cKeyword.m_byPrefix))

        Next

        ' The copies are appended in the order they were made, so "poweroff" lands right after the
        ' last upper-case entry, "PI", and "pi" ends the lower-case run.
        For Each l_cKeyword As cKeyWord In l_cKeywords

            m_cKeywords.Add(l_cKeyword)

        Next

        ' Operators are added after the lower-case pass because ToLower leaves symbols unchanged,
        ' and the copy would only duplicate them.
        m_cKeywords.Add(New cKeyWord("+", cbasic_tokens.T_PLUS))
        m_cKeywords.Add(New cKeyWord("-", cbasic_tokens.T_MINUS))
        m_cKeywords.Add(New cKeyWord("*", cbasic_tokens.T_MUL))
        m_cKeywords.Add(New cKeyWord("/", cbasic_tokens.T_DIV))
        m_cKeywords.Add(New cKeyWord("^", cbasic_tokens.T_POW))
        ' The comparison symbols map to consecutive tokens: ">" to &HB1, "=" to &HB2 and "<" to
        ' &HB3.
        m_cKeywords.Add(New cKeyWord(">", cbasic_tokens.T_GT))
        m_cKeywords.Add(New cKeyWord("=", cbasic_tokens.T_EQ))
        m_cKeywords.Add(New cKeyWord("<", cbasic_tokens.T_LT))
        ' "?" shares T_PRINT with PRINT, so both spellings produce one token.
        m_cKeywords.Add(New cKeyWord("?", cbasic_tokens.T_PRINT))
    End Sub

End Class
