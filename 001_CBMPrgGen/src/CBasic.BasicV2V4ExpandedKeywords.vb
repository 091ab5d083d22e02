' Fills the shared m_cExpandedKeywords list with pairs of a keyword spelling and its
' CBasic.enumTokens value, in one of two dialect sets. LoadBasicV4ExpandedKeywords adds every word
' of the V2 set plus fifteen more, such as DIRECTORY, DOPEN and COPY, first in uppercase and then
' again in lowercase. LoadBasicV2ExpandedKeywords adds only the uppercase V2 set. Both methods
' append and never clear, so the list keeps whatever it held before and its order is exactly the
' order of the Add calls. The optional PI entry depends on m_bPIAsKeyword, which must already be
' set when either method runs.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Public Class CBasic


#Region "Other Commands"

#Region "Loading of Keywords"


    ''' <summary>
    ''' Builds the larger table: every keyword of the V2 table plus the fifteen extra words
    ''' (DIRECTORY through COPY), first in uppercase and then again in lowercase. Nothing is removed
    ''' first, so calling this after LoadBasicV2ExpandedKeywords, or calling it twice, leaves both
    ''' sets of entries in the list. A caller that wants only this table has to empty
    ''' m_cExpandedKeywords beforehand.
    ''' </summary>
    Public Sub LoadBasicV4ExpandedKeywords()
        ' Entries are appended from the longest spelling down to the shortest, from nine letters
        ' here to the single '=' at the end, apart from the optional PI. A scan that walks the
        ' list in order and stops at the first spelling the source text starts with therefore
        ' meets a longer word before any shorter word that is its prefix.
        m_cExpandedKeywords.Add(New cKeyWord("DIRECTORY", CBasic.enumTokens.Token_Directory))
        m_cExpandedKeywords.Add(New cKeyWord("RESTORE", CBasic.enumTokens.Token_Restore))
        m_cExpandedKeywords.Add(New cKeyWord("CATALOG", CBasic.enumTokens.Token_Catalog))
        m_cExpandedKeywords.Add(New cKeyWord("COLLECT", CBasic.enumTokens.Token_Collect))
        m_cExpandedKeywords.Add(New cKeyWord("SCRATCH", CBasic.enumTokens.Token_Scratch))
        m_cExpandedKeywords.Add(New cKeyWord("CONCAT", CBasic.enumTokens.Token_Concat))
        m_cExpandedKeywords.Add(New cKeyWord("DCLOSE", CBasic.enumTokens.Token_Dclose))
        m_cExpandedKeywords.Add(New cKeyWord("RECORD", CBasic.enumTokens.Token_Record))
        m_cExpandedKeywords.Add(New cKeyWord("RENAME", CBasic.enumTokens.Token_Rename))
        m_cExpandedKeywords.Add(New cKeyWord("APPEND", CBasic.enumTokens.Token_Append))
        m_cExpandedKeywords.Add(New cKeyWord("BACKUP", CBasic.enumTokens.Token_Backup))
        m_cExpandedKeywords.Add(New cKeyWord("HEADER", CBasic.enumTokens.Token_Header))
        m_cExpandedKeywords.Add(New cKeyWord("RETURN", CBasic.enumTokens.Token_Return))
        m_cExpandedKeywords.Add(New cKeyWord("VERIFY", CBasic.enumTokens.Token_Verify))
        ' PRINT# and INPUT# sit ahead of PRINT and INPUT because each plain word is a prefix of
        ' its '#' form. With the order reversed, an in-order first-match scan of 'PRINT#1' would
        ' stop at PRINT and leave '#1' unmatched.
        m_cExpandedKeywords.Add(New cKeyWord("PRINT#", CBasic.enumTokens.Token_Print_Hashtag))
        m_cExpandedKeywords.Add(New cKeyWord("INPUT#", CBasic.enumTokens.Token_Input_Hashtag))
        m_cExpandedKeywords.Add(New cKeyWord("RIGHT$", CBasic.enumTokens.Token_Right_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("GOSUB", CBasic.enumTokens.Token_Gosub))
        m_cExpandedKeywords.Add(New cKeyWord("INPUT", CBasic.enumTokens.Token_Input))
        m_cExpandedKeywords.Add(New cKeyWord("PRINT", CBasic.enumTokens.Token_Print))
        m_cExpandedKeywords.Add(New cKeyWord("CLOSE", CBasic.enumTokens.Token_Close))
        m_cExpandedKeywords.Add(New cKeyWord("LEFT$", CBasic.enumTokens.Token_Left_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("DLOAD", CBasic.enumTokens.Token_Dload))
        m_cExpandedKeywords.Add(New cKeyWord("DOPEN", CBasic.enumTokens.Token_Dopen))
        m_cExpandedKeywords.Add(New cKeyWord("DSAVE", CBasic.enumTokens.Token_Dsave))
        m_cExpandedKeywords.Add(New cKeyWord("COPY", CBasic.enumTokens.Token_Copy))

        m_cExpandedKeywords.Add(New cKeyWord("NEXT", CBasic.enumTokens.Token_Next))
        m_cExpandedKeywords.Add(New cKeyWord("DATA", CBasic.enumTokens.Token_Data))
        m_cExpandedKeywords.Add(New cKeyWord("READ", CBasic.enumTokens.Token_Read))
        m_cExpandedKeywords.Add(New cKeyWord("GOTO", CBasic.enumTokens.Token_GoTo))

        m_cExpandedKeywords.Add(New cKeyWord("STOP", CBasic.enumTokens.Token_Stop))
        m_cExpandedKeywords.Add(New cKeyWord("WAIT", CBasic.enumTokens.Token_Wait))
        m_cExpandedKeywords.Add(New cKeyWord("LOAD", CBasic.enumTokens.Token_Load))
        m_cExpandedKeywords.Add(New cKeyWord("SAVE", CBasic.enumTokens.Token_Save))

        m_cExpandedKeywords.Add(New cKeyWord("POKE", CBasic.enumTokens.Token_Poke))
        m_cExpandedKeywords.Add(New cKeyWord("CONT", CBasic.enumTokens.Token_Cont))

        m_cExpandedKeywords.Add(New cKeyWord("LIST", CBasic.enumTokens.Token_List))

        m_cExpandedKeywords.Add(New cKeyWord("OPEN", CBasic.enumTokens.Token_Open))

        m_cExpandedKeywords.Add(New cKeyWord("STEP", CBasic.enumTokens.Token_Step))

        m_cExpandedKeywords.Add(New cKeyWord("THEN", CBasic.enumTokens.Token_Then))

        m_cExpandedKeywords.Add(New cKeyWord("PEEK", CBasic.enumTokens.Token_Peek))
        m_cExpandedKeywords.Add(New cKeyWord("STR$", CBasic.enumTokens.Token_Str_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("CHR$", CBasic.enumTokens.Token_Chr_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("MID$", CBasic.enumTokens.Token_Mid_Dollar))

        ' SPC( and TAB( carry the opening parenthesis in their spelling, so only text reading
        ' 'SPC(' with no space between word and parenthesis equals this entry. The parenthesis
        ' counts toward the four characters that place them among the four-letter words.
        m_cExpandedKeywords.Add(New cKeyWord("SPC(", CBasic.enumTokens.Token_Spc))
        m_cExpandedKeywords.Add(New cKeyWord("TAB(", CBasic.enumTokens.Token_Tab))

        ' Three-letter words follow. None of them is a prefix of any longer entry above; for
        ' example, INT and INPUT differ at the third letter, and LET and LEFT$ also differ at the
        ' third letter. Their order among themselves therefore does not matter.
        m_cExpandedKeywords.Add(New cKeyWord("END", CBasic.enumTokens.Token_End))
        m_cExpandedKeywords.Add(New cKeyWord("FOR", CBasic.enumTokens.Token_For))
        m_cExpandedKeywords.Add(New cKeyWord("DIM", CBasic.enumTokens.Token_Dim))
        m_cExpandedKeywords.Add(New cKeyWord("LET", CBasic.enumTokens.Token_Let))
        m_cExpandedKeywords.Add(New cKeyWord("RUN", CBasic.enumTokens.Token_Run))
        m_cExpandedKeywords.Add(New cKeyWord("REM", CBasic.enumTokens.Token_Rem))
        m_cExpandedKeywords.Add(New cKeyWord("DEF", CBasic.enumTokens.Token_Def))
        m_cExpandedKeywords.Add(New cKeyWord("CLR", CBasic.enumTokens.Token_Clr))
        m_cExpandedKeywords.Add(New cKeyWord("CMD", CBasic.enumTokens.Token_Cmd))
        m_cExpandedKeywords.Add(New cKeyWord("SYS", CBasic.enumTokens.Token_Sys))
        m_cExpandedKeywords.Add(New cKeyWord("GET", CBasic.enumTokens.Token_Get))
        m_cExpandedKeywords.Add(New cKeyWord("NEW", CBasic.enumTokens.Token_New))
        m_cExpandedKeywords.Add(New cKeyWord("NOT", CBasic.enumTokens.Token_Not))
        m_cExpandedKeywords.Add(New cKeyWord("AND", CBasic.enumTokens.Token_And))
        m_cExpandedKeywords.Add(New cKeyWord("SGN", CBasic.enumTokens.Token_Sgn))
        m_cExpandedKeywords.Add(New cKeyWord("INT", CBasic.enumTokens.Token_Int))
        m_cExpandedKeywords.Add(New cKeyWord("ABS", CBasic.enumTokens.Token_Abs))
        m_cExpandedKeywords.Add(New cKeyWord("USR", CBasic.enumTokens.Token_Usr))
        m_cExpandedKeywords.Add(New cKeyWord("FRE", CBasic.enumTokens.Token_Fre))
        m_cExpandedKeywords.Add(New cKeyWord("POS", CBasic.enumTokens.Token_Pos))
        m_cExpandedKeywords.Add(New cKeyWord("SQR", CBasic.enumTokens.Token_Sqr))
        m_cExpandedKeywords.Add(New cKeyWord("RND", CBasic.enumTokens.Token_Rnd))
        m_cExpandedKeywords.Add(New cKeyWord("LOG", CBasic.enumTokens.Token_Log))
        m_cExpandedKeywords.Add(New cKeyWord("EXP", CBasic.enumTokens.Token_Exp))
        m_cExpandedKeywords.Add(New cKeyWord("COS", CBasic.enumTokens.Token_Cos))
        m_cExpandedKeywords.Add(New cKeyWord("SIN", CBasic.enumTokens.Token_Sin))
        m_cExpandedKeywords.Add(New cKeyWord("TAN", CBasic.enumTokens.Token_Tan))
        m_cExpandedKeywords.Add(New cKeyWord("ATN", CBasic.enumTokens.Token_Atn))
        m_cExpandedKeywords.Add(New cKeyWord("LEN", CBasic.enumTokens.Token_Len))
        m_cExpandedKeywords.Add(New cKeyWord("VAL", CBasic.enumTokens.Token_Val))
        m_cExpandedKeywords.Add(New cKeyWord("ASC", CBasic.enumTokens.Token_Asc))
        ' GO is a prefix of both GOTO and GOSUB, which were added earlier for that reason. GO and
        ' TO also stand as separate entries, each with its own token.
        m_cExpandedKeywords.Add(New cKeyWord("GO", CBasic.enumTokens.Token_Go))
        m_cExpandedKeywords.Add(New cKeyWord("IF", CBasic.enumTokens.Token_If))
        m_cExpandedKeywords.Add(New cKeyWord("TO", CBasic.enumTokens.Token_To))
        m_cExpandedKeywords.Add(New cKeyWord("ON", CBasic.enumTokens.Token_On))
        m_cExpandedKeywords.Add(New cKeyWord("FN", CBasic.enumTokens.Token_Fn))
        m_cExpandedKeywords.Add(New cKeyWord("OR", CBasic.enumTokens.Token_Or))
        ' '=' is the only entry made of a symbol rather than letters. It has no case, so the
        ' lowercase block below adds the identical pair again.
        m_cExpandedKeywords.Add(New cKeyWord("=", CBasic.enumTokens.Token_Equalsign))
        ' m_bPIAsKeyword is read only when this method runs. PI is added only if the flag is True,
        ' and changing the flag afterwards does not alter a list that has already been built. It
        ' comes after '=', which breaks the longest-first order, but no other entry is a prefix of
        ' PI and PI is a prefix of none of them.
        If m_bPIAsKeyword = True Then
            m_cExpandedKeywords.Add(New cKeyWord("PI", CBasic.enumTokens.Token_PI))
        End If


        ' The same spellings again in lowercase, mapped to the same tokens, so a case-sensitive
        ' lookup turns 'print' and 'PRINT' into one token. Because this block follows the whole
        ' uppercase block, the longest-first order restarts here. Prefix pairs still keep the
        ' right order within each case, and an uppercase spelling can never be a prefix of a
        ' lowercase word.
        m_cExpandedKeywords.Add(New cKeyWord("directory", CBasic.enumTokens.Token_Directory))
        m_cExpandedKeywords.Add(New cKeyWord("restore", CBasic.enumTokens.Token_Restore))
        m_cExpandedKeywords.Add(New cKeyWord("catalog", CBasic.enumTokens.Token_Catalog))
        m_cExpandedKeywords.Add(New cKeyWord("collect", CBasic.enumTokens.Token_Collect))
        m_cExpandedKeywords.Add(New cKeyWord("scratch", CBasic.enumTokens.Token_Scratch))
        m_cExpandedKeywords.Add(New cKeyWord("concat", CBasic.enumTokens.Token_Concat))
        m_cExpandedKeywords.Add(New cKeyWord("dclose", CBasic.enumTokens.Token_Dclose))
        m_cExpandedKeywords.Add(New cKeyWord("record", CBasic.enumTokens.Token_Record))
        m_cExpandedKeywords.Add(New cKeyWord("rename", CBasic.enumTokens.Token_Rename))
        m_cExpandedKeywords.Add(New cKeyWord("append", CBasic.enumTokens.Token_Append))
        m_cExpandedKeywords.Add(New cKeyWord("backup", CBasic.enumTokens.Token_Backup))
        m_cExpandedKeywords.Add(New cKeyWord("header", CBasic.enumTokens.Token_Header))
        m_cExpandedKeywords.Add(New cKeyWord("return", CBasic.enumTokens.Token_Return))
        m_cExpandedKeywords.Add(New cKeyWord("verify", CBasic.enumTokens.Token_Verify))
        ' print# and input# again precede print and input, for the same prefix reason as their
        ' uppercase forms.
        m_cExpandedKeywords.Add(New cKeyWord("print#", CBasic.enumTokens.Token_Print_Hashtag))
        m_cExpandedKeywords.Add(New cKeyWord("input#", CBasic.enumTokens.Token_Input_Hashtag))
        m_cExpandedKeywords.Add(New cKeyWord("right$", CBasic.enumTokens.Token_Right_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("gosub", CBasic.enumTokens.Token_Gosub))
        m_cExpandedKeywords.Add(New cKeyWord("input", CBasic.enumTokens.Token_Input))
        m_cExpandedKeywords.Add(New cKeyWord("print", CBasic.enumTokens.Token_Print))
        m_cExpandedKeywords.Add(New cKeyWord("close", CBasic.enumTokens.Token_Close))
        m_cExpandedKeywords.Add(New cKeyWord("left$", CBasic.enumTokens.Token_Left_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("dload", CBasic.enumTokens.Token_Dload))
        m_cExpandedKeywords.Add(New cKeyWord("dopen", CBasic.enumTokens.Token_Dopen))
        m_cExpandedKeywords.Add(New cKeyWord("dsave", CBasic.enumTokens.Token_Dsave))
        m_cExpandedKeywords.Add(New cKeyWord("copy", CBasic.enumTokens.Token_Copy))

        m_cExpandedKeywords.Add(New cKeyWord("next", CBasic.enumTokens.Token_Next))
        m_cExpandedKeywords.Add(New cKeyWord("data", CBasic.enumTokens.Token_Data))
        m_cExpandedKeywords.Add(New cKeyWord("read", CBasic.enumTokens.Token_Read))
        m_cExpandedKeywords.Add(New cKeyWord("goto", CBasic.enumTokens.Token_GoTo))

        m_cExpandedKeywords.Add(New cKeyWord("stop", CBasic.enumTokens.Token_Stop))
        m_cExpandedKeywords.Add(New cKeyWord("wait", CBasic.enumTokens.Token_Wait))
        m_cExpandedKeywords.Add(New cKeyWord("load", CBasic.enumTokens.Token_Load))
        m_cExpandedKeywords.Add(New cKeyWord("save", CBasic.enumTokens.Token_Save))

        m_cExpandedKeywords.Add(New cKeyWord("poke", CBasic.enumTokens.Token_Poke))
        m_cExpandedKeywords.Add(New cKeyWord("cont", CBasic.enumTokens.Token_Cont))

        m_cExpandedKeywords.Add(New cKeyWord("list", CBasic.enumTokens.Token_List))

        m_cExpandedKeywords.Add(New cKeyWord("open", CBasic.enumTokens.Token_Open))

        m_cExpandedKeywords.Add(New cKeyWord("step", CBasic.enumTokens.Token_Step))

        m_cExpandedKeywords.Add(New cKeyWord("then", CBasic.enumTokens.Token_Then))

        m_cExpandedKeywords.Add(New cKeyWord("peek", CBasic.enumTokens.Token_Peek))
        m_cExpandedKeywords.Add(New cKeyWord("str$", CBasic.enumTokens.Token_Str_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("chr$", CBasic.enumTokens.Token_Chr_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("mid$", CBasic.enumTokens.Token_Mid_Dollar))

        ' The lowercase forms keep the '(' as part of the spelling, so 'spc(' and 'tab(' still
        ' give Token_Spc and Token_Tab.
        m_cExpandedKeywords.Add(New cKeyWord("spc(", CBasic.enumTokens.Token_Spc))
        m_cExpandedKeywords.Add(New cKeyWord("tab(", CBasic.enumTokens.Token_Tab))

        m_cExpandedKeywords.Add(New cKeyWord("end", CBasic.enumTokens.Token_End))
        m_cExpandedKeywords.Add(New cKeyWord("for", CBasic.enumTokens.Token_For))
        m_cExpandedKeywords.Add(New cKeyWord("dim", CBasic.enumTokens.Token_Dim))
        m_cExpandedKeywords.Add(New cKeyWord("let", CBasic.enumTokens.Token_Let))
        m_cExpandedKeywords.Add(New cKeyWord("run", CBasic.enumTokens.Token_Run))
        m_cExpandedKeywords.Add(New cKeyWord("rem", CBasic.enumTokens.Token_Rem))
        m_cExpandedKeywords.Add(New cKeyWord("def", CBasic.enumTokens.Token_Def))
        m_cExpandedKeywords.Add(New cKeyWord("clr", CBasic.enumTokens.Token_Clr))
        m_cExpandedKeywords.Add(New cKeyWord("cmd", CBasic.enumTokens.Token_Cmd))
        m_cExpandedKeywords.Add(New cKeyWord("sys", CBasic.enumTokens.Token_Sys))
        m_cExpandedKeywords.Add(New cKeyWord("get", CBasic.enumTokens.Token_Get))
        m_cExpandedKeywords.Add(New cKeyWord("new", CBasic.enumTokens.Token_New))
        m_cExpandedKeywords.Add(New cKeyWord("not", CBasic.enumTokens.Token_Not))
        m_cExpandedKeywords.Add(New cKeyWord("and", CBasic.enumTokens.Token_And))
        m_cExpandedKeywords.Add(New cKeyWord("sgn", CBasic.enumTokens.Token_Sgn))
        m_cExpandedKeywords.Add(New cKeyWord("int", CBasic.enumTokens.Token_Int))
        m_cExpandedKeywords.Add(New cKeyWord("abs", CBasic.enumTokens.Token_Abs))
        m_cExpandedKeywords.Add(New cKeyWord("usr", CBasic.enumTokens.Token_Usr))
        m_cExpandedKeywords.Add(New cKeyWord("fre", CBasic.enumTokens.Token_Fre))
        m_cExpandedKeywords.Add(New cKeyWord("pos", CBasic.enumTokens.Token_Pos))
        m_cExpandedKeywords.Add(New cKeyWord("sqr", CBasic.enumTokens.Token_Sqr))
        m_cExpandedKeywords.Add(New cKeyWord("rnd", CBasic.enumTokens.Token_Rnd))
        m_cExpandedKeywords.Add(New cKeyWord("log", CBasic.enumTokens.Token_Log))
        m_cExpandedKeywords.Add(New cKeyWord("exp", CBasic.enumTokens.Token_Exp))
        m_cExpandedKeywords.Add(New cKeyWord("cos", CBasic.enumTokens.Token_Cos))
        m_cExpandedKeywords.Add(New cKeyWord("sin", CBasic.enumTokens.Token_Sin))
        m_cExpandedKeywords.Add(New cKeyWord("tan", CBasic.enumTokens.Token_Tan))
        m_cExpandedKeywords.Add(New cKeyWord("atn", CBasic.enumTokens.Token_Atn))
        m_cExpandedKeywords.Add(New cKeyWord("len", CBasic.enumTokens.Token_Len))
        m_cExpandedKeywords.Add(New cKeyWord("val", CBasic.enumTokens.Token_Val))
        m_cExpandedKeywords.Add(New cKeyWord("asc", CBasic.enumTokens.Token_Asc))
        ' go comes after goto and gosub, which were added further up in this block and which it
        ' prefixes.
        m_cExpandedKeywords.Add(New cKeyWord("go", CBasic.enumTokens.Token_Go))
        m_cExpandedKeywords.Add(New cKeyWord("if", CBasic.enumTokens.Token_If))
        m_cExpandedKeywords.Add(New cKeyWord("to", CBasic.enumTokens.Token_To))
        m_cExpandedKeywords.Add(New cKeyWord("on", CBasic.enumTokens.Token_On))
        m_cExpandedKeywords.Add(New cKeyWord("fn", CBasic.enumTokens.Token_Fn))
        m_cExpandedKeywords.Add(New cKeyWord("or", CBasic.enumTokens.Token_Or))
        ' Repeats the '=' pair from the uppercase block unchanged. Both entries carry
        ' Token_Equalsign, so whichever one a lookup reaches first yields the same token.
        m_cExpandedKeywords.Add(New cKeyWord("=", CBasic.enumTokens.Token_Equalsign))
        ' The lowercase pi passes the same m_bPIAsKeyword test as the uppercase PI, so both
        ' spellings are present together or both are absent.
        If m_bPIAsKeyword = True Then
            m_cExpandedKeywords.Add(New cKeyWord("pi", CBasic.enumTokens.Token_PI))
        End If

    End Sub

    ''' <summary>
    ''' Builds the smaller table: the V4 keywords without the fifteen extra words, in uppercase only
    ''' and with no lowercase block. Under a case-sensitive lookup, a lowercase 'print' finds no
    ''' entry here. Like the V4 loader it only appends, so the list must be emptied first if this
    ''' table alone is wanted.
    ''' </summary>
    Public Sub LoadBasicV2ExpandedKeywords()
        ' Starts at seven letters with RESTORE, since DIRECTORY and the other extra seven-letter
        ' words are V4-only. The remaining entries keep the same longest-first order and the same
        ' relative sequence as the V4 uppercase block.
        m_cExpandedKeywords.Add(New cKeyWord("RESTORE", CBasic.enumTokens.Token_Restore))
        m_cExpandedKeywords.Add(New cKeyWord("RETURN", CBasic.enumTokens.Token_Return))
        m_cExpandedKeywords.Add(New cKeyWord("VERIFY", CBasic.enumTokens.Token_Verify))
        ' PRINT# and INPUT# come before PRINT and INPUT for the prefix reason given in the V4
        ' table. For example, 'INPUT#2' meets the six-character INPUT# before the five-character
        ' INPUT.
        m_cExpandedKeywords.Add(New cKeyWord("PRINT#", CBasic.enumTokens.Token_Print_Hashtag))
        m_cExpandedKeywords.Add(New cKeyWord("INPUT#", CBasic.enumTokens.Token_Input_Hashtag))
        m_cExpandedKeywords.Add(New cKeyWord("RIGHT$", CBasic.enumTokens.Token_Right_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("GOSUB", CBasic.enumTokens.Token_Gosub))
        m_cExpandedKeywords.Add(New cKeyWord("INPUT", CBasic.enumTokens.Token_Input))
        m_cExpandedKeywords.Add(New cKeyWord("PRINT", CBasic.enumTokens.Token_Print))
        m_cExpandedKeywords.Add(New cKeyWord("CLOSE", CBasic.enumTokens.Token_Close))
        m_cExpandedKeywords.Add(New cKeyWord("LEFT$", CBasic.enumTokens.Token_Left_Dollar))

        ' Without DLOAD, DOPEN, DSAVE and COPY, the four-letter words follow LEFT$ directly.
        m_cExpandedKeywords.Add(New cKeyWord("NEXT", CBasic.enumTokens.Token_Next))
        m_cExpandedKeywords.Add(New cKeyWord("DATA", CBasic.enumTokens.Token_Data))
        m_cExpandedKeywords.Add(New cKeyWord("READ", CBasic.enumTokens.Token_Read))
        m_cExpandedKeywords.Add(New cKeyWord("GOTO", CBasic.enumTokens.Token_GoTo))

        m_cExpandedKeywords.Add(New cKeyWord("STOP", CBasic.enumTokens.Token_Stop))
        m_cExpandedKeywords.Add(New cKeyWord("WAIT", CBasic.enumTokens.Token_Wait))
        m_cExpandedKeywords.Add(New cKeyWord("LOAD", CBasic.enumTokens.Token_Load))
        m_cExpandedKeywords.Add(New cKeyWord("SAVE", CBasic.enumTokens.Token_Save))

        m_cExpandedKeywords.Add(New cKeyWord("POKE", CBasic.enumTokens.Token_Poke))
        m_cExpandedKeywords.Add(New cKeyWord("CONT", CBasic.enumTokens.Token_Cont))

        m_cExpandedKeywords.Add(New cKeyWord("LIST", CBasic.enumTokens.Token_List))

        m_cExpandedKeywords.Add(New cKeyWord("OPEN", CBasic.enumTokens.Token_Open))

        m_cExpandedKeywords.Add(New cKeyWord("STEP", CBasic.enumTokens.Token_Step))

        m_cExpandedKeywords.Add(New cKeyWord("THEN", CBasic.enumTokens.Token_Then))

        m_cExpandedKeywords.Add(New cKeyWord("PEEK", CBasic.enumTokens.Token_Peek))
        m_cExpandedKeywords.Add(New cKeyWord("STR$", CBasic.enumTokens.Token_Str_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("CHR$", CBasic.enumTokens.Token_Chr_Dollar))
        m_cExpandedKeywords.Add(New cKeyWord("MID$", CBasic.enumTokens.Token_Mid_Dollar))

        ' As in the V4 table, the '(' is part of the SPC( and TAB( spellings.
        m_cExpandedKeywords.Add(New cKeyWord("SPC(", CBasic.enumTokens.Token_Spc))
        m_cExpandedKeywords.Add(New cKeyWord("TAB(", CBasic.enumTokens.Token_Tab))

        m_cExpandedKeywords.Add(New cKeyWord("END", CBasic.enumTokens.Token_End))
        m_cExpandedKeywords.Add(New cKeyWord("FOR", CBasic.enumTokens.Token_For))
        m_cExpandedKeywords.Add(New cKeyWord("DIM", CBasic.enumTokens.Token_Dim))
        m_cExpandedKeywords.Add(New cKeyWord("LET", CBasic.enumTokens.Token_Let))
        m_cExpandedKeywords.Add(New cKeyWord("RUN", CBasic.enumTokens.Token_Run))
        m_cExpandedKeywords.Add(New cKeyWord("REM", CBasic.enumTokens.Token_Rem))
        m_cExpandedKeywords.Add(New cKeyWord("DEF", CBasic.enumTokens.Token_Def))
        m_cExpandedKeywords.Add(New cKeyWord("CLR", CBasic.enumTokens.Token_Clr))
        m_cExpandedKeywords.Add(New cKeyWord("CMD", CBasic.enumTokens.Token_Cmd))
        m_cExpandedKeywords.Add(New cKeyWord("SYS", CBasic.enumTokens.Token_Sys))
        m_cExpandedKeywords.Add(New cKeyWord("GET", CBasic.enumTokens.Token_Get))
        m_cExpandedKeywords.Add(New cKeyWord("NEW", CBasic.enumTokens.Token_New))
        m_cExpandedKeywords.Add(New cKeyWord("NOT", CBasic.enumTokens.Token_Not))
        m_cExpandedKeywords.Add(New cKeyWord("AND", CBasic.enumTokens.Token_And))
        m_cExpandedKeywords.Add(New cKeyWord("SGN", CBasic.enumTokens.Token_Sgn))
        m_cExpandedKeywords.Add(New cKeyWord("INT", CBasic.enumTokens.Token_Int))
        m_cExpandedKeywords.Add(New cKeyWord("ABS", CBasic.enumTokens.Token_Abs))
        m_cExpandedKeywords.Add(New cKeyWord("USR", CBasic.enumTokens.Token_Usr))
        m_cExpandedKeywords.Add(New cKeyWord("FRE", CBasic.enumTokens.Token_Fre))
        m_cExpandedKeywords.Add(New cKeyWord("POS", CBasic.enumTokens.Token_Pos))
        m_cExpandedKeywords.Add(New cKeyWord("SQR", CBasic.enumTokens.Token_Sqr))
        m_cExpandedKeywords.Add(New cKeyWord("RND", CBasic.enumTokens.Token_Rnd))
        m_cExpandedKeywords.Add(New cKeyWord("LOG", CBasic.enumTokens.Token_Log))
        m_cExpandedKeywords.Add(New cKeyWord("EXP", CBasic.enumTokens.Token_Exp))
        m_cExpandedKeywords.Add(New cKeyWord("COS", CBasic.enumTokens.Token_Cos))
        m_cExpandedKeywords.Add(New cKeyWord("SIN", CBasic.enumTokens.Token_Sin))
        m_cExpandedKeywords.Add(New cKeyWord("TAN", CBasic.enumTokens.Token_Tan))
        m_cExpandedKeywords.Add(New cKeyWord("ATN", CBasic.enumTokens.Token_Atn))
        m_cExpandedKeywords.Add(New cKeyWord("LEN", CBasic.enumTokens.Token_Len))
        m_cExpandedKeywords.Add(New cKeyWord("VAL", CBasic.enumTokens.Token_Val))
        m_cExpandedKeywords.Add(New cKeyWord("ASC", CBasic.enumTokens.Token_Asc))
        ' GO comes after GOTO and GOSUB, which it prefixes. None of the other two-letter words is
        ' a prefix of a longer entry.
        m_cExpandedKeywords.Add(New cKeyWord("GO", CBasic.enumTokens.Token_Go))
        m_cExpandedKeywords.Add(New cKeyWord("IF", CBasic.enumTokens.Token_If))
        m_cExpandedKeywords.Add(New cKeyWord("TO", CBasic.enumTokens.Token_To))
        m_cExpandedKeywords.Add(New cKeyWord("ON", CBasic.enumTokens.Token_On))
        m_cExpandedKeywords.Add(New cKeyWord("FN", CBasic.enumTokens.Token_Fn))
        m_cExpandedKeywords.Add(New cKeyWord("OR", CBasic.enumTokens.Token_Or))
        ' '=' is the only symbol entry and the last entry in the fixed part of the list.
        m_cExpandedKeywords.Add(New cKeyWord("=", CBasic.enumTokens.Token_Equalsign))
        ' PI here also depends on m_bPIAsKeyword as read when this method runs. It is the only
        ' entry placed after '=', and it is no prefix of another entry.
        If m_bPIAsKeyword = True Then
            m_cExpandedKeywords.Add(New cKeyWord("PI", CBasic.enumTokens.Token_PI))
        End If

    End Sub


#End Region


#End Region

End Class
