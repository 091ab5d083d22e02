Partial Public Class CBasic
#Region "Methods"
    ''' <summary>
    ''' Appends the whole keyword table to m_cKeywords and never clears it, so each further call
    ''' adds every entry again. Entries with one byte argument are single-byte tokens, and entries
    ''' with two carry the token byte followed by the prefix byte.
    ''' </summary>
    Public Sub LoadBasicV7Keywords()
        ' Within each case block, a keyword that begins with a shorter keyword is added before it:
        ' INPUT# before INPUT, PRINT# before PRINT, GOSUB and GOTO before GO, DOPEN before DO.
        ' Moving a short entry above its longer form changes which of the two comes first in
        ' m_cKeywords.
        m_cKeywords.Add(New cKeyWord("@BRUSHPATRN", &H4E, &HFE))
        ' Most keywords get three entries: the uppercase and lowercase spellings, whose fourth
        ' argument is the abbreviation, and the abbreviation itself, whose fourth argument is the
        ' full lowercase word. Here "DIRECTORY" and "directory" both point to "diR", "diR" points
        ' back to "directory", and all three carry token &HEE.
        m_cKeywords.Add(New cKeyWord("DIRECTORY", &HEE, "diR"))
        ' The lowercase spelling takes the same token and abbreviation as the uppercase one, so
        ' both case forms of the word lead to "diR". The lowercase block near the end adds
        ' "directory" a second time, and that second entry has no abbreviation.
        m_cKeywords.Add(New cKeyWord("directory", &HEE, "diR"))
        ' Abbreviations are lowercase letters ending in one uppercase letter, so "diR" differs in
        ' case from the first three letters of "directory".
        m_cKeywords.Add(New cKeyWord("diR", &HEE, "directory"))
        ' COLLISION carries prefix &HFE, and so does its abbreviation entry "colL"; all entries of
        ' one keyword share the same token and prefix.
        m_cKeywords.Add(New cKeyWord("COLLISION", &H17, &HFE, "colL"))
        ' As with COLLISION, the lowercase spelling repeats the prefix &HFE. If only the first of
        ' the two bytes were changed, the spellings of one keyword would stop matching each other.
        m_cKeywords.Add(New cKeyWord("collision", &H17, &HFE, "colL"))
        m_cKeywords.Add(New cKeyWord("colL", &H17, &HFE, "collision"))
        ' RENUMBER uses the three-argument form, so its single byte &HF8 stands alone with no
        ' prefix. The entries just above and below take the four-argument form with &HFE, so the
        ' number of arguments is what decides whether a keyword is one byte or two.
        m_cKeywords.Add(New cKeyWord("RENUMBER", &HF8, "renU"))
        m_cKeywords.Add(New cKeyWord("renumber", &HF8, "renU"))
        m_cKeywords.Add(New cKeyWord("renU", &HF8, "renumber"))
        ' SPRCOLOR's token &H8 also appears on XOR further down, but XOR carries prefix &HCE. The
        ' abbreviation "sprC" sits beside "sprS" for SPRSAV and "sprD" for SPRDEF; these share
        ' their first three letters and differ only in the final uppercase letter.
        m_cKeywords.Add(New cKeyWord("SPRCOLOR", &H8, &HFE, "sprC"))
        m_cKeywords.Add(New cKeyWord("sprcolor", &H8, &HFE, "sprC"))
        m_cKeywords.Add(New cKeyWord("sprC", &H8, &HFE, "sprcolor"))
        ' Token &HA under &HFE is ENVELOPE, and POINTER reuses &HA under &HCE. The abbreviation
        ' "eN" has only two characters, so its uppercase letter comes second.
        m_cKeywords.Add(New cKeyWord("ENVELOPE", &HA, &HFE, "eN"))
        m_cKeywords.Add(New cKeyWord("envelope", &HA, &HFE, "eN"))
        m_cKeywords.Add(New cKeyWord("eN", &HA, &HFE, "envelope"))
        ' DVERIFY (&H14, &HFE) and VERIFY (&H95, no prefix) share their last six letters but have
        ' unrelated token bytes and different prefix handling. DVERIFY, the longer of the two, is
        ' added before VERIFY.
        m_cKeywords.Add(New cKeyWord("DVERIFY", &H14, &HFE, "dV"))
        m_cKeywords.Add(New cKeyWord("dverify", &H14, &HFE, "dV"))
        m_cKeywords.Add(New cKeyWord("dV", &H14, &HFE, "dverify"))
        ' GRAPHIC is a single-byte keyword (&HDE). The text "gR" for GRAPHIC and "gO" for GOTO
        ' differ only in their second letter.
        m_cKeywords.Add(New cKeyWord("GRAPHIC", &HDE, "gR"))
        m_cKeywords.Add(New cKeyWord("graphic", &HDE, "gR"))
        m_cKeywords.Add(New cKeyWord("gR", &HDE, "graphic"))
        ' Abbreviations that begin with the same letters are told apart by their final uppercase
        ' letter. RESTORE is "reS", RETURN "reT", RENAME "reN", READ "reA" and RESUME "resU",
        ' while RECORD is only "rE". Each ends in a different capital.
        m_cKeywords.Add(New cKeyWord("RESTORE", &H8C, "reS"))
        m_cKeywords.Add(New cKeyWord("restore", &H8C, "reS"))
        m_cKeywords.Add(New cKeyWord("reS", &H8C, "restore"))
        ' SCRATCH (&HF2), COLLECT (&HF3) and HEADER (&HF1) are numerically close in token value
        ' but spread apart in the list. The table follows the length of the text, not the order of
        ' the tokens.
        m_cKeywords.Add(New cKeyWord("SCRATCH", &HF2, "scR"))
        m_cKeywords.Add(New cKeyWord("scratch", &HF2, "scR"))
        m_cKeywords.Add(New cKeyWord("scR", &HF2, "scratch"))
        ' COLLECT's abbreviation "collE" needs five characters to differ from COLLISION's "colL",
        ' COLOR's "colO" and CLOSE's "clO". Each one ends in a different capital.
        m_cKeywords.Add(New cKeyWord("COLLECT", &HF3, "collE"))  'collect
        m_cKeywords.Add(New cKeyWord("collect", &HF3, "collE"))
        m_cKeywords.Add(New cKeyWord("collE", &HF3, "collect"))
        ' MONITOR is a single-byte keyword, and "moN" reverses to "monitor" in the usual
        ' three-entry pattern.
        m_cKeywords.Add(New cKeyWord("MONITOR", &HFA, "moN"))
        m_cKeywords.Add(New cKeyWord("monitor", &HFA, "moN"))
        m_cKeywords.Add(New cKeyWord("moN", &HFA, "monitor"))
        ' CATALOG uses the prefixed token pair &HC/&HFE, while DIRECTORY at the top is a one-byte
        ' token. CATALOG's abbreviation "cA" is two characters.
        m_cKeywords.Add(New cKeyWord("CATALOG", &HC, &HFE, "cA"))
        m_cKeywords.Add(New cKeyWord("catalog", &HC, &HFE, "cA"))
        m_cKeywords.Add(New cKeyWord("cA", &HC, &HFE, "catalog"))
        ' @ commands get only one entry per case and no fourth argument, so they have no
        ' abbreviation in either direction.
        m_cKeywords.Add(New cKeyWord("@DRWMODA", &H33, &HFE))
        ' Every @ command in this table carries prefix &HFE, and their tokens fall between &H30
        ' and &H5B. @DRWMODB (&H48) is not numerically adjacent to @DRWMODA (&H33), even though
        ' the two texts are listed together.
        m_cKeywords.Add(New cKeyWord("@DRWMODB", &H48, &HFE))
        m_cKeywords.Add(New cKeyWord("@PATTERN", &H34, &HFE))
        m_cKeywords.Add(New cKeyWord("@DISPLAY", &H4A, &HFE))
        m_cKeywords.Add(New cKeyWord("@LSTRUCT", &H56, &HFE))
        m_cKeywords.Add(New cKeyWord("@SSTRUCT", &H57, &HFE))
        ' From RETURN onward the entries are six characters long. The uppercase table runs roughly
        ' from longer texts to shorter ones, although some @ commands sit slightly out of that
        ' sequence.
        m_cKeywords.Add(New cKeyWord("RETURN", &H8E, "reT"))
        m_cKeywords.Add(New cKeyWord("return", &H8E, "reT"))
        m_cKeywords.Add(New cKeyWord("reT", &H8E, "return"))
        ' VERIFY's abbreviation "vE" and VAL's "vA" differ only in their final uppercase letter.
        m_cKeywords.Add(New cKeyWord("VERIFY", &H95, "vE"))
        m_cKeywords.Add(New cKeyWord("verify", &H95, "vE"))
        m_cKeywords.Add(New cKeyWord("vE", &H95, "verify"))
        ' The "#" is part of the keyword text. PRINT# (&H98) and INPUT# (&H84) have tokens
        ' distinct from PRINT (&H99) and INPUT (&H85), and they are listed before those shorter
        ' words.
        m_cKeywords.Add(New cKeyWord("PRINT#", &H98, "pR"))
        m_cKeywords.Add(New cKeyWord("print#", &H98, "pR"))
        m_cKeywords.Add(New cKeyWord("pR", &H98, "print#"))
        m_cKeywords.Add(New cKeyWord("INPUT#", &H84, "iN"))
        m_cKeywords.Add(New cKeyWord("input#", &H84, "iN"))
        m_cKeywords.Add(New cKeyWord("iN", &H84, "input#"))
        ' The "$" is part of both the keyword and its reverse mapping. "rI" maps back to "right$"
        ' including the dollar sign, so the full text produced for the abbreviation keeps the
        ' suffix.
        m_cKeywords.Add(New cKeyWord("RIGHT$", &HC9, "rI"))
        m_cKeywords.Add(New cKeyWord("right$", &HC9, "rI"))
        m_cKeywords.Add(New cKeyWord("rI", &HC9, "right$"))
        ' RESUME's abbreviation "resU" is four characters, because "reS" already belongs to
        ' RESTORE.
        m_cKeywords.Add(New cKeyWord("RESUME", &HD6, "resU"))
        m_cKeywords.Add(New cKeyWord("resume", &HD6, "resU"))
        m_cKeywords.Add(New cKeyWord("resU", &HD6, "resume"))
        ' CIRCLE (&HE2), GSHAPE (&HE3) and SSHAPE (&HE4) form a run of consecutive tokens, and
        ' they also appear in that order in the list.
        m_cKeywords.Add(New cKeyWord("CIRCLE", &HE2, "cI"))
        m_cKeywords.Add(New cKeyWord("circle", &HE2, "cI"))
        m_cKeywords.Add(New cKeyWord("cI", &HE2, "circle"))
        m_cKeywords.Add(New cKeyWord("GSHAPE", &HE3, "gS"))
        m_cKeywords.Add(New cKeyWord("gshape", &HE3, "gS"))
        m_cKeywords.Add(New cKeyWord("gS", &HE3, "gshape"))
        ' "sS" for SSHAPE and "gS" for GSHAPE end in the same capital, so they are distinguished
        ' only by their first letter.
        m_cKeywords.Add(New cKeyWord("SSHAPE", &HE4, "sS"))
        m_cKeywords.Add(New cKeyWord("sshape", &HE4, "sS"))
        m_cKeywords.Add(New cKeyWord("sS", &HE4, "sshape"))
        ' RENAME &HF5, BACKUP &HF6 and DELETE &HF7 continue with RENUMBER &HF8 near the top. The
        ' list position of RENUMBER comes from its eight-character length, not from its token.
        m_cKeywords.Add(New cKeyWord("RENAME", &HF5, "reN"))
        m_cKeywords.Add(New cKeyWord("rename", &HF5, "reN"))
        m_cKeywords.Add(New cKeyWord("reN", &HF5, "rename"))
        m_cKeywords.Add(New cKeyWord("BACKUP", &HF6, "baC"))
        m_cKeywords.Add(New cKeyWord("backup", &HF6, "baC"))
        m_cKeywords.Add(New cKeyWord("baC", &HF6, "backup"))
        m_cKeywords.Add(New cKeyWord("DELETE", &HF7, "deL"))
        m_cKeywords.Add(New cKeyWord("delete", &HF7, "deL"))
        m_cKeywords.Add(New cKeyWord("deL", &HF7, "delete"))
        ' SCNCLR is &HE8 and LOCATE is &HE6, with DRAW &HE5 and COLOR &HE7 placed elsewhere. Token
        ' order is not the order in which the entries are added.
        m_cKeywords.Add(New cKeyWord("SCNCLR", &HE8, "sC"))
        m_cKeywords.Add(New cKeyWord("scnclr", &HE8, "sC"))
        m_cKeywords.Add(New cKeyWord("sC", &HE8, "scnclr"))
        m_cKeywords.Add(New cKeyWord("LOCATE", &HE6, "loC"))
        m_cKeywords.Add(New cKeyWord("locate", &HE6, "loC"))
        m_cKeywords.Add(New cKeyWord("loC", &HE6, "locate"))
        ' HEADER ends the six-character single-byte run. The prefixed six-character keywords come
        ' next.
        m_cKeywords.Add(New cKeyWord("HEADER", &HF1, "heA"))
        m_cKeywords.Add(New cKeyWord("header", &HF1, "heA"))
        m_cKeywords.Add(New cKeyWord("heA", &HF1, "header"))

        ' FILTER begins the six-character keywords that carry prefix &HFE. Each one still has
        ' three entries, with the four-argument form used on all of them.
        m_cKeywords.Add(New cKeyWord("FILTER", &H3, &HFE, "fI"))
        m_cKeywords.Add(New cKeyWord("filter", &H3, &HFE, "fI"))
        m_cKeywords.Add(New cKeyWord("fI", &H3, &HFE, "filter"))

        m_cKeywords.Add(New cKeyWord("MOVSPR", &H6, &HFE, "mO"))
        m_cKeywords.Add(New cKeyWord("movspr", &H6, &HFE, "mO"))
        m_cKeywords.Add(New cKeyWord("mO", &H6, &HFE, "movspr"))

        ' SPRITE is &H7 under &HFE, while RSPCOLOR uses &H7 under &HCE. The text "sP" here is
        ' unrelated to "spC" for SPC(, because the two differ in length and in case.
        m_cKeywords.Add(New cKeyWord("SPRITE", &H7, &HFE, "sP"))
        m_cKeywords.Add(New cKeyWord("sprite", &H7, &HFE, "sP"))
        m_cKeywords.Add(New cKeyWord("sP", &H7, &HFE, "sprite"))

        ' APPEND &HE and DCLOSE &HF follow CATALOG &HC and DOPEN &HD in token value, but they are
        ' placed by text length.
        m_cKeywords.Add(New cKeyWord("APPEND", &HE, &HFE, "aP"))
        m_cKeywords.Add(New cKeyWord("append", &HE, &HFE, "aP"))
        m_cKeywords.Add(New cKeyWord("aP", &HE, &HFE, "append"))

        m_cKeywords.Add(New cKeyWord("DCLOSE", &HF, &HFE, "dC"))
        m_cKeywords.Add(New cKeyWord("dclose", &HF, &HFE, "dC"))
        m_cKeywords.Add(New cKeyWord("dC", &HF, &HFE, "dclose"))

        ' RECORD's abbreviation is only "rE", two characters long. It sits apart from the
        ' three-character "re" forms of RESTORE, RETURN and RENAME.
        m_cKeywords.Add(New cKeyWord("RECORD", &H12, &HFE, "rE"))
        m_cKeywords.Add(New cKeyWord("record", &H12, &HFE, "rE"))
        m_cKeywords.Add(New cKeyWord("rE", &H12, &HFE, "record"))

        ' The text "cO" also appears later as the abbreviation of CONT, with token &H9A and no
        ' prefix. This CONCAT entry, token &H13 with prefix &HFE, is added to the list before that
        ' one.
        m_cKeywords.Add(New cKeyWord("CONCAT", &H13, &HFE, "cO"))
        m_cKeywords.Add(New cKeyWord("concat", &H13, &HFE, "cO"))
        m_cKeywords.Add(New cKeyWord("cO", &H13, &HFE, "concat"))

        ' DCLEAR's "dclE" is four characters, and DCLOSE uses "dC". The final capital is what
        ' separates these abbreviations from each other.
        m_cKeywords.Add(New cKeyWord("DCLEAR", &H15, &HFE, "dclE"))
        m_cKeywords.Add(New cKeyWord("dclear", &H15, &HFE, "dclE"))
        m_cKeywords.Add(New cKeyWord("dclE", &H15, &HFE, "dclear"))

        m_cKeywords.Add(New cKeyWord("SPRSAV", &H16, &HFE, "sprS"))
        m_cKeywords.Add(New cKeyWord("sprsav", &H16, &HFE, "sprS"))
        m_cKeywords.Add(New cKeyWord("sprS", &H16, &HFE, "sprsav"))

        ' WINDOW uses "wI", WIDTH uses "wiD" and RWINDOW uses "rW". WINDOW is &H1A under &HFE, and
        ' RWINDOW is &H9 under &HCE.
        m_cKeywords.Add(New cKeyWord("WINDOW", &H1A, &HFE, "wI"))
        m_cKeywords.Add(New cKeyWord("window", &H1A, &HFE, "wI"))
        m_cKeywords.Add(New cKeyWord("wI", &H1A, &HFE, "window"))

        m_cKeywords.Add(New cKeyWord("SPRDEF", &H1D, &HFE, "sprD"))
        m_cKeywords.Add(New cKeyWord("sprdef", &H1D, &HFE, "sprD"))
        m_cKeywords.Add(New cKeyWord("sprD", &H1D, &HFE, "sprdef"))

        ' The pair &H35/&HFE given to @BUFFER is also given later to FIND, and &H36/&HFE is shared
        ' by @STRUCT and DUMP. A search by byte pair alone reaches two different texts in these
        ' cases.
        m_cKeywords.Add(New cKeyWord("@BUFFER", &H35, &HFE))
        m_cKeywords.Add(New cKeyWord("@STRUCT", &H36, &HFE))
        m_cKeywords.Add(New cKeyWord("@SCROLL", &H39, &HFE))
        m_cKeywords.Add(New cKeyWord("@WALRUS", &H3A, &HFE))
        m_cKeywords.Add(New cKeyWord("@SCRDEF", &H3C, &HFE))
        m_cKeywords.Add(New cKeyWord("@ORIGIN", &H46, &HFE))
        m_cKeywords.Add(New cKeyWord("@SCREEN", &H4B, &HFE))
        m_cKeywords.Add(New cKeyWord("@SPHERE", &H4F, &HFE))
        m_cKeywords.Add(New cKeyWord("@CYLNDR", &H50, &HFE))
        m_cKeywords.Add(New cKeyWord("@TOROID", &H51, &HFE))
        m_cKeywords.Add(New cKeyWord("@MOVSPR", &H5B, &HFE))

        m_cKeywords.Add(New cKeyWord("@CBRUSH", &H43, &HFE))
        ' BSAVE &H10 and BLOAD &H11 are adjacent tokens under &HFE. They follow the
        ' seven-character @CBRUSH entry because they are five characters long.
        m_cKeywords.Add(New cKeyWord("BSAVE", &H10, &HFE, "bS"))
        m_cKeywords.Add(New cKeyWord("bsave", &H10, &HFE, "bS"))
        m_cKeywords.Add(New cKeyWord("bS", &H10, &HFE, "bsave"))

        m_cKeywords.Add(New cKeyWord("BLOAD", &H11, &HFE, "bL"))
        m_cKeywords.Add(New cKeyWord("bload", &H11, &HFE, "bL"))
        m_cKeywords.Add(New cKeyWord("bL", &H11, &HFE, "bload"))

        ' GOSUB (&H8D) is added before GOTO (&H89) and GO (&HCB). All three begin with the same
        ' two letters.
        m_cKeywords.Add(New cKeyWord("GOSUB", &H8D, "goS"))
        m_cKeywords.Add(New cKeyWord("gosub", &H8D, "goS"))
        m_cKeywords.Add(New cKeyWord("goS", &H8D, "gosub"))

        ' INPUT has no abbreviation, so its fourth argument is its own lowercase spelling and only
        ' two entries exist. USING, ELSE, END, REM, NEW, INT and the other two-entry keywords
        ' follow the same rule.
        m_cKeywords.Add(New cKeyWord("INPUT", &H85, "input")) 'input
        m_cKeywords.Add(New cKeyWord("input", &H85, "input")) 'input

        ' The abbreviation for PRINT is the single character "?" rather than a
        ' letters-plus-capital pattern. The "?" entry maps back to "print" with the same token,
        ' &H99.
        m_cKeywords.Add(New cKeyWord("PRINT", &H99, "?"))
        m_cKeywords.Add(New cKeyWord("print", &H99, "?"))
        m_cKeywords.Add(New cKeyWord("?", &H99, "print")) 'print

        ' CLOSE &HA0 pairs with OPEN &H9F further down the list, and its abbreviation is "clO".
        m_cKeywords.Add(New cKeyWord("CLOSE", &HA0, "clO"))
        m_cKeywords.Add(New cKeyWord("close", &HA0, "clO"))
        m_cKeywords.Add(New cKeyWord("clO", &HA0, "close"))

        ' LEFT$ &HC8, RIGHT$ &HC9 and MID$ &HCA are consecutive tokens. They are placed by length,
        ' so the six-character RIGHT$ comes first and the four-character MID$ comes last.
        m_cKeywords.Add(New cKeyWord("LEFT$", &HC8, "leF")) 'left$ function
        m_cKeywords.Add(New cKeyWord("left$", &HC8, "leF")) 'left$ function
        m_cKeywords.Add(New cKeyWord("leF", &HC8, "left$")) 'left$ function

        m_cKeywords.Add(New cKeyWord("INSTR", &HD4, "inS"))
        m_cKeywords.Add(New cKeyWord("instr", &HD4, "inS"))
        m_cKeywords.Add(New cKeyWord("inS", &HD4, "instr"))

        ' The text "trO" is also used later for TRON, with token &HD8. This TROFF entry, token
        ' &HD9, is added earlier, so the list holds two "trO" entries with different tokens.
        m_cKeywords.Add(New cKeyWord("TROFF", &HD9, "trO"))
        m_cKeywords.Add(New cKeyWord("troff", &HD9, "trO"))
        m_cKeywords.Add(New cKeyWord("trO", &HD9, "troff"))

        m_cKeywords.Add(New cKeyWord("SOUND", &HDA, "sO"))
        m_cKeywords.Add(New cKeyWord("sound", &HDA, "sO"))
        m_cKeywords.Add(New cKeyWord("sO", &HDA, "sound"))

        m_cKeywords.Add(New cKeyWord("PUDEF", &HDD, "pU"))
        m_cKeywords.Add(New cKeyWord("pudef", &HDD, "pU"))
        m_cKeywords.Add(New cKeyWord("pU", &HDD, "pudef"))

        m_cKeywords.Add(New cKeyWord("PAINT", &HDF, "pA"))
        m_cKeywords.Add(New cKeyWord("paint", &HDF, "pA"))
        m_cKeywords.Add(New cKeyWord("pA", &HDF, "paint"))

        ' COLOR &HE7 uses "colO", which differs from COLLISION's "colL" only in its last letter.
        m_cKeywords.Add(New cKeyWord("COLOR", &HE7, "colO")) 'color
        m_cKeywords.Add(New cKeyWord("color", &HE7, "colO")) 'color
        m_cKeywords.Add(New cKeyWord("colO", &HE7, "color")) 'color

        m_cKeywords.Add(New cKeyWord("SCALE", &HE9, "scA"))
        m_cKeywords.Add(New cKeyWord("scale", &HE9, "scA"))
        m_cKeywords.Add(New cKeyWord("scA", &HE9, "scale"))

        ' DSAVE &HEF and DLOAD &HF0 are adjacent single-byte tokens whose abbreviations are "dS"
        ' and "dL".
        m_cKeywords.Add(New cKeyWord("DSAVE", &HEF, "dS"))
        m_cKeywords.Add(New cKeyWord("dsave", &HEF, "dS"))
        m_cKeywords.Add(New cKeyWord("dS", &HEF, "dsave"))

        m_cKeywords.Add(New cKeyWord("DLOAD", &HF0, "dL"))
        m_cKeywords.Add(New cKeyWord("dload", &HF0, "dL"))
        m_cKeywords.Add(New cKeyWord("dL", &HF0, "dload"))

        ' USING has only its two case spellings. The lowercase form maps to itself, and no
        ' abbreviation entry exists.
        m_cKeywords.Add(New cKeyWord("USING", &HFB, "using"))
        m_cKeywords.Add(New cKeyWord("using", &HFB, "using"))
        m_cKeywords.Add(New cKeyWord("UNTIL", &HFC, "uN"))
        m_cKeywords.Add(New cKeyWord("until", &HFC, "uN"))
        m_cKeywords.Add(New cKeyWord("uN", &HFC, "until"))

        ' WHILE &HFD is the highest single-byte token for a command. No single-byte entry uses
        ' &HFE or &HCE, the two prefix values, and only PI uses &HFF.
        m_cKeywords.Add(New cKeyWord("WHILE", &HFD, "wH"))
        m_cKeywords.Add(New cKeyWord("while", &HFD, "wH"))
        m_cKeywords.Add(New cKeyWord("wH", &HFD, "while"))

        ' SLEEP &HB under &HFE sits between ENVELOPE &HA and CATALOG &HC in token value.
        m_cKeywords.Add(New cKeyWord("SLEEP", &HB, &HFE, "sL"))
        m_cKeywords.Add(New cKeyWord("sleep", &HB, &HFE, "sL"))
        m_cKeywords.Add(New cKeyWord("sL", &HB, &HFE, "sleep"))

        m_cKeywords.Add(New cKeyWord("TEMPO", &H5, &HFE, "tE"))
        m_cKeywords.Add(New cKeyWord("tempo", &H5, &HFE, "tE"))
        m_cKeywords.Add(New cKeyWord("tE", &H5, &HFE, "tempo"))

        ' DOPEN's abbreviation "dO" differs from the later keyword "DO" (&HEB) only in the case of
        ' its first letter. A comparison that ignores case would treat the two texts as equal.
        m_cKeywords.Add(New cKeyWord("DOPEN", &HD, &HFE, "dO"))
        m_cKeywords.Add(New cKeyWord("dopen", &HD, &HFE, "dO"))
        m_cKeywords.Add(New cKeyWord("dO", &HD, &HFE, "dopen"))

        m_cKeywords.Add(New cKeyWord("BEGIN", &H18, &HFE, "bE"))
        m_cKeywords.Add(New cKeyWord("begin", &H18, &HFE, "bE"))
        m_cKeywords.Add(New cKeyWord("bE", &H18, &HFE, "begin"))

        ' WIDTH &H1C under &HFE takes "wiD", one letter longer than WINDOW's "wI".
        m_cKeywords.Add(New cKeyWord("WIDTH", &H1C, &HFE, "wiD"))
        m_cKeywords.Add(New cKeyWord("width", &H1C, &HFE, "wiD"))
        m_cKeywords.Add(New cKeyWord("wiD", &H1C, &HFE, "width"))

        m_cKeywords.Add(New cKeyWord("STASH", &H1F, &HFE, "sT"))
        m_cKeywords.Add(New cKeyWord("stash", &H1F, &HFE, "sT"))
        m_cKeywords.Add(New cKeyWord("sT", &H1F, &HFE, "stash"))

        ' FETCH &H21 and STASH &H1F carry the &HFE prefix like the others in this five-character
        ' run.
        m_cKeywords.Add(New cKeyWord("FETCH", &H21, &HFE, "fE"))
        m_cKeywords.Add(New cKeyWord("fetch", &H21, &HFE, "fE"))
        m_cKeywords.Add(New cKeyWord("fE", &H21, &HFE, "fetch"))

        ' CWIND through MERGE carry prefix &HFE but have no abbreviation, so each has two entries
        ' whose fourth argument is the keyword's own lowercase spelling.
        m_cKeywords.Add(New cKeyWord("CWIND", &H27, &HFE, "cwind"))
        m_cKeywords.Add(New cKeyWord("cwind", &H27, &HFE, "cwind"))

        m_cKeywords.Add(New cKeyWord("SSCRN", &H28, &HFE, "sscrn"))
        m_cKeywords.Add(New cKeyWord("sscrn", &H28, &HFE, "sscrn"))

        m_cKeywords.Add(New cKeyWord("LSCRN", &H29, &HFE, "lscrn"))
        m_cKeywords.Add(New cKeyWord("lscrn", &H29, &HFE, "lscrn"))

        m_cKeywords.Add(New cKeyWord("SFONT", &H2C, &HFE, "sfont"))
        m_cKeywords.Add(New cKeyWord("sfont", &H2C, &HFE, "sfont"))

        m_cKeywords.Add(New cKeyWord("LFONT", &H2D, &HFE, "lfont"))
        m_cKeywords.Add(New cKeyWord("lfont", &H2D, &HFE, "lfont"))

        m_cKeywords.Add(New cKeyWord("FCOPY", &H2F, &HFE, "fcopy"))
        m_cKeywords.Add(New cKeyWord("fcopy", &H2F, &HFE, "fcopy"))

        ' ESAVE's pair &H30/&HFE is also given later to @GROW. Likewise CHECK (&H32) matches
        ' @LINE, and MERGE (&H37) matches @SDAT.
        m_cKeywords.Add(New cKeyWord("ESAVE", &H30, &HFE, "esave"))
        m_cKeywords.Add(New cKeyWord("esave", &H30, &HFE, "esave"))

        m_cKeywords.Add(New cKeyWord("CHECK", &H32, &HFE, "check"))
        m_cKeywords.Add(New cKeyWord("check", &H32, &HFE, "check"))

        m_cKeywords.Add(New cKeyWord("MERGE", &H37, &HFE, "merge"))
        m_cKeywords.Add(New cKeyWord("merge", &H37, &HFE, "merge"))

        ' These six-character @ commands, like every @ command, have a single entry per case and
        ' carry prefix &HFE.
        m_cKeywords.Add(New cKeyWord("@PIXEL", &H3D, &HFE))
        m_cKeywords.Add(New cKeyWord("@MOUSE", &H3E, &HFE))
        m_cKeywords.Add(New cKeyWord("@HCOPY", &H41, &HFE))
        m_cKeywords.Add(New cKeyWord("@ANGLE", &H44, &HFE))
        m_cKeywords.Add(New cKeyWord("@SCALE", &H45, &HFE))
        m_cKeywords.Add(New cKeyWord("@STORE", &H49, &HFE))
        m_cKeywords.Add(New cKeyWord("@CLEAR", &H4C, &HFE))
        m_cKeywords.Add(New cKeyWord("@SPOOL", &H52, &HFE))
        m_cKeywords.Add(New cKeyWord("@SCLIP", &H54, &HFE))
        m_cKeywords.Add(New cKeyWord("@STYLE", &H55, &HFE))
        m_cKeywords.Add(New cKeyWord("@FLASH", &H59, &HFE))

        ' NEXT begins the four-character keywords. From here the single-byte entries run roughly
        ' in token order, from &H82 upward.
        m_cKeywords.Add(New cKeyWord("NEXT", &H82, "nE"))
        m_cKeywords.Add(New cKeyWord("next", &H82, "nE"))
        m_cKeywords.Add(New cKeyWord("nE", &H82, "next"))

        m_cKeywords.Add(New cKeyWord("DATA", &H83, "dA")) 'data
        m_cKeywords.Add(New cKeyWord("data", &H83, "dA")) 'data
        m_cKeywords.Add(New cKeyWord("dA", &H83, "data")) 'data

        m_cKeywords.Add(New cKeyWord("READ", &H87, "reA"))
        m_cKeywords.Add(New cKeyWord("read", &H87, "reA"))
        m_cKeywords.Add(New cKeyWord("reA", &H87, "read"))

        ' "gO" is GOTO's abbreviation with token &H89. The later entries "GO" and "go" carry &HCB,
        ' so three spellings of the same two letters lead to two different tokens.
        m_cKeywords.Add(New cKeyWord("GOTO", &H89, "gO"))
        m_cKeywords.Add(New cKeyWord("goto", &H89, "gO"))
        m_cKeywords.Add(New cKeyWord("gO", &H89, "goto"))

        m_cKeywords.Add(New cKeyWord("STOP", &H90, "stO"))
        m_cKeywords.Add(New cKeyWord("stop", &H90, "stO"))
        m_cKeywords.Add(New cKeyWord("stO", &H90, "stop"))

        m_cKeywords.Add(New cKeyWord("WAIT", &H92, "wA"))
        m_cKeywords.Add(New cKeyWord("wait", &H92, "wA"))
        m_cKeywords.Add(New cKeyWord("wA", &H92, "wait"))

        m_cKeywords.Add(New cKeyWord("LOAD", &H93, "lO"))
        m_cKeywords.Add(New cKeyWord("load", &H93, "lO"))
        m_cKeywords.Add(New cKeyWord("lO", &H93, "load"))

        m_cKeywords.Add(New cKeyWord("SAVE", &H94, "sA"))
        m_cKeywords.Add(New cKeyWord("save", &H94, "sA"))
        m_cKeywords.Add(New cKeyWord("sA", &H94, "save"))

        m_cKeywords.Add(New cKeyWord("POKE", &H97, "poK"))
        m_cKeywords.Add(New cKeyWord("poke", &H97, "poK"))
        m_cKeywords.Add(New cKeyWord("poK", &H97, "poke"))

        ' CONT's abbreviation "cO" is the same text already given to CONCAT's abbreviation. This
        ' entry, token &H9A with no prefix, comes second in the list.
        m_cKeywords.Add(New cKeyWord("CONT", &H9A, "cO"))
        m_cKeywords.Add(New cKeyWord("cont", &H9A, "cO"))
        m_cKeywords.Add(New cKeyWord("cO", &H9A, "cont"))

        m_cKeywords.Add(New cKeyWord("LIST", &H9B, "lI"))
        m_cKeywords.Add(New cKeyWord("list", &H9B, "lI"))
        m_cKeywords.Add(New cKeyWord("lI", &H9B, "list"))

        m_cKeywords.Add(New cKeyWord("OPEN", &H9F, "oP"))
        m_cKeywords.Add(New cKeyWord("open", &H9F, "oP"))
        m_cKeywords.Add(New cKeyWord("oP", &H9F, "open"))

        ' STEP &HA9 is added before THEN &HA7, which again shows that the tokens do not follow the
        ' order of the list.
        m_cKeywords.Add(New cKeyWord("STEP", &HA9, "stE"))
        m_cKeywords.Add(New cKeyWord("step", &HA9, "stE"))
        m_cKeywords.Add(New cKeyWord("stE", &HA9, "step"))

        m_cKeywords.Add(New cKeyWord("THEN", &HA7, "tH"))
        m_cKeywords.Add(New cKeyWord("then", &HA7, "tH"))
        m_cKeywords.Add(New cKeyWord("tH", &HA7, "then"))

        m_cKeywords.Add(New cKeyWord("PEEK", &HC2, "peE"))
        m_cKeywords.Add(New cKeyWord("peek", &HC2, "peE"))
        m_cKeywords.Add(New cKeyWord("peE", &HC2, "peek"))

        ' STR$ "stR", STOP "stO" and STEP "stE" share their first two letters and differ only in
        ' the final capital.
        m_cKeywords.Add(New cKeyWord("STR$", &HC4, "stR")) 'str$ function
        m_cKeywords.Add(New cKeyWord("str$", &HC4, "stR")) 'str$ function
        m_cKeywords.Add(New cKeyWord("stR", &HC4, "str$")) 'str$ function

        m_cKeywords.Add(New cKeyWord("CHR$", &HC7, "cH")) 'chr$ function
        m_cKeywords.Add(New cKeyWord("chr$", &HC7, "cH")) 'chr$ function
        m_cKeywords.Add(New cKeyWord("cH", &HC7, "chr$")) 'chr$ function

        m_cKeywords.Add(New cKeyWord("MID$", &HCA, "mI"))
        m_cKeywords.Add(New cKeyWord("mid$", &HCA, "mI"))
        m_cKeywords.Add(New cKeyWord("mI", &HCA, "mid$"))

        ' The opening parenthesis is part of the keyword text for SPC( and TAB(. Their
        ' abbreviation entries map back to "spc(" and "tab(", so the full form keeps the
        ' parenthesis.
        m_cKeywords.Add(New cKeyWord("SPC(", &HA6, "spC")) 'spc function
        m_cKeywords.Add(New cKeyWord("spc(", &HA6, "spC")) 'spc function
        m_cKeywords.Add(New cKeyWord("spC", &HA6, "spc(")) 'spc function

        ' TAB( (&HA3) keeps its parenthesis in the keyword text just as SPC( (&HA6) does. Its
        ' abbreviation "tA" maps back to "tab(".
        m_cKeywords.Add(New cKeyWord("TAB(", &HA3, "tA")) 'tab function
        m_cKeywords.Add(New cKeyWord("tab(", &HA3, "tA")) 'tab function
        m_cKeywords.Add(New cKeyWord("tA", &HA3, "tab(")) 'tab function

        m_cKeywords.Add(New cKeyWord("RCLR", &HCD, "rC"))
        m_cKeywords.Add(New cKeyWord("rclr", &HCD, "rC"))
        m_cKeywords.Add(New cKeyWord("rC", &HCD, "rclr"))

        m_cKeywords.Add(New cKeyWord("RDOT", &HD0, "rD"))
        m_cKeywords.Add(New cKeyWord("rdot", &HD0, "rD"))
        m_cKeywords.Add(New cKeyWord("rD", &HD0, "rdot"))

        ' HEX$ &HD2 and ERR$ &HD3 keep the "$" in both directions of their mappings.
        m_cKeywords.Add(New cKeyWord("HEX$", &HD2, "hE")) 'hex$ function
        m_cKeywords.Add(New cKeyWord("hex$", &HD2, "hE")) 'hex$ function
        m_cKeywords.Add(New cKeyWord("hE", &HD2, "hex$")) 'hex$ function

        m_cKeywords.Add(New cKeyWord("ERR$", &HD3, "eR")) 'err$ function
        m_cKeywords.Add(New cKeyWord("err$", &HD3, "eR")) 'err$ function
        m_cKeywords.Add(New cKeyWord("eR", &HD3, "err$")) 'err$ function

        ' ELSE has no abbreviation, so only its two case spellings are added.
        m_cKeywords.Add(New cKeyWord("ELSE", &HD5, "else"))
        m_cKeywords.Add(New cKeyWord("else", &HD5, "else"))

        m_cKeywords.Add(New cKeyWord("TRAP", &HD7, "tR"))
        m_cKeywords.Add(New cKeyWord("trap", &HD7, "tR"))
        m_cKeywords.Add(New cKeyWord("tR", &HD7, "trap"))

        ' TRON's abbreviation "trO" is identical to TROFF's, which was added earlier, while the
        ' tokens differ: &HD8 here and &HD9 there.
        m_cKeywords.Add(New cKeyWord("TRON", &HD8, "trO"))
        m_cKeywords.Add(New cKeyWord("tron", &HD8, "trO"))
        m_cKeywords.Add(New cKeyWord("trO", &HD8, "tron"))

        m_cKeywords.Add(New cKeyWord("AUTO", &HDC, "aU"))
        m_cKeywords.Add(New cKeyWord("auto", &HDC, "aU"))
        m_cKeywords.Add(New cKeyWord("aU", &HDC, "auto"))

        m_cKeywords.Add(New cKeyWord("CHAR", &HE0, "chA")) 'char
        m_cKeywords.Add(New cKeyWord("char", &HE0, "chA")) 'char
        m_cKeywords.Add(New cKeyWord("chA", &HE0, "char"))  'char

        m_cKeywords.Add(New cKeyWord("DRAW", &HE5, "dR"))
        m_cKeywords.Add(New cKeyWord("draw", &HE5, "dR"))
        m_cKeywords.Add(New cKeyWord("dR", &HE5, "draw"))

        m_cKeywords.Add(New cKeyWord("HELP", &HEA, "xE"))
        m_cKeywords.Add(New cKeyWord("help", &HEA, "xE"))
        m_cKeywords.Add(New cKeyWord("xE", &HEA, "help"))

        m_cKeywords.Add(New cKeyWord("LOOP", &HEC, "loO"))
        m_cKeywords.Add(New cKeyWord("loop", &HEC, "loO"))
        m_cKeywords.Add(New cKeyWord("loO", &HEC, "loop"))

        m_cKeywords.Add(New cKeyWord("EXIT", &HED, "exI"))
        m_cKeywords.Add(New cKeyWord("exit", &HED, "exI"))
        m_cKeywords.Add(New cKeyWord("exI", &HED, "exit"))

        m_cKeywords.Add(New cKeyWord("COPY", &HF4, "coP"))
        m_cKeywords.Add(New cKeyWord("copy", &HF4, "coP"))
        m_cKeywords.Add(New cKeyWord("coP", &HF4, "copy"))

        ' BANK, PLAY and RREG use low token bytes under &HFE that reappear under &HCE further
        ' down, which is why the prefix must stay with them.
        m_cKeywords.Add(New cKeyWord("BANK", &H2, &HFE, "bA"))
        m_cKeywords.Add(New cKeyWord("bank", &H2, &HFE, "bA"))
        m_cKeywords.Add(New cKeyWord("bA", &H2, &HFE, "bank"))

        ' PLAY &H4 under &HFE shares its token byte with PEN &H4 under &HCE.
        m_cKeywords.Add(New cKeyWord("PLAY", &H4, &HFE, "pL"))
        m_cKeywords.Add(New cKeyWord("play", &H4, &HFE, "pL"))
        m_cKeywords.Add(New cKeyWord("pL", &H4, &HFE, "play"))

        ' RREG &H9 under &HFE shares its token byte with RWINDOW &H9 under &HCE.
        m_cKeywords.Add(New cKeyWord("RREG", &H9, &HFE, "rR"))
        m_cKeywords.Add(New cKeyWord("rreg", &H9, &HFE, "rR"))
        m_cKeywords.Add(New cKeyWord("rR", &H9, &HFE, "rreg"))

        m_cKeywords.Add(New cKeyWord("BEND", &H19, &HFE, "beN"))
        m_cKeywords.Add(New cKeyWord("bend", &H19, &HFE, "beN"))
        m_cKeywords.Add(New cKeyWord("beN", &H19, &HFE, "bend"))

        m_cKeywords.Add(New cKeyWord("BOOT", &H1B, &HFE, "bO"))
        m_cKeywords.Add(New cKeyWord("boot", &H1B, &HFE, "bO"))
        m_cKeywords.Add(New cKeyWord("bO", &H1B, &HFE, "boot"))

        ' QUIT has a prefix but no abbreviation, so it gets two entries whose fourth argument is
        ' "quit".
        m_cKeywords.Add(New cKeyWord("QUIT", &H1E, &HFE, "quit"))
        m_cKeywords.Add(New cKeyWord("quit", &H1E, &HFE, "quit"))

        m_cKeywords.Add(New cKeyWord("FAST", &H25, &HFE, "fA"))
        m_cKeywords.Add(New cKeyWord("fast", &H25, &HFE, "fA"))
        m_cKeywords.Add(New cKeyWord("fA", &H25, &HFE, "fast"))

        m_cKeywords.Add(New cKeyWord("SLOW", &H26, &HFE, "slO"))
        m_cKeywords.Add(New cKeyWord("slow", &H26, &HFE, "slO"))
        m_cKeywords.Add(New cKeyWord("slO", &H26, &HFE, "slow"))

        ' SWAP &H23 is added after SLOW &H26. Within a length group the order is not the order of
        ' the tokens.
        m_cKeywords.Add(New cKeyWord("SWAP", &H23, &HFE, "sW"))
        m_cKeywords.Add(New cKeyWord("swap", &H23, &HFE, "sW"))
        m_cKeywords.Add(New cKeyWord("sW", &H23, &HFE, "swap"))

        m_cKeywords.Add(New cKeyWord("HIDE", &H2A, &HFE, "hide"))
        m_cKeywords.Add(New cKeyWord("hide", &H2A, &HFE, "hide"))

        m_cKeywords.Add(New cKeyWord("SHOW", &H2B, &HFE, "show"))
        m_cKeywords.Add(New cKeyWord("show", &H2B, &HFE, "show"))

        m_cKeywords.Add(New cKeyWord("SEND", &H31, &HFE, "send"))
        m_cKeywords.Add(New cKeyWord("send", &H31, &HFE, "send"))

        ' VIEW (&H2E) and @VIEW (&H47) are separate keywords. The "@" is part of the text, and the
        ' two use different tokens.
        m_cKeywords.Add(New cKeyWord("VIEW", &H2E, &HFE, "view"))
        m_cKeywords.Add(New cKeyWord("view", &H2E, &HFE, "view"))

        ' FIND's pair &H35/&HFE is the same as @BUFFER's, and DUMP's &H36/&HFE is the same as
        ' @STRUCT's.
        m_cKeywords.Add(New cKeyWord("FIND", &H35, &HFE, "find"))
        m_cKeywords.Add(New cKeyWord("find", &H35, &HFE, "find"))

        m_cKeywords.Add(New cKeyWord("DUMP", &H36, &HFE, "dump"))
        m_cKeywords.Add(New cKeyWord("dump", &H36, &HFE, "dump"))

        ' These are the five-character @ commands, with tokens from &H30 to &H5A, all under &HFE.
        m_cKeywords.Add(New cKeyWord("@TEXT", &H38, &HFE))
        m_cKeywords.Add(New cKeyWord("@GROW", &H30, &HFE))
        m_cKeywords.Add(New cKeyWord("@LINE", &H32, &HFE))
        m_cKeywords.Add(New cKeyWord("@SDAT", &H37, &HFE))
        m_cKeywords.Add(New cKeyWord("@FONT", &H3B, &HFE))
        ' @SEND &H40 and SEND &H31 are both under &HFE, with different tokens. @ARC, added later,
        ' uses &H31 as well.
        m_cKeywords.Add(New cKeyWord("@SEND", &H40, &HFE))
        m_cKeywords.Add(New cKeyWord("@LOGO", &H42, &HFE))
        m_cKeywords.Add(New cKeyWord("@VIEW", &H47, &HFE))
        m_cKeywords.Add(New cKeyWord("@MODE", &H4D, &HFE))
        m_cKeywords.Add(New cKeyWord("@DIR$", &H53, &HFE))
        m_cKeywords.Add(New cKeyWord("@ZOOM", &H5A, &HFE))

        ' END &H80 is the lowest single-byte token in the table. Every single-byte entry falls
        ' between &H80 and &HFF.
        m_cKeywords.Add(New cKeyWord("END", &H80, "end")) 'end
        m_cKeywords.Add(New cKeyWord("end", &H80, "end")) 'end

        m_cKeywords.Add(New cKeyWord("FOR", &H81, "fO"))
        m_cKeywords.Add(New cKeyWord("for", &H81, "fO"))
        m_cKeywords.Add(New cKeyWord("fO", &H81, "for"))

        m_cKeywords.Add(New cKeyWord("DIM", &H86, "dI"))
        m_cKeywords.Add(New cKeyWord("dim", &H86, "dI"))
        m_cKeywords.Add(New cKeyWord("dI", &H86, "dim"))

        m_cKeywords.Add(New cKeyWord("LET", &H88, "lE"))
        m_cKeywords.Add(New cKeyWord("let", &H88, "lE"))
        m_cKeywords.Add(New cKeyWord("lE", &H88, "let"))

        m_cKeywords.Add(New cKeyWord("RUN", &H8A, "rU"))
        m_cKeywords.Add(New cKeyWord("run", &H8A, "rU"))
        m_cKeywords.Add(New cKeyWord("rU", &H8A, "run"))

        ' REM has only its two case spellings and no abbreviation.
        m_cKeywords.Add(New cKeyWord("REM", &H8F, "rem"))
        m_cKeywords.Add(New cKeyWord("rem", &H8F, "rem"))

        m_cKeywords.Add(New cKeyWord("DEF", &H96, "dE"))
        m_cKeywords.Add(New cKeyWord("def", &H96, "dE"))
        m_cKeywords.Add(New cKeyWord("dE", &H96, "def"))

        m_cKeywords.Add(New cKeyWord("CLR", &H9C, "cL")) 'clr
        m_cKeywords.Add(New cKeyWord("clr", &H9C, "cL")) 'clr
        m_cKeywords.Add(New cKeyWord("cL", &H9C, "clr")) 'clr

        m_cKeywords.Add(New cKeyWord("CMD", &H9D, "cM"))
        m_cKeywords.Add(New cKeyWord("cmd", &H9D, "cM"))
        m_cKeywords.Add(New cKeyWord("cM", &H9D, "cmd"))

        m_cKeywords.Add(New cKeyWord("SYS", &H9E, "sY"))
        m_cKeywords.Add(New cKeyWord("sys", &H9E, "sY"))
        m_cKeywords.Add(New cKeyWord("sY", &H9E, "sys"))

        m_cKeywords.Add(New cKeyWord("GET", &HA1, "gE"))
        m_cKeywords.Add(New cKeyWord("get", &HA1, "gE"))
        m_cKeywords.Add(New cKeyWord("gE", &HA1, "get"))

        ' NEW has no abbreviation, so two entries are added.
        m_cKeywords.Add(New cKeyWord("NEW", &HA2, "new"))
        m_cKeywords.Add(New cKeyWord("new", &HA2, "new"))

        m_cKeywords.Add(New cKeyWord("NOT", &HA8, "nO"))
        m_cKeywords.Add(New cKeyWord("not", &HA8, "nO"))
        m_cKeywords.Add(New cKeyWord("nO", &HA8, "not"))

        ' AND &HAF sits between the arithmetic tokens &HAA to &HAE and OR &HB0.
        m_cKeywords.Add(New cKeyWord("AND", &HAF, "aN"))
        m_cKeywords.Add(New cKeyWord("and", &HAF, "aN"))
        m_cKeywords.Add(New cKeyWord("aN", &HAF, "and"))

        m_cKeywords.Add(New cKeyWord("SGN", &HB4, "sG"))
        m_cKeywords.Add(New cKeyWord("sgn", &HB4, "sG"))
        m_cKeywords.Add(New cKeyWord("sG", &HB4, "sgn"))

        ' INT, POS, LOG, COS, TAN, LEN, DEC and BOX also get only two entries each, because they
        ' have no abbreviation.
        m_cKeywords.Add(New cKeyWord("INT", &HB5, "int"))
        m_cKeywords.Add(New cKeyWord("int", &HB5, "int"))

        m_cKeywords.Add(New cKeyWord("ABS", &HB6, "aB"))
        m_cKeywords.Add(New cKeyWord("abs", &HB6, "aB"))
        m_cKeywords.Add(New cKeyWord("aB", &HB6, "abs"))

        m_cKeywords.Add(New cKeyWord("USR", &HB7, "uS"))
        m_cKeywords.Add(New cKeyWord("usr", &HB7, "uS"))
        m_cKeywords.Add(New cKeyWord("uS", &HB7, "usr"))

        m_cKeywords.Add(New cKeyWord("FRE", &HB8, "fR"))
        m_cKeywords.Add(New cKeyWord("fre", &HB8, "fR"))
        m_cKeywords.Add(New cKeyWord("fR", &HB8, "fre"))

        m_cKeywords.Add(New cKeyWord("POS", &HB9, "pos"))
        m_cKeywords.Add(New cKeyWord("pos", &HB9, "pos"))

        m_cKeywords.Add(New cKeyWord("SQR", &HBA, "sQ"))
        m_cKeywords.Add(New cKeyWord("sqr", &HBA, "sQ"))
        m_cKeywords.Add(New cKeyWord("sQ", &HBA, "sqr"))

        m_cKeywords.Add(New cKeyWord("RND", &HBB, "rN"))
        m_cKeywords.Add(New cKeyWord("rnd", &HBB, "rN"))
        m_cKeywords.Add(New cKeyWord("rN", &HBB, "rnd"))

        m_cKeywords.Add(New cKeyWord("LOG", &HBC, "log"))
        m_cKeywords.Add(New cKeyWord("log", &HBC, "log"))

        m_cKeywords.Add(New cKeyWord("EXP", &HBD, "eX"))
        m_cKeywords.Add(New cKeyWord("exp", &HBD, "eX"))
        m_cKeywords.Add(New cKeyWord("eX", &HBD, "exp"))

        m_cKeywords.Add(New cKeyWord("COS", &HBE, "cos"))
        m_cKeywords.Add(New cKeyWord("cos", &HBE, "cos"))

        m_cKeywords.Add(New cKeyWord("SIN", &HBF, "sI"))
        m_cKeywords.Add(New cKeyWord("sin", &HBF, "sI"))
        m_cKeywords.Add(New cKeyWord("sI", &HBF, "sin"))

        m_cKeywords.Add(New cKeyWord("TAN", &HC0, "tan"))
        m_cKeywords.Add(New cKeyWord("tan", &HC0, "tan"))

        m_cKeywords.Add(New cKeyWord("ATN", &HC1, "aT"))
        m_cKeywords.Add(New cKeyWord("atn", &HC1, "aT"))
        m_cKeywords.Add(New cKeyWord("aT", &HC1, "atn"))

        m_cKeywords.Add(New cKeyWord("LEN", &HC3, "len"))
        m_cKeywords.Add(New cKeyWord("len", &HC3, "len"))

        m_cKeywords.Add(New cKeyWord("VAL", &HC5, "vA"))
        m_cKeywords.Add(New cKeyWord("val", &HC5, "vA"))
        m_cKeywords.Add(New cKeyWord("vA", &HC5, "val"))

        m_cKeywords.Add(New cKeyWord("ASC", &HC6, "aS")) 'asc function
        m_cKeywords.Add(New cKeyWord("asc", &HC6, "aS")) 'asc function
        m_cKeywords.Add(New cKeyWord("aS", &HC6, "asc")) 'asc function

        ' RGR &HCC and RCLR &HCD sit just before JOY &HCF. The value &HCE between them is used
        ' only as a prefix.
        m_cKeywords.Add(New cKeyWord("RGR", &HCC, "rG"))
        m_cKeywords.Add(New cKeyWord("rgr", &HCC, "rG"))
        m_cKeywords.Add(New cKeyWord("rG", &HCC, "rgr"))

        m_cKeywords.Add(New cKeyWord("JOY", &HCF, "jO"))
        m_cKeywords.Add(New cKeyWord("joy", &HCF, "jO"))
        m_cKeywords.Add(New cKeyWord("jO", &HCF, "joy"))

        m_cKeywords.Add(New cKeyWord("DEC", &HD1, "dec"))
        m_cKeywords.Add(New cKeyWord("dec", &HD1, "dec"))

        m_cKeywords.Add(New cKeyWord("VOL", &HDB, "vO"))
        m_cKeywords.Add(New cKeyWord("vol", &HDB, "vO"))
        m_cKeywords.Add(New cKeyWord("vO", &HDB, "vol"))

        m_cKeywords.Add(New cKeyWord("BOX", &HE1, "box")) 'box
        m_cKeywords.Add(New cKeyWord("box", &HE1, "box")) 'box

        m_cKeywords.Add(New cKeyWord("KEY", &HF9, "kE"))
        m_cKeywords.Add(New cKeyWord("key", &HF9, "kE"))
        m_cKeywords.Add(New cKeyWord("kE", &HF9, "key"))

        ' OFF, ESC and OLD are three-character keywords that carry &HFE. Each has two entries, and
        ' the fourth argument is its own lowercase text.
        m_cKeywords.Add(New cKeyWord("OFF", &H24, &HFE, "off"))
        m_cKeywords.Add(New cKeyWord("off", &H24, &HFE, "off"))

        m_cKeywords.Add(New cKeyWord("ESC", &H33, &HFE, "esc")) 'esc function
        m_cKeywords.Add(New cKeyWord("esc", &H33, &HFE, "esc")) 'esc function

        m_cKeywords.Add(New cKeyWord("OLD", &H34, &HFE, "old"))
        m_cKeywords.Add(New cKeyWord("old", &H34, &HFE, "old"))

        ' @ARC &H31 matches the token and prefix of SEND, and @DOT &H3F and @PTR &H58 follow it.
        m_cKeywords.Add(New cKeyWord("@ARC", &H31, &HFE))
        m_cKeywords.Add(New cKeyWord("@DOT", &H3F, &HFE))
        m_cKeywords.Add(New cKeyWord("@PTR", &H58, &HFE))

        ' GO is added only after GOTO and GOSUB, which begin with it. It has no fourth argument
        ' and no abbreviation entry.
        m_cKeywords.Add(New cKeyWord("GO", &HCB))

        ' From here to the operators, entries have a token only, with no prefix and no fourth
        ' argument.
        m_cKeywords.Add(New cKeyWord("IF", &H8B))
        m_cKeywords.Add(New cKeyWord("TO", &HA4))
        m_cKeywords.Add(New cKeyWord("ON", &H91))
        m_cKeywords.Add(New cKeyWord("FN", &HA5))
        m_cKeywords.Add(New cKeyWord("OR", &HB0))
        ' "DO" (&HEB) has no fourth argument. It is added after DOPEN and its abbreviation "dO".
        m_cKeywords.Add(New cKeyWord("DO", &HEB))
        ' Arithmetic and comparison symbols are tokens too. + - * / ^ take &HAA to &HAE and > = <
        ' take &HB1 to &HB3, with AND at &HAF and OR at &HB0 between them.
        m_cKeywords.Add(New cKeyWord("+", &HAA))
        ' The minus sign has token &HAB. Operators have no case, so the lowercase block does not
        ' repeat them.
        m_cKeywords.Add(New cKeyWord("-", &HAB))
        m_cKeywords.Add(New cKeyWord("*", &HAC))
        m_cKeywords.Add(New cKeyWord("/", &HAD))
        m_cKeywords.Add(New cKeyWord("^", &HAE))
        m_cKeywords.Add(New cKeyWord(">", &HB1))
        m_cKeywords.Add(New cKeyWord("=", &HB2))
        m_cKeywords.Add(New cKeyWord("<", &HB3))
        ' PI is added only when m_bPIAsKeyword is True at the moment this method runs; otherwise
        ' no entry in the table carries token &HFF. Changing the flag afterwards neither adds nor
        ' removes the entry.
        If m_bPIAsKeyword = True Then
            m_cKeywords.Add(New cKeyWord("PI", &HFF))
        End If
        ' POT, BUMP, PEN and the rest of this run use prefix &HCE instead of &HFE, and their token
        ' bytes overlap those of the &HFE group. For example, &H2 is BANK under &HFE but POT under
        ' &HCE, and &H8 is SPRCOLOR under &HFE but XOR under &HCE. Only the pair of token and
        ' prefix tells such keywords apart, so the two bytes must always be changed together.
        m_cKeywords.Add(New cKeyWord("POT", &H2, &HCE, "pO"))
        m_cKeywords.Add(New cKeyWord("pot", &H2, &HCE, "pO"))
        m_cKeywords.Add(New cKeyWord("pO", &H2, &HCE, "pot"))

        m_cKeywords.Add(New cKeyWord("BUMP", &H3, &HCE, "bU"))
        m_cKeywords.Add(New cKeyWord("bump", &H3, &HCE, "bU"))
        m_cKeywords.Add(New cKeyWord("bU", &H3, &HCE, "bump"))

        ' PEN &H4 under &HCE shares its token byte with PLAY &H4 under &HFE.
        m_cKeywords.Add(New cKeyWord("PEN", &H4, &HCE, "pE"))
        m_cKeywords.Add(New cKeyWord("pen", &H4, &HCE, "pE"))
        m_cKeywords.Add(New cKeyWord("pE", &H4, &HCE, "pen"))

        m_cKeywords.Add(New cKeyWord("RSPPOS", &H5, &HCE, "rS"))
        m_cKeywords.Add(New cKeyWord("rsppos", &H5, &HCE, "rS"))
        m_cKeywords.Add(New cKeyWord("rS", &H5, &HCE, "rsppos"))

        ' RSPRITE "rspR", RSPCOLOR "rspC" and RSPPOS "rS" form the &HCE group at the end of the
        ' uppercase part. Here the list is ordered by token (&H2 to &HA), not by text length.
        m_cKeywords.Add(New cKeyWord("RSPRITE", &H6, &HCE, "rspR"))
        m_cKeywords.Add(New cKeyWord("rsprite", &H6, &HCE, "rspR"))
        m_cKeywords.Add(New cKeyWord("rspR", &H6, &HCE, "rsprite"))

        m_cKeywords.Add(New cKeyWord("RSPCOLOR", &H7, &HCE, "rspC"))
        m_cKeywords.Add(New cKeyWord("rspcolor", &H7, &HCE, "rspC"))
        m_cKeywords.Add(New cKeyWord("rspC", &H7, &HCE, "rspcolor"))

        m_cKeywords.Add(New cKeyWord("XOR", &H8, &HCE, "xO"))
        m_cKeywords.Add(New cKeyWord("xor", &H8, &HCE, "xO"))
        m_cKeywords.Add(New cKeyWord("xO", &H8, &HCE, "xor"))

        m_cKeywords.Add(New cKeyWord("RWINDOW", &H9, &HCE, "rW"))
        m_cKeywords.Add(New cKeyWord("rwindow", &H9, &HCE, "rW"))
        m_cKeywords.Add(New cKeyWord("rW", &H9, &HCE, "rwindow"))

        ' POINTER "poI" sits beside POKE "poK" and POT "pO". POINTER's token &HA is also
        ' ENVELOPE's, but under prefix &HFE.
        m_cKeywords.Add(New cKeyWord("POINTER", &HA, &HCE, "poI"))
        m_cKeywords.Add(New cKeyWord("pointer", &HA, &HCE, "poI"))
        m_cKeywords.Add(New cKeyWord("poI", &HA, &HCE, "pointer"))

        '###################################################################################
        '################ Lowercase Keywords
        m_cKeywords.Add(New cKeyWord("@brushpatrn", &H4E, &HFE))
        ' This block adds each lowercase spelling a second time, with only the token and prefix
        ' arguments. All of these come after every three-entry group above, so for a word such as
        ' "directory" the earlier entry carrying the abbreviation stays ahead of this one in the
        ' list.
        m_cKeywords.Add(New cKeyWord("directory", &HEE))
        ' This second "collision" entry keeps prefix &HFE but leaves out the abbreviation, so it
        ' differs from the earlier lowercase entry only in that missing argument.
        m_cKeywords.Add(New cKeyWord("collision", &H17, &HFE))
        m_cKeywords.Add(New cKeyWord("renumber", &HF8))
        m_cKeywords.Add(New cKeyWord("sprcolor", &H8, &HFE))
        m_cKeywords.Add(New cKeyWord("envelope", &HA, &HFE))
        m_cKeywords.Add(New cKeyWord("dverify", &H14, &HFE))
        m_cKeywords.Add(New cKeyWord("graphic", &HDE))
        m_cKeywords.Add(New cKeyWord("restore", &H8C))
        m_cKeywords.Add(New cKeyWord("scratch", &HF2))
        m_cKeywords.Add(New cKeyWord("collect", &HF3))
        m_cKeywords.Add(New cKeyWord("monitor", &HFA))
        m_cKeywords.Add(New cKeyWord("catalog", &HC, &HFE))
        ' The lowercase @ commands appear only in this block. The uppercase part added each @
        ' command in capitals alone.
        m_cKeywords.Add(New cKeyWord("@drwmoda", &H33, &HFE))
        m_cKeywords.Add(New cKeyWord("@drwmodb", &H48, &HFE))
        m_cKeywords.Add(New cKeyWord("@pattern", &H34, &HFE))
        m_cKeywords.Add(New cKeyWord("@display", &H4A, &HFE))
        m_cKeywords.Add(New cKeyWord("@lstruct", &H56, &HFE))
        m_cKeywords.Add(New cKeyWord("@sstruct", &H57, &HFE))
        ' Keywords built with the three-argument form above return here in the two-argument form,
        ' with the token alone.
        m_cKeywords.Add(New cKeyWord("return", &H8E))
        m_cKeywords.Add(New cKeyWord("verify", &H95))
        m_cKeywords.Add(New cKeyWord("print#", &H98))
        m_cKeywords.Add(New cKeyWord("input#", &H84))
        m_cKeywords.Add(New cKeyWord("right$", &HC9))
        m_cKeywords.Add(New cKeyWord("resume", &HD6))
        m_cKeywords.Add(New cKeyWord("circle", &HE2))
        m_cKeywords.Add(New cKeyWord("gshape", &HE3))
        m_cKeywords.Add(New cKeyWord("sshape", &HE4))
        m_cKeywords.Add(New cKeyWord("rename", &HF5))
        m_cKeywords.Add(New cKeyWord("backup", &HF6))
        m_cKeywords.Add(New cKeyWord("delete", &HF7))
        m_cKeywords.Add(New cKeyWord("scnclr", &HE8))
        m_cKeywords.Add(New cKeyWord("locate", &HE6))
        m_cKeywords.Add(New cKeyWord("header", &HF1))
        ' The lowercase prefixed keywords use the three-argument form, with token and prefix but
        ' no abbreviation.
        m_cKeywords.Add(New cKeyWord("filter", &H3, &HFE))
        m_cKeywords.Add(New cKeyWord("movspr", &H6, &HFE))
        m_cKeywords.Add(New cKeyWord("sprite", &H7, &HFE))
        m_cKeywords.Add(New cKeyWord("append", &HE, &HFE))
        m_cKeywords.Add(New cKeyWord("dclose", &HF, &HFE))
        m_cKeywords.Add(New cKeyWord("record", &H12, &HFE))
        m_cKeywords.Add(New cKeyWord("concat", &H13, &HFE))
        m_cKeywords.Add(New cKeyWord("dclear", &H15, &HFE))
        m_cKeywords.Add(New cKeyWord("sprsav", &H16, &HFE))
        m_cKeywords.Add(New cKeyWord("window", &H1A, &HFE))
        m_cKeywords.Add(New cKeyWord("sprdef", &H1D, &HFE))
        m_cKeywords.Add(New cKeyWord("@buffer", &H35, &HFE))
        m_cKeywords.Add(New cKeyWord("@struct", &H36, &HFE))
        m_cKeywords.Add(New cKeyWord("@scroll", &H39, &HFE))
        m_cKeywords.Add(New cKeyWord("@walrus", &H3A, &HFE))
        m_cKeywords.Add(New cKeyWord("@scrdef", &H3C, &HFE))
        m_cKeywords.Add(New cKeyWord("@origin", &H46, &HFE))
        m_cKeywords.Add(New cKeyWord("@screen", &H4B, &HFE))
        m_cKeywords.Add(New cKeyWord("@sphere", &H4F, &HFE))
        m_cKeywords.Add(New cKeyWord("@cylndr", &H50, &HFE))
        m_cKeywords.Add(New cKeyWord("@toroid", &H51, &HFE))
        m_cKeywords.Add(New cKeyWord("@movspr", &H5B, &HFE))
        m_cKeywords.Add(New cKeyWord("@cbrush", &H43, &HFE))
        m_cKeywords.Add(New cKeyWord("bsave", &H10, &HFE))
        m_cKeywords.Add(New cKeyWord("bload", &H11, &HFE))
        ' "gosub" is added here before "goto" and "go", the same order their uppercase spellings
        ' had above.
        m_cKeywords.Add(New cKeyWord("gosub", &H8D))
        m_cKeywords.Add(New cKeyWord("input", &H85)) 'input
        m_cKeywords.Add(New cKeyWord("print", &H99))
        m_cKeywords.Add(New cKeyWord("close", &HA0))
        m_cKeywords.Add(New cKeyWord("left$", &HC8)) 'left$ function
        m_cKeywords.Add(New cKeyWord("instr", &HD4))
        m_cKeywords.Add(New cKeyWord("troff", &HD9))
        m_cKeywords.Add(New cKeyWord("sound", &HDA))
        m_cKeywords.Add(New cKeyWord("pudef", &HDD))
        m_cKeywords.Add(New cKeyWord("paint", &HDF))
        m_cKeywords.Add(New cKeyWord("color", &HE7)) 'color
        m_cKeywords.Add(New cKeyWord("scale", &HE9))
        m_cKeywords.Add(New cKeyWord("dsave", &HEF))
        m_cKeywords.Add(New cKeyWord("dload", &HF0))
        ' "using" now has a second lowercase entry; the earlier one mapped to itself.
        m_cKeywords.Add(New cKeyWord("using", &HFB))
        m_cKeywords.Add(New cKeyWord("until", &HFC))
        m_cKeywords.Add(New cKeyWord("while", &HFD))
        m_cKeywords.Add(New cKeyWord("sleep", &HB, &HFE))
        m_cKeywords.Add(New cKeyWord("tempo", &H5, &HFE))
        m_cKeywords.Add(New cKeyWord("dopen", &HD, &HFE))
        m_cKeywords.Add(New cKeyWord("begin", &H18, &HFE))
        m_cKeywords.Add(New cKeyWord("width", &H1C, &HFE))
        m_cKeywords.Add(New cKeyWord("stash", &H1F, &HFE))
        m_cKeywords.Add(New cKeyWord("fetch", &H21, &HFE))
        m_cKeywords.Add(New cKeyWord("cwind", &H27, &HFE))
        m_cKeywords.Add(New cKeyWord("sscrn", &H28, &HFE))
        m_cKeywords.Add(New cKeyWord("lscrn", &H29, &HFE))
        m_cKeywords.Add(New cKeyWord("sfont", &H2C, &HFE))
        m_cKeywords.Add(New cKeyWord("lfont", &H2D, &HFE))
        m_cKeywords.Add(New cKeyWord("fcopy", &H2F, &HFE))
        m_cKeywords.Add(New cKeyWord("esave", &H30, &HFE))
        m_cKeywords.Add(New cKeyWord("check", &H32, &HFE))
        m_cKeywords.Add(New cKeyWord("merge", &H37, &HFE))
        m_cKeywords.Add(New cKeyWord("@pixel", &H3D, &HFE))
        m_cKeywords.Add(New cKeyWord("@mouse", &H3E, &HFE))
        m_cKeywords.Add(New cKeyWord("@hcopy", &H41, &HFE))
        m_cKeywords.Add(New cKeyWord("@angle", &H44, &HFE))
        m_cKeywords.Add(New cKeyWord("@scale", &H45, &HFE))
        m_cKeywords.Add(New cKeyWord("@store", &H49, &HFE))
        m_cKeywords.Add(New cKeyWord("@clear", &H4C, &HFE))
        m_cKeywords.Add(New cKeyWord("@spool", &H52, &HFE))
        m_cKeywords.Add(New cKeyWord("@sclip", &H54, &HFE))
        m_cKeywords.Add(New cKeyWord("@style", &H55, &HFE))
        m_cKeywords.Add(New cKeyWord("@flash", &H59, &HFE))
        ' The lowercase four-character single-byte run begins here. It follows the same order as
        ' the uppercase block.
        m_cKeywords.Add(New cKeyWord("next", &H82))
        m_cKeywords.Add(New cKeyWord("data", &H83)) 'data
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
        m_cKeywords.Add(New cKeyWord("str$", &HC4)) 'str$ function
        m_cKeywords.Add(New cKeyWord("chr$", &HC7)) 'chr$ function
        m_cKeywords.Add(New cKeyWord("mid$", &HCA))
        m_cKeywords.Add(New cKeyWord("spc(", &HA6)) 'spc function
        m_cKeywords.Add(New cKeyWord("tab(", &HA3)) 'tab function
        m_cKeywords.Add(New cKeyWord("rclr", &HCD))
        m_cKeywords.Add(New cKeyWord("rdot", &HD0))
        m_cKeywords.Add(New cKeyWord("hex$", &HD2)) 'hex$ function
        m_cKeywords.Add(New cKeyWord("err$", &HD3)) 'err$ function
        m_cKeywords.Add(New cKeyWord("else", &HD5))
        m_cKeywords.Add(New cKeyWord("trap", &HD7))
        m_cKeywords.Add(New cKeyWord("tron", &HD8))
        m_cKeywords.Add(New cKeyWord("auto", &HDC))
        m_cKeywords.Add(New cKeyWord("char", &HE0)) 'char
        m_cKeywords.Add(New cKeyWord("draw", &HE5))
        m_cKeywords.Add(New cKeyWord("help", &HEA))
        m_cKeywords.Add(New cKeyWord("loop", &HEC))
        m_cKeywords.Add(New cKeyWord("exit", &HED))
        m_cKeywords.Add(New cKeyWord("copy", &HF4))
        ' "bank", "play" and "rreg" keep prefix &HFE, so they remain distinct from "pot", "pen"
        ' and "rwindow" under &HCE, which appear at the end.
        m_cKeywords.Add(New cKeyWord("bank", &H2, &HFE))
        m_cKeywords.Add(New cKeyWord("play", &H4, &HFE))
        m_cKeywords.Add(New cKeyWord("rreg", &H9, &HFE))
        m_cKeywords.Add(New cKeyWord("bend", &H19, &HFE))
        m_cKeywords.Add(New cKeyWord("boot", &H1B, &HFE))
        m_cKeywords.Add(New cKeyWord("quit", &H1E, &HFE))
        m_cKeywords.Add(New cKeyWord("fast", &H25, &HFE))
        m_cKeywords.Add(New cKeyWord("slow", &H26, &HFE))
        m_cKeywords.Add(New cKeyWord("swap", &H23, &HFE))
        m_cKeywords.Add(New cKeyWord("hide", &H2A, &HFE))
        m_cKeywords.Add(New cKeyWord("show", &H2B, &HFE))
        m_cKeywords.Add(New cKeyWord("send", &H31, &HFE))
        m_cKeywords.Add(New cKeyWord("view", &H2E, &HFE))
        m_cKeywords.Add(New cKeyWord("find", &H35, &HFE))
        m_cKeywords.Add(New cKeyWord("dump", &H36, &HFE))
        m_cKeywords.Add(New cKeyWord("@text", &H38, &HFE))
        m_cKeywords.Add(New cKeyWord("@grow", &H30, &HFE))
        m_cKeywords.Add(New cKeyWord("@line", &H32, &HFE))
        m_cKeywords.Add(New cKeyWord("@sdat", &H37, &HFE))
        m_cKeywords.Add(New cKeyWord("@font", &H3B, &HFE))
        m_cKeywords.Add(New cKeyWord("@send", &H40, &HFE))
        m_cKeywords.Add(New cKeyWord("@logo", &H42, &HFE))
        m_cKeywords.Add(New cKeyWord("@view", &H47, &HFE))
        m_cKeywords.Add(New cKeyWord("@mode", &H4D, &HFE))
        m_cKeywords.Add(New cKeyWord("@dir$", &H53, &HFE))
        m_cKeywords.Add(New cKeyWord("@zoom", &H5A, &HFE))
        ' The lowercase three-character keywords follow in the same order as their uppercase
        ' counterparts.
        m_cKeywords.Add(New cKeyWord("end", &H80)) 'end
        m_cKeywords.Add(New cKeyWord("for", &H81))
        m_cKeywords.Add(New cKeyWord("dim", &H86))
        m_cKeywords.Add(New cKeyWord("let", &H88))
        m_cKeywords.Add(New cKeyWord("run", &H8A))
        m_cKeywords.Add(New cKeyWord("rem", &H8F))
        m_cKeywords.Add(New cKeyWord("def", &H96))
        m_cKeywords.Add(New cKeyWord("clr", &H9C)) 'clr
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
        m_cKeywords.Add(New cKeyWord("asc", &HC6)) 'asc function
        m_cKeywords.Add(New cKeyWord("rgr", &HCC))
        m_cKeywords.Add(New cKeyWord("joy", &HCF))
        m_cKeywords.Add(New cKeyWord("dec", &HD1))
        m_cKeywords.Add(New cKeyWord("vol", &HDB))
        m_cKeywords.Add(New cKeyWord("box", &HE1)) 'box
        m_cKeywords.Add(New cKeyWord("key", &HF9))
        m_cKeywords.Add(New cKeyWord("off", &H24, &HFE))
        m_cKeywords.Add(New cKeyWord("esc", &H33, &HFE)) 'esc function
        m_cKeywords.Add(New cKeyWord("old", &H34, &HFE))
        m_cKeywords.Add(New cKeyWord("@arc", &H31, &HFE))
        m_cKeywords.Add(New cKeyWord("@dot", &H3F, &HFE))
        m_cKeywords.Add(New cKeyWord("@ptr", &H58, &HFE))
        ' Lowercase "go" carries &HCB, the same token as "GO". "gO", the GOTO abbreviation,
        ' carries &H89 instead.
        m_cKeywords.Add(New cKeyWord("go", &HCB))
        m_cKeywords.Add(New cKeyWord("if", &H8B))
        m_cKeywords.Add(New cKeyWord("to", &HA4))
        m_cKeywords.Add(New cKeyWord("on", &H91))
        m_cKeywords.Add(New cKeyWord("fn", &HA5))
        m_cKeywords.Add(New cKeyWord("or", &HB0))
        ' Lowercase "do" (&HEB) differs from DOPEN's abbreviation "dO" only in the case of its
        ' second letter.
        m_cKeywords.Add(New cKeyWord("do", &HEB))
        ' This is the same m_bPIAsKeyword test as for "PI", so both spellings are present or
        ' neither is.
        If m_bPIAsKeyword = True Then
            m_cKeywords.Add(New cKeyWord("pi", &HFF))
        End If
        ' The lowercase two-byte entries keep prefix &HCE. Because of that, "pot" and "bank" can
        ' share token &H2 without being the same keyword.
        m_cKeywords.Add(New cKeyWord("pot", &H2, &HCE))
        m_cKeywords.Add(New cKeyWord("bump", &H3, &HCE))
        m_cKeywords.Add(New cKeyWord("pen", &H4, &HCE))
        m_cKeywords.Add(New cKeyWord("rsppos", &H5, &HCE))
        m_cKeywords.Add(New cKeyWord("rsprite", &H6, &HCE))
        m_cKeywords.Add(New cKeyWord("rspcolor", &H7, &HCE))
        m_cKeywords.Add(New cKeyWord("xor", &H8, &HCE))
        m_cKeywords.Add(New cKeyWord("rwindow", &H9, &HCE))
        ' "pointer" is the last entry of each call. The &HCE group therefore ends the list every
        ' time the method runs, after the optional "pi" entry.
        m_cKeywords.Add(New cKeyWord("pointer", &HA, &HCE))
    End Sub
#End Region
End Class
