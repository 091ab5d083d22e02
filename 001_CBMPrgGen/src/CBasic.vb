' Builds the BASIC tokenizer tables for one target machine. The constructor stores the target,
' creates the shared collections and copies the PI option. It then loads screen codes and
' constants, and fills m_cKeywords from the dialect table that matches the target. When extensions
' are enabled in the settings, user keywords from the matching settings string are appended after
' the built-in table, so what the keyword list holds, and in what order, depends on both the
' target and the settings read at construction. Option Compare Text makes every = and <> between
' strings in this file ignore case.
Option Compare Text

Imports System.Windows.Forms
Imports CBMPrgGen.CBasic

Partial Public Class CBasic

    ''' <summary>
    ''' Filled by LoadScreenCodes during construction. The constructor always replaces it with a new
    ''' empty Collection first.
    ''' </summary>
    Public m_cScreenCodes As Collection
    ''' <summary>
    ''' Ordered list of cKeyWord entries. Add is called without keys, so the same token can appear
    ''' under several names; the V4 table, for example, adds RESTORE and restore with the same
    ''' token.
    ''' </summary>
    Public m_cKeywords As Collection
    Public m_cExpandedKeywords As Collection
    ''' <summary>
    ''' Created at its declaration rather than in the constructor body, so it already exists when
    ''' the constructor calls LoadConstants.
    ''' </summary>
    Public m_cConstants As New Collection
    ''' <summary>
    ''' Set to False by the constructor; nothing in this file sets it to True.
    ''' </summary>
    Public m_bBasTextCodes As Boolean

    '*********************************************************************
    '* New:                                    Date:           01.10.2014*
    '*********************************************************************
    Private m_nTarget As Integer
    ''' <summary>
    ''' Copy of cfgPIAsKeyword, taken once in the constructor. The keyword loaders read this field,
    ''' not the setting, so a settings change made after construction does not alter this instance's
    ''' table.
    ''' </summary>
    Private m_bPIAsKeyword As Boolean
    '___

    '*********************************************************************
    '* Class constructor:                                                *
    '*********************************************************************
    Public Sub New(ByVal nTarget As Integer)

        m_nTarget = nTarget
        m_cScreenCodes = New Collection
        m_cKeywords = New Collection
        m_cExpandedKeywords = New Collection
        m_bBasTextCodes = False

        '*********************************************************************
        '* New:                                    Date:           01.10.2014*
        '*********************************************************************
        m_bPIAsKeyword = My.Settings.cfgPIAsKeyword()
        '___

        If Not LoadScreenCodes() Then
            ' A failed screen-code load only shows a warning. The constructor carries on and still
            ' loads constants, keywords and extensions.
            MessageBox.Show("LoadScreenCodes() failure.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        LoadConstants()

        '#########################################################################
        '# Modified:                              Date:            01.10.2014    #
        '#########################################################################
        Select Case m_nTarget
            ' The PET with BASIC 2, the three VIC-20 variants and the C64 all share the V2 table.
            Case targetMachine.PETBV2, targetMachine.VIC20, targetMachine.VIC20_3K, targetMachine.VIC20_8K, targetMachine.C64
                ' The loaders append to m_cKeywords and read m_bPIAsKeyword, so they must run
                ' after the collections are created and the setting is copied above.
                LoadBasicV2Keywords()
            Case targetMachine.C128
                LoadBasicV7Keywords()
            Case targetMachine.C16, targetMachine.Plus4
                LoadBasicV35Keywords()
            Case targetMachine.PETBV4
                LoadBasicV4Keywords()
            Case targetMachine.Mega65
                LoadMega65BasicKeywords()
            Case targetMachine.X16
                ' A target outside these cases loads no table. LoadUserExtensions has no case for
                ' it either, so m_cKeywords stays empty.
                LoadX16BasicKeywords()
        End Select

        ' Extensions run last, so user keywords come after all built-in entries in m_cKeywords.
        If My.Settings.cfgExtEnabled Then LoadUserExtensions(m_nTarget)

    End Sub
    '___

    '*********************************************************************
    '* New:                                    Date:           01.10.2014*
    '*********************************************************************
    Private Sub AddUserExtensions(ByVal szExtensions As String, ByVal bAddPrefix As Boolean)

        ' Parses a settings string of entries separated by ';'. Each entry is name,token or
        ' name,token,prefix, with the numbers in hex and an optional '$' sign. For example, with
        ' bAddPrefix True, the entry XCMD,$CC,$FE becomes cKeyWord("XCMD", 204, 254).
        Dim sExts As String()
        Dim sParams As String()
        Dim szTokenCode As String
        Dim szPrefixCode As String

        ' Converting the one-character string gives a single-delimiter array. A trailing or
        ' doubled ';' yields empty entries, which the test below skips.
        sExts = szExtensions.Split(CType(";", Char()))

        szTokenCode = ""
        szPrefixCode = ""

        For Each ex As String In sExts

            ' Skips blank entries and the ',,' entry of three empty fields. Any other entry needs
            ' at least two comma fields, or three when bAddPrefix is True; otherwise the indexing
            ' below throws IndexOutOfRangeException out of the constructor.
            If ex <> "" And ex <> ",," Then

                sParams = ex.Split(CType(",", Char()))
                ' Stripping '$' lets both $CC and CC parse as hex 204. Non-hex text makes
                ' Convert.ToInt32 throw a FormatException, and nothing here catches it.
                szTokenCode = sParams(1).Replace("$", "")

                If bAddPrefix Then
                    szPrefixCode = sParams(2).Replace("$", "")
                    m_cKeywords.Add(New cKeyWord(sParams(0), Convert.ToInt32(szTokenCode, 16), Convert.ToInt32(szPrefixCode, 16)))
                Else
                    ' Without a prefix, the name is passed again as the third argument, which
                    ' selects cKeyWord's overload with a String third parameter instead of the
                    ' Integer prefix one.
                    m_cKeywords.Add(New cKeyWord(sParams(0), Convert.ToInt32(szTokenCode, 16), sParams(0)))
                End If

            End If

        Next
        '___
    End Sub

    ''' <summary>
    ''' Chooses the extension settings string for the current target's dialect family and hands it
    ''' to AddUserExtensions. The Select reads the m_nTarget field; the constructor passes that same
    ''' value as nTarget.
    ''' </summary>
    Private Sub LoadUserExtensions(ByVal nTarget As Integer)

        '#########################################################################
        '# Modified:                              Date:            01.10.2014    #
        '#########################################################################
        Select Case m_nTarget

            ' Only the V7 table for the C128, Mega65 and X16 read a prefix field. Every other
            ' target takes just name and token.
            Case targetMachine.PETBV2, targetMachine.VIC20, targetMachine.VIC20_3K, targetMachine.VIC20_8K, targetMachine.C64
                AddUserExtensions(My.Settings.cfgExtV2, False)

            Case targetMachine.C128
                ' True here means every non-blank entry in cfgExtV7 must carry a third hex field
                ' for the prefix; the same holds for the Mega65 and X16 strings below.
                AddUserExtensions(My.Settings.cfgExtV7, True)

            Case targetMachine.C16, targetMachine.Plus4
                AddUserExtensions(My.Settings.cfgExtV35, False)

            Case targetMachine.PETBV4
                AddUserExtensions(My.Settings.cfgExtV4, False)

            Case targetMachine.Mega65
                AddUserExtensions(My.Settings.cfgExtMega65, True)

            Case targetMachine.X16
                AddUserExtensions(My.Settings.cfgExtX16, True)

        End Select
        '___

    End Sub

    ''' <summary>
    ''' Fills m_cKeywords for the BASIC 4 PET target. The upper-case names run from longest to
    ''' shortest, with PI as the only exception at the end. Because of this order, INPUT# comes
    ''' before INPUT, PRINT# before PRINT, and GOSUB and GOTO before GO. Each name is paired with
    ''' its one-byte token.
    ''' </summary>
    Public Sub LoadBasicV4Keywords()

        '###############################
        '# V"O" keywords introduced with version 4.8 of BASIC for the
        '# PET II (for CBM 2001 use same constants without "O").

        m_cKeywords.Add(New cKeyWord("DIRECTORY", &HDA))
        m_cKeywords.Add(New cKeyWord("CATALOG", &HD7))
        m_cKeywords.Add(New cKeyWord("COLLECT", &HD1))
        m_cKeywords.Add(New cKeyWord("SCRATCH", &HD9))
        m_cKeywords.Add(New cKeyWord("RESTORE", &H8C)) ' Partially new in V4.8

        '#####################################
        '# V"B" keywords introduced with version 4.0 of BASIC for the
        '# PET II (for CBM 2001 same constants without "B").
        '# Partially new in v4.0: see above.

        m_cKeywords.Add(New cKeyWord("CONCAT", &HCC))
        m_cKeywords.Add(New cKeyWord("DCLOSE", &HCE))
        m_cKeywords.Add(New cKeyWord("RECORD", &HCF))
        m_cKeywords.Add(New cKeyWord("RENAME", &HD8))
        m_cKeywords.Add(New cKeyWord("APPEND", &HD4))
        m_cKeywords.Add(New cKeyWord("BACKUP", &HD2))
        m_cKeywords.Add(New cKeyWord("HEADER", &HD0))
        m_cKeywords.Add(New cKeyWord("RETURN", &H8E)) ' Partially new in V4.0
        m_cKeywords.Add(New cKeyWord("VERIFY", &H95))  ' Partially new in V4.0
        m_cKeywords.Add(New cKeyWord("PRINT#", &H98)) 'Not new; use of # is new
        m_cKeywords.Add(New cKeyWord("INPUT#", &H84))
        m_cKeywords.Add(New cKeyWord("RIGHT$", &HC9))
        m_cKeywords.Add(New cKeyWord("GOSUB", &H8D)) ' Partially new in V4.0
        m_cKeywords.Add(New cKeyWord("INPUT", &H85)) ' Partially new in V4.0
        m_cKeywords.Add(New cKeyWord("PRINT", &H99)) ' Partially new in V4.0
        m_cKeywords.Add(New cKeyWord("CLOSE", &HA0)) ' Partially new in V4.0
        m_cKeywords.Add(New cKeyWord("LEFT$", &HC8))
        m_cKeywords.Add(New cKeyWord("DLOAD", &HD6))
        m_cKeywords.Add(New cKeyWord("DOPEN", &HCD))
        m_cKeywords.Add(New cKeyWord("DSAVE", &HD5))

        '###################################
        '# BASIC V1 and V2 keywords

        m_cKeywords.Add(New cKeyWord("COPY", &HD3))
        m_cKeywords.Add(New cKeyWord("NEXT", &H82))
        m_cKeywords.Add(New cKeyWord("DATA", &H83))
        m_cKeywords.Add(New cKeyWord("READ", &H87))
        m_cKeywords.Add(New cKeyWord("GOTO", &H89))
        m_cKeywords.Add(New cKeyWord("STOP", &H90))
        m_cKeywords.Add(New cKeyWord("WAIT", &H92))
        m_cKeywords.Add(New cKeyWord("LOAD", &H93))
        m_cKeywords.Add(New cKeyWord("SAVE", &H94))
        m_cKeywords.Add(New cKeyWord("POKE", &H97))
        m_cKeywords.Add(New cKeyWord("CONT", &H9A))
        m_cKeywords.Add(New cKeyWord("LIST", &H9B))
        m_cKeywords.Add(New cKeyWord("OPEN", &H9F))
        m_cKeywords.Add(New cKeyWord("STEP", &HA9))
        m_cKeywords.Add(New cKeyWord("THEN", &HA7))
        m_cKeywords.Add(New cKeyWord("PEEK", &HC2))
        m_cKeywords.Add(New cKeyWord("STR$", &HC4))
        m_cKeywords.Add(New cKeyWord("CHR$", &HC7))
        m_cKeywords.Add(New cKeyWord("MID$", &HCA))
        m_cKeywords.Add(New cKeyWord("SPC(", &HA6))
        m_cKeywords.Add(New cKeyWord("TAB(", &HA3))
        m_cKeywords.Add(New cKeyWord("END", &H80))
        m_cKeywords.Add(New cKeyWord("FOR", &H81))
        m_cKeywords.Add(New cKeyWord("DIM", &H86))
        m_cKeywords.Add(New cKeyWord("LET", &H88))
        m_cKeywords.Add(New cKeyWord("RUN", &H8A))
        m_cKeywords.Add(New cKeyWord("REM", &H8F))
        m_cKeywords.Add(New cKeyWord("DEF", &H96))
        m_cKeywords.Add(New cKeyWord("CLR", &H9C))
        m_cKeywords.Add(New cKeyWord("CMD", &H9D))
        m_cKeywords.Add(New cKeyWord("SYS", &H9E))
        m_cKeywords.Add(New cKeyWord("GET", &HA1))
        m_cKeywords.Add(New cKeyWord("NEW", &HA2))
        m_cKeywords.Add(New cKeyWord("NOT", &HA8))
        m_cKeywords.Add(New cKeyWord("AND", &HAF))
        m_cKeywords.Add(New cKeyWord("SGN", &HB4))
        m_cKeywords.Add(New cKeyWord("INT", &HB5))
        m_cKeywords.Add(New cKeyWord("ABS", &HB6))
        m_cKeywords.Add(New cKeyWord("USR", &HB7))
        m_cKeywords.Add(New cKeyWord("FRE", &HB8))
        m_cKeywords.Add(New cKeyWord("POS", &HB9))
        m_cKeywords.Add(New cKeyWord("SQR", &HBA))
        m_cKeywords.Add(New cKeyWord("RND", &HBB))
        m_cKeywords.Add(New cKeyWord("LOG", &HBC))
        m_cKeywords.Add(New cKeyWord("EXP", &HBD))
        m_cKeywords.Add(New cKeyWord("COS", &HBE))
        m_cKeywords.Add(New cKeyWord("SIN", &HBF))
        m_cKeywords.Add(New cKeyWord("TAN", &HC0))
        m_cKeywords.Add(New cKeyWord("ATN", &HC1))
        m_cKeywords.Add(New cKeyWord("LEN", &HC3))
        m_cKeywords.Add(New cKeyWord("VAL", &HC5))
        m_cKeywords.Add(New cKeyWord("ASC", &HC6))
        m_cKeywords.Add(New cKeyWord("GO", &HCB))
        m_cKeywords.Add(New cKeyWord("IF", &H8B))
        m_cKeywords.Add(New cKeyWord("TO", &HA4))
        m_cKeywords.Add(New cKeyWord("ON", &H91))
        m_cKeywords.Add(New cKeyWord("FN", &HA5))
        m_cKeywords.Add(New cKeyWord("OR", &HB0))
        ' Operators are tokens too, so +, -, *, /, ^, >, = and < each map to one byte. They are
        ' not repeated in the lowercase block because they have no case.
        m_cKeywords.Add(New cKeyWord("+", &HAA))
        m_cKeywords.Add(New cKeyWord("-", &HAB))
        m_cKeywords.Add(New cKeyWord("*", &HAC))
        m_cKeywords.Add(New cKeyWord("/", &HAD))
        m_cKeywords.Add(New cKeyWord("^", &HAE))
        m_cKeywords.Add(New cKeyWord(">", &HB1))
        m_cKeywords.Add(New cKeyWord("=", &HB2))
        m_cKeywords.Add(New cKeyWord("<", &HB3))
        ' With the option off, neither PI nor pi gets an entry with token &HFF.
        If m_bPIAsKeyword Then
            m_cKeywords.Add(New cKeyWord("PI", &HFF))
        End If
        '#####################################
        '# Lowercase keywords:

        m_cKeywords.Add(New cKeyWord("directory", &HDA))
        ' The lowercase block repeats every upper-case name with the same token, in the same
        ' order, so both spellings map to one byte. A change to a name or token above needs the
        ' matching change here.
        m_cKeywords.Add(New cKeyWord("catalog", &HD7))
        m_cKeywords.Add(New cKeyWord("collect", &HD1))
        m_cKeywords.Add(New cKeyWord("scratch", &HD9))
        m_cKeywords.Add(New cKeyWord("restore", &H8C))
        m_cKeywords.Add(New cKeyWord("concat", &HCC))
        m_cKeywords.Add(New cKeyWord("dclose", &HCE))
        m_cKeywords.Add(New cKeyWord("record", &HCF))
        m_cKeywords.Add(New cKeyWord("rename", &HD8))
        m_cKeywords.Add(New cKeyWord("append", &HD4))
        m_cKeywords.Add(New cKeyWord("backup", &HD2))
        m_cKeywords.Add(New cKeyWord("header", &HD0))
        m_cKeywords.Add(New cKeyWord("return", &H8E))
        m_cKeywords.Add(New cKeyWord("verify", &H95))
        m_cKeywords.Add(New cKeyWord("print#", &H98))
        m_cKeywords.Add(New cKeyWord("input#", &H84))
        m_cKeywords.Add(New cKeyWord("right$", &HC9))
        m_cKeywords.Add(New cKeyWord("gosub", &H8D))
        m_cKeywords.Add(New cKeyWord("input", &H85))
        m_cKeywords.Add(New cKeyWord("print", &H99))
        m_cKeywords.Add(New cKeyWord("close", &HA0))
        m_cKeywords.Add(New cKeyWord("left$", &HC8))
        m_cKeywords.Add(New cKeyWord("dload", &HD6))
        m_cKeywords.Add(New cKeyWord("dopen", &HCD))
        m_cKeywords.Add(New cKeyWord("dsave", &HD5))

        '###################################
        '# BASIC V1 and V2 keywords

        m_cKeywords.Add(New cKeyWord("copy", &HD3))
        m_cKeywords.Add(New cKeyWord("next", &H82))
        m_cKeywords.Add(New cKeyWord("data", &H83))
        m_cKeywords.Add(New cKeyWord("read", &H87))
        m_cKeywords.Add(New cKeyWord("goto", &H89))
        m_cKeywords.Add(New cKeyWord("stop", &H90))
        m_cKeywords.Add(New cKeyWord("wait", &H92))
        m_cKeywords.Add(New cKeyWord("load", &H93))
        m_cKeywords.Add(New cKeyWord("save", &H94))
        m_cKeywords.Add(New cKeyWord("poke", &H97))
        m_cKeywords.Add(New cKeyWord("cont", &H9A))
        m_cKeywords.Add(New cKeyWord("list", &H9B))
        m_cKeywords.Add(New cKeyWord("open", &H9F))
        m_cKeywords.Add(New cKeyWord("step", &HA9))
        m_cKeywords.Add(New cKeyWord("then", &HA7))
        m_cKeywords.Add(New cKeyWord("peek", &HC2))
        m_cKeywords.Add(New cKeyWord("str$", &HC4))
        m_cKeywords.Add(New cKeyWord("chr$", &HC7))
        m_cKeywords.Add(New cKeyWord("mid$", &HCA))
        m_cKeywords.Add(New cKeyWord("spc(", &HA6))
        m_cKeywords.Add(New cKeyWord("tab(", &HA3))
        m_cKeywords.Add(New cKeyWord("end", &H80))
        m_cKeywords.Add(New cKeyWord("for", &H81))
        m_cKeywords.Add(New cKeyWord("dim", &H86))
        m_cKeywords.Add(New cKeyWord("let", &H88))
        m_cKeywords.Add(New cKeyWord("run", &H8A))
        m_cKeywords.Add(New cKeyWord("rem", &H8F))
        m_cKeywords.Add(New cKeyWord("def", &H96))
        m_cKeywords.Add(New cKeyWord("clr", &H9C))
        m_cKeywords.Add(New cKeyWord("cmd", &H9D))
        m_cKeywords.Add(New cKeyWord("sys", &H9E))
        m_cKeywords.Add(New cKeyWord("get", &HA1))
        m_cKeywords.Add(New cKeyWord("new", &HA2))
        m_cKeywords.Add(New cKeyWord("not", &HA8))
        m_cKeywords.Add(New cKeyWord("and", &HAF))
        m_cKeywords.Add(New cKeyWord("sgn", &HB4))
        m_cKeywords.Add(New cKeyWord("int", &HB5))
        m_cKeywords.Add(New cKeyWord("abs", &HB6))
        m_cKeywords.Add(New cKeyWord("usr", &HB7))
        m_cKeywords.Add(New cKeyWord("fre", &HB8))
        m_cKeywords.Add(New cKeyWord("pos", &HB9))
        m_cKeywords.Add(New cKeyWord("sqr", &HBA))
        m_cKeywords.Add(New cKeyWord("rnd", &HBB))
        m_cKeywords.Add(New cKeyWord("log", &HBC))
        m_cKeywords.Add(New cKeyWord("exp", &HBD))
        m_cKeywords.Add(New cKeyWord("cos", &HBE))
        m_cKeywords.Add(New cKeyWord("sin", &HBF))
        m_cKeywords.Add(New cKeyWord("tan", &HC0))
        m_cKeywords.Add(New cKeyWord("atn", &HC1))
        m_cKeywords.Add(New cKeyWord("len", &HC3))
        m_cKeywords.Add(New cKeyWord("val", &HC5))
        m_cKeywords.Add(New cKeyWord("asc", &HC6))
        m_cKeywords.Add(New cKeyWord("go", &HCB))
        m_cKeywords.Add(New cKeyWord("if", &H8B))
        m_cKeywords.Add(New cKeyWord("to", &HA4))
        m_cKeywords.Add(New cKeyWord("on", &H91))
        m_cKeywords.Add(New cKeyWord("fn", &HA5))
        m_cKeywords.Add(New cKeyWord("or", &HB0))
        ' Lowercase pi depends on the same flag as PI, so both spellings are added together or not
        ' at all.
        If m_bPIAsKeyword Then
            m_cKeywords.Add(New cKeyWord("pi", &HFF))
        End If

    End Sub

End Class
