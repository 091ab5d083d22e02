Imports System.IO

Partial Public Class CBasic

#Region "LoadBasicKeywords"


    ''' <summary>
    ''' Appends the BASIC 3.5 keyword set to m_cKeywords. Nothing here clears the list first, so
    ''' each call adds every entry again. Every token lies between &amp;H80 and &amp;HFF, so it fits
    ''' in one byte whether written as a UShort (US) or UInteger (UI) literal.
    ''' </summary>
    Public Sub LoadBasicV35Keywords()
        ' Each keyword is a triple sharing one token: the upper-case word, the lower-case word and
        ' the short form. The third argument names the partner spelling. Both full words point to
        ' the short form, and the short form points back to the upper-case word. In a short form
        ' every letter is lower case except the last, which stands for the shifted letter, e.g.
        ' "diR" for DIRECTORY.
        m_cKeywords.Add(New cKeyWord("DIRECTORY", &HEEUS, "diR"))
        ' Each case spelling is its own entry, so "directory" is found only through its own row. A
        ' mixed spelling such as "Directory" has no entry anywhere in this list.
        m_cKeywords.Add(New cKeyWord("directory", &HEEUS, "diR"))
        ' Three letters are needed because DIM already uses "dI". The shifted third letter in
        ' "diR" keeps DIRECTORY apart from it.
        m_cKeywords.Add(New cKeyWord("diR", &HEEUS, "DIRECTORY"))
        ' RENUMBER follows the same triple pattern as DIRECTORY: both full spellings name "renU",
        ' and "renU" names the upper-case word back.
        m_cKeywords.Add(New cKeyWord("RENUMBER", &HF8US, "renU"))
        m_cKeywords.Add(New cKeyWord("renumber", &HF8US, "renU"))
        m_cKeywords.Add(New cKeyWord("renU", &HF8US, "RENUMBER"))
        ' Short forms grow by a letter until they differ from other keywords with the same start.
        ' "rE" is READ, "reS" is RESTORE, "reT" is RETURN, "resU" is RESUME, "renU" is RENUMBER
        ' and "renA" is RENAME. A new short form must not match any of these.
        m_cKeywords.Add(New cKeyWord("RESTORE", &H8CUS, "reS"))
        m_cKeywords.Add(New cKeyWord("restore", &H8CUS, "reS"))
        m_cKeywords.Add(New cKeyWord("reS", &H8CUS, "RESTORE"))

        ' Two letters are enough for MONITOR because the only other short form that starts with
        ' "m" is MID$'s "mI", and its second letter differs.
        m_cKeywords.Add(New cKeyWord("MONITOR", &HFAUS, "mO"))
        m_cKeywords.Add(New cKeyWord("monitor", &HFAUS, "mO"))
        m_cKeywords.Add(New cKeyWord("mO", &HFAUS, "MONITOR"))

        m_cKeywords.Add(New cKeyWord("GRAPHIC", &HDEUS, "gR"))
        m_cKeywords.Add(New cKeyWord("graphic", &HDEUS, "gR"))
        m_cKeywords.Add(New cKeyWord("gR", &HDEUS, "GRAPHIC"))
        ' "sC" is SCNCLR, so SCRATCH and SCALE both need a third letter. They become "scR" and
        ' "scA".
        m_cKeywords.Add(New cKeyWord("SCRATCH", &HF2US, "scR"))
        m_cKeywords.Add(New cKeyWord("scratch", &HF2US, "scR"))
        m_cKeywords.Add(New cKeyWord("scR", &HF2US, "SCRATCH"))
        ' COLLECT takes four letters because "cO" is CONT, "coL" is COLOR and "coP" is COPY. Three
        ' letters would collide with COLOR.
        m_cKeywords.Add(New cKeyWord("COLLECT", &HF3US, "colL"))
        m_cKeywords.Add(New cKeyWord("collect", &HF3US, "colL"))
        m_cKeywords.Add(New cKeyWord("colL", &HF3US, "COLLECT"))
        m_cKeywords.Add(New cKeyWord("RETURN", &H8EUS, "reT"))
        m_cKeywords.Add(New cKeyWord("return", &H8EUS, "reT"))
        m_cKeywords.Add(New cKeyWord("reT", &H8EUS, "RETURN"))

        ' The "v" keywords differ at their second letter: "vE" for VERIFY, "vA" for VAL and "vO"
        ' for VOL. So none of them needs a third letter.
        m_cKeywords.Add(New cKeyWord("VERIFY", &H95US, "vE"))
        m_cKeywords.Add(New cKeyWord("verify", &H95US, "vE"))
        m_cKeywords.Add(New cKeyWord("vE", &H95US, "VERIFY"))
        ' "#" is part of the keyword, so PRINT# (&H98) and INPUT# (&H84) have tokens of their own,
        ' apart from PRINT (&H99) and INPUT (&H85).
        m_cKeywords.Add(New cKeyWord("PRINT#", &H98US, "pR"))
        m_cKeywords.Add(New cKeyWord("print#", &H98US, "pR"))
        m_cKeywords.Add(New cKeyWord("pR", &H98US, "PRINT#"))
        ' "iN" stands for INPUT# here, so INSTR has to take the longer "inS" further down.
        m_cKeywords.Add(New cKeyWord("INPUT#", &H84US, "iN"))
        m_cKeywords.Add(New cKeyWord("input#", &H84US, "iN"))
        m_cKeywords.Add(New cKeyWord("iN", &H84US, "INPUT#"))

        m_cKeywords.Add(New cKeyWord("RIGHT$", &HC9US, "rI"))
        m_cKeywords.Add(New cKeyWord("right$", &HC9US, "rI"))
        m_cKeywords.Add(New cKeyWord("rI", &HC9US, "RIGHT$"))
        ' CIRCLE, GSHAPE and SSHAPE hold the adjacent tokens &HE2, &HE3 and &HE4. Their short
        ' forms "cI", "gS" and "sS" each differ from every other entry at the second letter.
        m_cKeywords.Add(New cKeyWord("CIRCLE", &HE2US, "cI"))
        m_cKeywords.Add(New cKeyWord("circle", &HE2US, "cI"))
        m_cKeywords.Add(New cKeyWord("cI", &HE2US, "CIRCLE"))
        m_cKeywords.Add(New cKeyWord("GSHAPE", &HE3US, "gS"))
        m_cKeywords.Add(New cKeyWord("gshape", &HE3US, "gS"))
        m_cKeywords.Add(New cKeyWord("gS", &HE3US, "GSHAPE"))
        m_cKeywords.Add(New cKeyWord("SSHAPE", &HE4US, "sS"))
        m_cKeywords.Add(New cKeyWord("sshape", &HE4US, "sS"))
        m_cKeywords.Add(New cKeyWord("sS", &HE4US, "SSHAPE"))


        ' RESUME and RESTORE share "res", so RESUME needs four letters ("resU") while RESTORE
        ' stops at "reS".
        m_cKeywords.Add(New cKeyWord("RESUME", &HD6US, "resU"))
        m_cKeywords.Add(New cKeyWord("resume", &HD6US, "resU"))
        m_cKeywords.Add(New cKeyWord("resU", &HD6US, "RESUME"))


        ' The "lo" group splits at the third letter: "loC" is LOCATE and "loO" is LOOP. The bare
        ' "lO" belongs to LOAD.
        m_cKeywords.Add(New cKeyWord("LOCATE", &HE6US, "loC"))
        m_cKeywords.Add(New cKeyWord("locate", &HE6US, "loC"))
        m_cKeywords.Add(New cKeyWord("loC", &HE6US, "LOCATE"))
        m_cKeywords.Add(New cKeyWord("SCNCLR", &HE8US, "sC"))
        m_cKeywords.Add(New cKeyWord("scnclr", &HE8US, "sC"))
        m_cKeywords.Add(New cKeyWord("sC", &HE8US, "SCNCLR"))
        ' HEADER and HELP share "he", giving "heA" and "heL". HEX$ keeps the two-letter "hE".
        m_cKeywords.Add(New cKeyWord("HEADER", &HF1US, "heA"))
        m_cKeywords.Add(New cKeyWord("header", &HF1US, "heA"))
        m_cKeywords.Add(New cKeyWord("heA", &HF1US, "HEADER"))

        m_cKeywords.Add(New cKeyWord("RENAME", &HF5US, "renA"))
        m_cKeywords.Add(New cKeyWord("rename", &HF5US, "renA"))
        m_cKeywords.Add(New cKeyWord("renA", &HF5US, "RENAME"))
        ' BACKUP and BOX are the only "b" keywords. Their short forms "bA" and "bO" differ at the
        ' second letter.
        m_cKeywords.Add(New cKeyWord("BACKUP", &HF6US, "bA"))
        m_cKeywords.Add(New cKeyWord("backup", &HF6US, "bA"))
        m_cKeywords.Add(New cKeyWord("bA", &HF6US, "BACKUP"))
        ' "deL" is DELETE because DEF already holds "dE".
        m_cKeywords.Add(New cKeyWord("DELETE", &HF7US, "deL"))
        m_cKeywords.Add(New cKeyWord("delete", &HF7US, "deL"))
        m_cKeywords.Add(New cKeyWord("deL", &HF7US, "DELETE"))

        ' GOSUB needs "goS" because "gO" is GOTO. The bare word GO is a separate keyword with
        ' token &HCB, added near the end of this method.
        m_cKeywords.Add(New cKeyWord("GOSUB", &H8DUS, "goS"))
        m_cKeywords.Add(New cKeyWord("gosub", &H8DUS, "goS"))
        m_cKeywords.Add(New cKeyWord("goS", &H8DUS, "GOSUB"))
        ' INPUT is registered without a short form, so only its two full spellings map to &H85.
        ' "iN" belongs to INPUT# above.
        m_cKeywords.Add(New cKeyWord("INPUT", &H85UI))
        m_cKeywords.Add(New cKeyWord("input", &H85UI))

        ' The short form of PRINT is the single character "?", not a letter pair. "?" and both
        ' spellings of PRINT all give &H99.
        m_cKeywords.Add(New cKeyWord("PRINT", &H99UI, "?"))
        m_cKeywords.Add(New cKeyWord("print", &H99UI, "?"))
        m_cKeywords.Add(New cKeyWord("?", &H99UI, "PRINT")) 'a bit tricky to treat "?" as command

        m_cKeywords.Add(New cKeyWord("CLOSE", &HA0US, "clO"))
        m_cKeywords.Add(New cKeyWord("close", &HA0US, "clO"))
        m_cKeywords.Add(New cKeyWord("clO", &HA0US, "CLOSE"))

        m_cKeywords.Add(New cKeyWord("LEFT$", &HC8US, "leF"))
        m_cKeywords.Add(New cKeyWord("left$", &HC8US, "leF"))
        m_cKeywords.Add(New cKeyWord("leF", &HC8US, "LEFT$"))
        ' TROFF, TRON and TRAP share "tr". TRAP keeps "tR", TRON takes "trO", and TROFF needs four
        ' letters ("troF") to differ from TRON.
        m_cKeywords.Add(New cKeyWord("TROFF", &HD9US, "troF"))
        m_cKeywords.Add(New cKeyWord("troff", &HD9US, "troF"))
        m_cKeywords.Add(New cKeyWord("troF", &HD9US, "TROFF"))

        ' "inS" keeps INSTR apart from INPUT#'s "iN". INT has no short form at all.
        m_cKeywords.Add(New cKeyWord("INSTR", &HD4US, "inS"))
        m_cKeywords.Add(New cKeyWord("instr", &HD4US, "inS"))
        m_cKeywords.Add(New cKeyWord("inS", &HD4US, "INSTR"))
        ' SOUND's "sO" is the only "s" short form whose second letter is O, so it stays at two
        ' letters. STOP's "stO" starts with "st" and does not collide.
        m_cKeywords.Add(New cKeyWord("SOUND", &HDAUS, "sO"))
        m_cKeywords.Add(New cKeyWord("sound", &HDAUS, "sO"))
        m_cKeywords.Add(New cKeyWord("sO", &HDAUS, "SOUND"))

        m_cKeywords.Add(New cKeyWord("PUDEF", &HDDUS, "pU"))
        m_cKeywords.Add(New cKeyWord("pudef", &HDDUS, "pU"))
        m_cKeywords.Add(New cKeyWord("pU", &HDDUS, "PUDEF"))
        'V3.5 kw
        m_cKeywords.Add(New cKeyWord("PAINT", &HDFUS, "pA"))
        m_cKeywords.Add(New cKeyWord("paint", &HDFUS, "pA"))
        m_cKeywords.Add(New cKeyWord("pA", &HDFUS, "PAINT"))

        m_cKeywords.Add(New cKeyWord("COLOR", &HE7US, "coL"))
        m_cKeywords.Add(New cKeyWord("color", &HE7US, "coL"))
        m_cKeywords.Add(New cKeyWord("coL", &HE7US, "COLOR"))

        m_cKeywords.Add(New cKeyWord("SCALE", &HE9US, "scA"))
        m_cKeywords.Add(New cKeyWord("scale", &HE9US, "scA"))
        m_cKeywords.Add(New cKeyWord("scA", &HE9US, "SCALE"))

        ' DSAVE and DLOAD take the adjacent tokens &HEF and &HF0, just after DIRECTORY (&HEE).
        ' Their short forms "dS" and "dL" do not clash with "dA", "dI", "dE" or "dR".
        m_cKeywords.Add(New cKeyWord("DSAVE", &HEFUS, "dS"))
        m_cKeywords.Add(New cKeyWord("dsave", &HEFUS, "dS"))
        m_cKeywords.Add(New cKeyWord("dS", &HEFUS, "DSAVE"))
        m_cKeywords.Add(New cKeyWord("DLOAD", &HF0US, "dL"))
        m_cKeywords.Add(New cKeyWord("dload", &HF0US, "dL"))
        m_cKeywords.Add(New cKeyWord("dL", &HF0US, "DLOAD"))
        ' USING becomes "usI" because USR already holds "uS".
        m_cKeywords.Add(New cKeyWord("USING", &HFBUS, "usI"))
        m_cKeywords.Add(New cKeyWord("using", &HFBUS, "usI"))
        m_cKeywords.Add(New cKeyWord("usI", &HFBUS, "USING"))

        ' UNTIL (&HFC) and WHILE (&HFD) hold the highest tokens that are always added. Only PI's
        ' &HFF lies above them, and it depends on a flag.
        m_cKeywords.Add(New cKeyWord("UNTIL", &HFCUS, "uN"))
        m_cKeywords.Add(New cKeyWord("until", &HFCUS, "uN"))
        m_cKeywords.Add(New cKeyWord("uN", &HFCUS, "UNTIL"))
        m_cKeywords.Add(New cKeyWord("WHILE", &HFDUS, "wH"))
        m_cKeywords.Add(New cKeyWord("while", &HFDUS, "wH"))
        m_cKeywords.Add(New cKeyWord("wH", &HFDUS, "WHILE"))


        ' From here the BASIC 2 command tokens between &H80 and &H9F are added. Their literals
        ' switch between US and UI, but every value still fits in one byte.
        m_cKeywords.Add(New cKeyWord("NEXT", &H82US, "nE"))
        m_cKeywords.Add(New cKeyWord("next", &H82US, "nE"))
        m_cKeywords.Add(New cKeyWord("nE", &H82US, "NEXT"))
        m_cKeywords.Add(New cKeyWord("DATA", &H83UI, "dA"))
        m_cKeywords.Add(New cKeyWord("data", &H83UI, "dA"))
        m_cKeywords.Add(New cKeyWord("dA", &H83UI, "DATA"))
        m_cKeywords.Add(New cKeyWord("READ", &H87UI, "rE"))
        m_cKeywords.Add(New cKeyWord("read", &H87UI, "rE"))
        m_cKeywords.Add(New cKeyWord("rE", &H87UI, "READ"))
        m_cKeywords.Add(New cKeyWord("GOTO", &H89UI, "gO"))
        m_cKeywords.Add(New cKeyWord("goto", &H89UI, "gO"))
        m_cKeywords.Add(New cKeyWord("gO", &H89UI, "GOTO"))
        ' The "st" keywords split at the third letter: "stO" for STOP, "stE" for STEP and "stR"
        ' for STR$.
        m_cKeywords.Add(New cKeyWord("STOP", &H90UI, "stO"))
        m_cKeywords.Add(New cKeyWord("stop", &H90UI, "stO"))
        m_cKeywords.Add(New cKeyWord("stO", &H90UI, "STOP"))
        m_cKeywords.Add(New cKeyWord("WAIT", &H92UI, "wA"))
        m_cKeywords.Add(New cKeyWord("wait", &H92UI, "wA"))
        m_cKeywords.Add(New cKeyWord("wA", &H92UI, "WAIT"))
        ' LOAD keeps "lO", which forces LOCATE and LOOP onto three letters.
        m_cKeywords.Add(New cKeyWord("LOAD", &H93UI, "lO"))
        m_cKeywords.Add(New cKeyWord("load", &H93UI, "lO"))
        m_cKeywords.Add(New cKeyWord("lO", &H93UI, "LOAD"))
        m_cKeywords.Add(New cKeyWord("SAVE", &H94UI, "sA"))
        m_cKeywords.Add(New cKeyWord("save", &H94UI, "sA"))
        m_cKeywords.Add(New cKeyWord("sA", &H94UI, "SAVE"))
        m_cKeywords.Add(New cKeyWord("POKE", &H97UI, "pO"))
        m_cKeywords.Add(New cKeyWord("poke", &H97UI, "pO"))
        m_cKeywords.Add(New cKeyWord("pO", &H97UI, "POKE"))
        m_cKeywords.Add(New cKeyWord("CONT", &H9AUI, "cO"))
        m_cKeywords.Add(New cKeyWord("cont", &H9AUI, "cO"))
        m_cKeywords.Add(New cKeyWord("cO", &H9AUI, "CONT"))
        ' "lI" is LIST, "lE" is LET and "leF" is LEFT$. LEFT$ takes the extra letter because "lE"
        ' is already taken.
        m_cKeywords.Add(New cKeyWord("LIST", &H9BUI, "lI"))
        m_cKeywords.Add(New cKeyWord("list", &H9BUI, "lI"))
        m_cKeywords.Add(New cKeyWord("lI", &H9BUI, "LIST"))
        m_cKeywords.Add(New cKeyWord("OPEN", &H9FUI, "oP"))
        m_cKeywords.Add(New cKeyWord("open", &H9FUI, "oP"))
        m_cKeywords.Add(New cKeyWord("oP", &H9FUI, "OPEN"))

        m_cKeywords.Add(New cKeyWord("STEP", &HA9UI, "stE"))
        m_cKeywords.Add(New cKeyWord("step", &HA9UI, "stE"))
        m_cKeywords.Add(New cKeyWord("stE", &HA9UI, "STEP"))
        ' THEN (&HA7) is added after STEP (&HA9). The list is grouped by keyword family, not
        ' sorted by token value.
        m_cKeywords.Add(New cKeyWord("THEN", &HA7UI, "tH"))
        m_cKeywords.Add(New cKeyWord("then", &HA7UI, "tH"))
        m_cKeywords.Add(New cKeyWord("tH", &HA7UI, "THEN"))

        m_cKeywords.Add(New cKeyWord("PEEK", &HC2UI, "pE"))
        m_cKeywords.Add(New cKeyWord("peek", &HC2UI, "pE"))
        m_cKeywords.Add(New cKeyWord("pE", &HC2UI, "PEEK"))
        ' The short form covers the "$" as well. "stR" stands for all of STR$, as do "cH", "mI",
        ' "rI", "leF" and "hE" for their $ keywords.
        m_cKeywords.Add(New cKeyWord("STR$", &HC4UI, "stR"))
        m_cKeywords.Add(New cKeyWord("str$", &HC4UI, "stR"))
        m_cKeywords.Add(New cKeyWord("stR", &HC4UI, "STR$"))
        m_cKeywords.Add(New cKeyWord("CHR$", &HC7UI, "cH"))
        m_cKeywords.Add(New cKeyWord("chr$", &HC7UI, "cH"))
        m_cKeywords.Add(New cKeyWord("cH", &HC7UI, "CHR$"))
        m_cKeywords.Add(New cKeyWord("MID$", &HCAUI, "mI"))
        m_cKeywords.Add(New cKeyWord("mid$", &HCAUI, "mI"))
        m_cKeywords.Add(New cKeyWord("mI", &HCAUI, "MID$"))

        ' The opening bracket belongs to SPC( and TAB(, so each takes a single token (&HA6, &HA3)
        ' with no separate "(" entry. The short forms "sP" and "tA" stand for the bracket too.
        m_cKeywords.Add(New cKeyWord("SPC(", &HA6UI, "sP"))
        m_cKeywords.Add(New cKeyWord("spc(", &HA6UI, "sP"))
        m_cKeywords.Add(New cKeyWord("sP", &HA6UI, "SPC("))
        m_cKeywords.Add(New cKeyWord("TAB(", &HA3UI, "tA"))
        m_cKeywords.Add(New cKeyWord("tab(", &HA3UI, "tA"))
        m_cKeywords.Add(New cKeyWord("tA", &HA3UI, "TAB("))

        'special cases
        m_cKeywords.Add(New cKeyWord("RCLR", &HCDUS, "rC"))
        m_cKeywords.Add(New cKeyWord("rclr", &HCDUS, "rC"))
        m_cKeywords.Add(New cKeyWord("rC", &HCDUS, "RCLR"))
        m_cKeywords.Add(New cKeyWord("RLUM", &HCEUS, "rL"))
        m_cKeywords.Add(New cKeyWord("rlum", &HCEUS, "rL"))
        m_cKeywords.Add(New cKeyWord("rL", &HCEUS, "RLUM"))
        m_cKeywords.Add(New cKeyWord("RDOT", &HD0US, "rD"))
        m_cKeywords.Add(New cKeyWord("rdot", &HD0US, "rD"))
        m_cKeywords.Add(New cKeyWord("rD", &HD0US, "RDOT"))
        m_cKeywords.Add(New cKeyWord("HEX$", &HD2US, "hE"))
        m_cKeywords.Add(New cKeyWord("hex$", &HD2US, "hE"))
        m_cKeywords.Add(New cKeyWord("hE", &HD2US, "HEX$"))
        ' ERR$ and ELSE share "e" with END ("eN") and EXP ("eX"). Each still stops at two letters
        ' because the second letters differ.
        m_cKeywords.Add(New cKeyWord("ERR$", &HD3US, "eR"))
        m_cKeywords.Add(New cKeyWord("err$", &HD3US, "eR"))
        m_cKeywords.Add(New cKeyWord("eR", &HD3US, "ERR$"))
        m_cKeywords.Add(New cKeyWord("ELSE", &HD5US, "eL"))
        m_cKeywords.Add(New cKeyWord("else", &HD5US, "eL"))
        m_cKeywords.Add(New cKeyWord("eL", &HD5US, "ELSE"))
        '-----
        m_cKeywords.Add(New cKeyWord("AUTO", &HDCUS, "aU"))
        m_cKeywords.Add(New cKeyWord("auto", &HDCUS, "aU"))
        m_cKeywords.Add(New cKeyWord("aU", &HDCUS, "AUTO"))
        ' "chA" is CHAR while "cH" is CHR$. The extra letter keeps the two short forms apart.
        m_cKeywords.Add(New cKeyWord("CHAR", &HE0US, "chA"))
        m_cKeywords.Add(New cKeyWord("char", &HE0US, "chA"))
        m_cKeywords.Add(New cKeyWord("chA", &HE0US, "CHAR"))

        '------
        m_cKeywords.Add(New cKeyWord("DRAW", &HE5US, "dR"))
        m_cKeywords.Add(New cKeyWord("draw", &HE5US, "dR"))
        m_cKeywords.Add(New cKeyWord("dR", &HE5US, "DRAW"))
        m_cKeywords.Add(New cKeyWord("HELP", &HEAUS, "heL"))
        m_cKeywords.Add(New cKeyWord("help", &HEAUS, "heL"))
        m_cKeywords.Add(New cKeyWord("heL", &HEAUS, "HELP"))

        m_cKeywords.Add(New cKeyWord("LOOP", &HECUS, "loO"))
        m_cKeywords.Add(New cKeyWord("loop", &HECUS, "loO"))
        m_cKeywords.Add(New cKeyWord("loO", &HECUS, "LOOP"))
        ' EXIT takes three letters ("exI") because EXP holds "eX".
        m_cKeywords.Add(New cKeyWord("EXIT", &HEDUS, "exI"))
        m_cKeywords.Add(New cKeyWord("exit", &HEDUS, "exI"))
        m_cKeywords.Add(New cKeyWord("exI", &HEDUS, "EXIT"))
        m_cKeywords.Add(New cKeyWord("COPY", &HF4US, "coP"))
        m_cKeywords.Add(New cKeyWord("copy", &HF4US, "coP"))
        m_cKeywords.Add(New cKeyWord("coP", &HF4US, "COPY"))

        m_cKeywords.Add(New cKeyWord("TRAP", &HD7US, "tR"))
        m_cKeywords.Add(New cKeyWord("trap", &HD7US, "tR"))
        m_cKeywords.Add(New cKeyWord("tR", &HD7US, "TRAP"))
        m_cKeywords.Add(New cKeyWord("TRON", &HD8US, "trO"))
        m_cKeywords.Add(New cKeyWord("tron", &HD8US, "trO"))
        m_cKeywords.Add(New cKeyWord("trO", &HD8US, "TRON"))
        'start of BASIC 2/3/4
        m_cKeywords.Add(New cKeyWord("END", &H80UI, "eN"))
        m_cKeywords.Add(New cKeyWord("end", &H80UI, "eN"))
        m_cKeywords.Add(New cKeyWord("eN", &H80UI, "end"))
        m_cKeywords.Add(New cKeyWord("FOR", &H81UI, "fO"))
        m_cKeywords.Add(New cKeyWord("for", &H81UI, "fO"))
        m_cKeywords.Add(New cKeyWord("fO", &H81UI, "for"))
        ' DIM keeps the two-letter "dI", so DIRECTORY had to take "diR".
        m_cKeywords.Add(New cKeyWord("DIM", &H86UI, "dI")) 'special case !
        m_cKeywords.Add(New cKeyWord("dim", &H86UI, "dI"))
        m_cKeywords.Add(New cKeyWord("dI", &H86UI, "dim"))
        m_cKeywords.Add(New cKeyWord("LET", &H88UI, "lE"))
        m_cKeywords.Add(New cKeyWord("let", &H88UI, "lE"))
        m_cKeywords.Add(New cKeyWord("lE", &H88UI, "let"))
        m_cKeywords.Add(New cKeyWord("RUN", &H8AUI, "rU"))
        m_cKeywords.Add(New cKeyWord("run", &H8AUI, "rU"))
        m_cKeywords.Add(New cKeyWord("rU", &H8AUI, "run"))
        ' Keywords with no short form name themselves as partner. REM, NEW, INT, POS, LOG, COS,
        ' TAN and LEN each pass their own spelling as the third argument.
        m_cKeywords.Add(New cKeyWord("REM", &H8FUI, "REM"))
        m_cKeywords.Add(New cKeyWord("rem", &H8FUI, "rem"))
        ' DEF's "dE" sits beside "dA" DATA, "dI" DIM, "dR" DRAW, "dS" DSAVE and "dL" DLOAD. All of
        ' them differ at the second letter.
        m_cKeywords.Add(New cKeyWord("DEF", &H96US, "dE"))
        m_cKeywords.Add(New cKeyWord("def", &H96US, "dE"))
        m_cKeywords.Add(New cKeyWord("dE", &H96US, "def"))
        ' CLR keeps "cL", which pushes CLOSE to "clO" and COLLECT to "colL".
        m_cKeywords.Add(New cKeyWord("CLR", &H9CUI, "cL"))
        m_cKeywords.Add(New cKeyWord("clr", &H9CUI, "cL"))
        m_cKeywords.Add(New cKeyWord("cL", &H9CUI, "clr"))
        m_cKeywords.Add(New cKeyWord("CMD", &H9DUI, "cM"))
        m_cKeywords.Add(New cKeyWord("cmd", &H9DUI, "cM"))
        m_cKeywords.Add(New cKeyWord("cM", &H9DUI, "cmd"))
        m_cKeywords.Add(New cKeyWord("SYS", &H9EUI, "sY"))
        m_cKeywords.Add(New cKeyWord("sys", &H9EUI, "sY"))
        m_cKeywords.Add(New cKeyWord("sY", &H9EUI, "sys"))
        ' GET, GOTO, GRAPHIC and GSHAPE share the first letter "g". Their short forms "gE", "gO",
        ' "gR" and "gS" differ at the second.
        m_cKeywords.Add(New cKeyWord("GET", &HA1UI, "gE"))
        m_cKeywords.Add(New cKeyWord("get", &HA1UI, "gE"))
        m_cKeywords.Add(New cKeyWord("gE", &HA1UI, "get"))
        m_cKeywords.Add(New cKeyWord("NEW", &HA2UI, "NEW"))
        m_cKeywords.Add(New cKeyWord("new", &HA2UI, "new"))

        ' NOT's "nO" and NEXT's "nE" are the only "n" short forms. NEW has no short form.
        m_cKeywords.Add(New cKeyWord("NOT", &HA8UI, "nO"))
        m_cKeywords.Add(New cKeyWord("not", &HA8UI, "nO"))
        m_cKeywords.Add(New cKeyWord("nO", &HA8UI, "not"))
        m_cKeywords.Add(New cKeyWord("AND", &HAFUI, "aN"))
        m_cKeywords.Add(New cKeyWord("and", &HAFUI, "aN"))
        m_cKeywords.Add(New cKeyWord("aN", &HAFUI, "and"))
        ' The "s" functions differ at their second letter: "sG" SGN, "sI" SIN, "sQ" SQR and "sY"
        ' SYS. They also stay apart from "sA", "sC", "sO", "sP" and "sS".
        m_cKeywords.Add(New cKeyWord("SGN", &HB4UI, "sG"))
        m_cKeywords.Add(New cKeyWord("sgn", &HB4UI, "sG"))
        m_cKeywords.Add(New cKeyWord("sG", &HB4UI, "sgn"))
        m_cKeywords.Add(New cKeyWord("INT", &HB5UI, "INT"))
        m_cKeywords.Add(New cKeyWord("int", &HB5UI, "int"))
        m_cKeywords.Add(New cKeyWord("ABS", &HB6UI, "aB"))
        m_cKeywords.Add(New cKeyWord("abs", &HB6UI, "aB"))
        m_cKeywords.Add(New cKeyWord("aB", &HB6UI, "abs"))
        m_cKeywords.Add(New cKeyWord("USR", &HB7UI, "uS"))
        m_cKeywords.Add(New cKeyWord("usr", &HB7UI, "uS"))
        m_cKeywords.Add(New cKeyWord("uS", &HB7UI, "usr"))
        ' The numeric functions take consecutive tokens from &HB4 (SGN) to &HC1 (ATN). &HC2 to
        ' &HC6 then follow for PEEK, LEN, STR$, VAL and ASC.
        m_cKeywords.Add(New cKeyWord("FRE", &HB8UI, "fR"))
        m_cKeywords.Add(New cKeyWord("fre", &HB8UI, "fR"))
        m_cKeywords.Add(New cKeyWord("fR", &HB8UI, "fre"))
        m_cKeywords.Add(New cKeyWord("POS", &HB9UI, "POS"))
        m_cKeywords.Add(New cKeyWord("pos", &HB9UI, "pos"))
        m_cKeywords.Add(New cKeyWord("SQR", &HBAUI, "sQ"))
        m_cKeywords.Add(New cKeyWord("sqr", &HBAUI, "sQ"))
        m_cKeywords.Add(New cKeyWord("sQ", &HBAUI, "sqr"))
        m_cKeywords.Add(New cKeyWord("RND", &HBBUI, "rN"))
        m_cKeywords.Add(New cKeyWord("rnd", &HBBUI, "rN"))
        m_cKeywords.Add(New cKeyWord("rN", &HBBUI, "rnd"))
        m_cKeywords.Add(New cKeyWord("LOG", &HBCUI, "LOG"))
        m_cKeywords.Add(New cKeyWord("log", &HBCUI, "log"))
        m_cKeywords.Add(New cKeyWord("EXP", &HBDUI, "eX"))
        m_cKeywords.Add(New cKeyWord("exp", &HBDUI, "eX"))
        m_cKeywords.Add(New cKeyWord("eX", &HBDUI, "exp"))
        m_cKeywords.Add(New cKeyWord("COS", &HBEUI, "COS"))
        m_cKeywords.Add(New cKeyWord("cos", &HBEUI, "cos"))
        m_cKeywords.Add(New cKeyWord("SIN", &HBFUI, "sI"))
        m_cKeywords.Add(New cKeyWord("sin", &HBFUI, "sI"))
        m_cKeywords.Add(New cKeyWord("sI", &HBFUI, "sin"))
        m_cKeywords.Add(New cKeyWord("TAN", &HC0UI, "TAN"))
        m_cKeywords.Add(New cKeyWord("tan", &HC0UI, "tan"))
        m_cKeywords.Add(New cKeyWord("ATN", &HC1UI, "aT"))
        m_cKeywords.Add(New cKeyWord("atn", &HC1UI, "aT"))
        m_cKeywords.Add(New cKeyWord("aT", &HC1UI, "atn"))
        m_cKeywords.Add(New cKeyWord("LEN", &HC3UI, "LEN"))
        m_cKeywords.Add(New cKeyWord("len", &HC3UI, "len"))
        m_cKeywords.Add(New cKeyWord("VAL", &HC5UI, "vA"))
        m_cKeywords.Add(New cKeyWord("val", &HC5UI, "vA"))
        m_cKeywords.Add(New cKeyWord("vA", &HC5UI, "val"))
        m_cKeywords.Add(New cKeyWord("ASC", &HC6UI, "aS"))
        m_cKeywords.Add(New cKeyWord("asc", &HC6UI, "aS"))
        m_cKeywords.Add(New cKeyWord("aS", &HC6UI, "asc"))

        'special cases
        m_cKeywords.Add(New cKeyWord("RGR", &HCCUS, "rG"))
        m_cKeywords.Add(New cKeyWord("rgr", &HCCUS, "rG"))
        m_cKeywords.Add(New cKeyWord("rG", &HCCUS, "RGR"))
        m_cKeywords.Add(New cKeyWord("JOY", &HCFUS, "jO"))
        m_cKeywords.Add(New cKeyWord("joy", &HCFUS, "jO"))
        m_cKeywords.Add(New cKeyWord("jO", &HCFUS, "JOY"))
        ' DEC, like INPUT, is added with no partner spelling at all.
        m_cKeywords.Add(New cKeyWord("DEC", &HD1UI))
        m_cKeywords.Add(New cKeyWord("dec", &HD1UI))
        m_cKeywords.Add(New cKeyWord("VOL", &HDBUS, "vO"))
        m_cKeywords.Add(New cKeyWord("vol", &HDBUS, "vO"))
        m_cKeywords.Add(New cKeyWord("vO", &HDBUS, "VOL"))

        'new commands in V3.5

        m_cKeywords.Add(New cKeyWord("BOX", &HE1US, "bO"))
        m_cKeywords.Add(New cKeyWord("box", &HE1US, "bO"))
        m_cKeywords.Add(New cKeyWord("bO", &HE1US, "BOX"))
        m_cKeywords.Add(New cKeyWord("KEY", &HF9US, "kE"))
        m_cKeywords.Add(New cKeyWord("key", &HF9US, "kE"))
        m_cKeywords.Add(New cKeyWord("kE", &HF9US, "KEY"))

        'extra commands
        m_cKeywords.Add(New cKeyWord("GO", &HCBUI, "GO"))
        m_cKeywords.Add(New cKeyWord("IF", &H8BUI, "IF"))
        m_cKeywords.Add(New cKeyWord("TO", &HA4UI, "TO"))
        m_cKeywords.Add(New cKeyWord("ON", &H91UI, "ON"))
        m_cKeywords.Add(New cKeyWord("FN", &HA5UI, "FN"))
        m_cKeywords.Add(New cKeyWord("OR", &HB0UI, "OR"))
        m_cKeywords.Add(New cKeyWord("DO", &HEBUI, "DO"))
        m_cKeywords.Add(New cKeyWord("go", &HCBUI, "go"))
        m_cKeywords.Add(New cKeyWord("if", &H8BUI, "if"))
        m_cKeywords.Add(New cKeyWord("to", &HA4UI, "to"))
        m_cKeywords.Add(New cKeyWord("on", &H91UI, "on"))
        m_cKeywords.Add(New cKeyWord("fn", &HA5UI, "fn"))
        m_cKeywords.Add(New cKeyWord("or", &HB0UI, "or"))
        m_cKeywords.Add(New cKeyWord("do", &HEBUI, "do"))

        ' Operators are keywords too. Each character has its own token from &HAA to &HB3 and names
        ' itself as partner, so it is matched like any other keyword rather than kept as a plain
        ' character.
        m_cKeywords.Add(New cKeyWord("+", &HAAUI, "+"))
        m_cKeywords.Add(New cKeyWord("-", &HABUI, "-"))
        m_cKeywords.Add(New cKeyWord("*", &HACUI, "*"))
        m_cKeywords.Add(New cKeyWord("/", &HADUI, "/"))
        m_cKeywords.Add(New cKeyWord("^", &HAEUI, "^"))
        m_cKeywords.Add(New cKeyWord(">", &HB1UI, ">"))
        ' The equals sign is in the list with token &HB2. A lookup over this list would therefore
        ' turn "=" into a token, both in comparisons and in assignments.
        m_cKeywords.Add(New cKeyWord("=", &HB2UI, "="))
        m_cKeywords.Add(New cKeyWord("<", &HB3UI, "<"))

        'special case, depending on read chars
        If m_bPIAsKeyword Then
            ' With PI, every value from &H80 to &HFD belongs to exactly one keyword, and &HFF
            ' belongs to PI. &HFE is the one value in the range that this method never adds.
            m_cKeywords.Add(New cKeyWord("PI", &HFFUS, "PI"))
            m_cKeywords.Add(New cKeyWord("pi", &HFFUS, "pi"))
        End If

    End Sub

#End Region


End Class
