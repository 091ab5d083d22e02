' Restyles the edited text of the form's FastColoredTextBox with one regex-driven highlighter per
' supported source dialect, and exposes per-document state fields through plain properties. Each
' highlighter receives the editor's TextChangedEventArgs and sets the bracket pair to parentheses.
' It then clears its styles from e.ChangedRange, reapplies them through a fixed sequence of
' SetStyle passes, and rebuilds #region/#endregion folding markers for that range. Only the
' changed range is rescanned, not the whole document. The BASIC V2 and assembly highlighters also
' read shared form state (m_nSourceType, m_szConstsReg, m_bUseIllegalOpcodes and the project's
' SuperExpanderBASIC flag), so a change to those fields shows up only when a range is next
' highlighted.
#Region "Imports"

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Text.RegularExpressions

Imports FastColoredTextBoxNS
Imports MathParserTK
Imports CBMPrgGen.Globals
Imports CBMPrgGen.CodeWindowManager
Imports System.IO

#End Region

Partial Public Class frmProgram
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "PROPERTIES"

#End Region

#Region "STYLES"

#End Region

#Region "SYNTAX HIGHLIGHT"

    ''' <summary>
    ''' Highlights BASIC V2 source, with patterns that depend on form state. pBASIC source widens
    ''' the comment starters. With SuperExpanderBASIC, the keyword list gains commands such as
    ''' CIRCLE, DRAW and SOUND. User-defined constants are styled last when m_szConstsReg is set.
    ''' </summary>
    Public Sub CBMBASICV2SyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)

        ' Set on every pass so that bracket matching in the editor uses parentheses no matter
        ' which highlighter ran before.
        FastColoredTextBox1.LeftBracket = "("c
        FastColoredTextBox1.RightBracket = ")"c

        ' Styles are removed only inside the changed range, so text outside the edit keeps its
        ' colouring. Without this step, a deleted quote or REM would leave stale styling on the
        ' edited line.
        e.ChangedRange.ClearStyle(
            TextStyle,
            CommentStyle,
            NumberStyle,
            KeywordStyle,
            TODOStyle,
            DataStyle,
            ConstsStyle)

        ' The lazy quantifier keeps strings apart: in PRINT "A";"B" the pattern finds "A" and "B"
        ' as two matches instead of one spanning the semicolon. The single-quote form needs at
        ' least one character between its quotes. Because no Singleline option is given, the dot
        ' stops at a line break, so no string crosses lines.
        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")

        ' The lookbehind styles only what follows the starter, leaving REM itself for the keyword
        ' pass: in 10 REM HELLO only " HELLO" becomes a comment. The \b after rem requires a word
        ' boundary, so REMARK does not open a comment.
        Dim szCommentPref As String = "(?i)(?<=(rem\b|!-|namespace|" & szPBASICLabelPrefix & ")).*" ' comments
        ' Only pBASIC source keeps namespace and the label prefix as comment starters. Every
        ' other type falls back to REM and !- alone.
        If m_nSourceType <> Constants.sourceFileType.PBASIC Then
            szCommentPref = "(?i)(?<=(rem\b|!-)).*" ' comments
        End If

        ' Since .* stops at the line break, each comment covers only the rest of its own line.
        e.ChangedRange.SetStyle(CommentStyle, szCommentPref, RegexOptions.Multiline)
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline) ' comments
        ' Every run of digits is matched, including digits inside names: both the 10 in 10 PRINT
        ' and the 1 in A1.
        e.ChangedRange.SetStyle(NumberStyle, "\d+") ' set style for numbers

        ' Neither keyword pattern has word boundaries, so a keyword matches wherever its letters
        ' occur, e.g. TO inside XTOY. Longer forms precede their prefixes (GET# before GET, PRINT#
        ' before PRINT, TI$ before TI) because the regex takes the first alternative that fits at
        ' a position. The short mixed-case entries after #endregion also fall under the leading
        ' (?i), so they match in any letter case.
        If frmMain.m_project.SuperExpanderBASIC = True Then
            e.ChangedRange.SetStyle(KeywordStyle,
                                    "(?i)(LOADADDRESS|" &
                                    "ABS|AND|ASC|ATN|CHR\$|CIRCLE|CLOSE|CHAR|CLR|CMD|CONT|COS|COLOR|" &
                                    "DATA|DEF|DIM|DRAW|END|EXP|FN|FOR|FRE|GET#|GET|GOSUB|GOTO|GRAPHIC|" &
                                    "IF|INPUT#|INPUT|INT|KEY|LEFT\$|LEN|LET|LIST|LOAD|LOG|" &
                                    "MID\$|NEW|NEXT|NOT|ON|OPEN|OR|PAINT|PEEK|PI|POKE|POS|POINT|PRINT#|PRINT|" &
                                    "READ|REM|RESTORE|RETURN|RIGHT\$|REGION|RND|RUN|RPOT|RPEN|RSND|RCOLR|RGR|RJOY|RDOT|SAVE|SCNCLR|SGN|SIN|SOUND|SPC|SQR|STATUS|STEP|STOP|STR\$|SYS|ST|" &
                                    "TAB|TAN|THEN|TIME\$|TI\$|TI|TO|" &
                                    "USR|" &
                                    "VAL|VERIFY|" &
                                    "WAIT" &
                                    ")|#region|#endregion|" &
                                    "aB|aN|aS|aT|cH|clO|cL|cM|cO|dA|dE|dI|eN|eX|fO|fR|gE|goS|gO|iN|leF|" &
                                    "lE|lI|lO|mI|nE|nO|oP|pE|pO|\?|pR|rE|reS|reT|rI|rN|rU|sA|sG|sI|sP|sQ|stE|sT|stR|sY|tA|tH|uS|vA|vE|wA")
        Else
            ' This list drops the SuperExpanderBASIC commands and adds namespace. For pBASIC
            ' source, the word namespace is therefore keyword-styled while the text after it was
            ' already comment-styled above.
            e.ChangedRange.SetStyle(KeywordStyle,
                                    "(?i)(namespace|LOADADDRESS|" &
                                    "ABS|AND|ASC|ATN|CHR\$|CLOSE|CLR|CMD|CONT|COS|DATA|DEF|DIM|END|EXP|FN|FOR|FRE|GET#|GET|GOSUB|GOTO|" &
                                    "GRAPHIC|IF|INPUT#|INPUT|INT|KEY|LEFT\$|LEN|LET|LIST|LOAD|LOG|" &
                                    "MID\$|NEW|NEXT|NOT|ON|OPEN|OR|PEEK|PI|POKE|POS|PRINT#|PRINT|" &
                                    "READ|REM|RESTORE|RETURN|RIGHT\$|RND|RUN|RGR|SAVE|SGN|SIN|SPC|SQR|STATUS|STEP|STOP|STR\$|SYS|ST|" &
                                    "TAB|TAN|THEN|TIME\$|TI\$|TI|TO|" &
                                    "USR|" &
                                    "VAL|VERIFY|" &
                                    "WAIT" &
                                    ")|#region|#endregion|" &
                                    "aB|aN|aS|aT|cH|clO|cL|cM|cO|dA|dE|dI|eN|eX|fO|fR|gE|goS|gO|iN|leF|" &
                                    "lE|lI|lO|mI|nE|nO|oP|pE|pO|\?|pR|rE|reS|reT|rI|rN|rU|sA|sG|sI|sP|sQ|stE|sT|stR|sY|tA|tH|uS|vA|vE|wA")
        End If

        ' consts
        If m_szConstsReg IsNot Nothing Then

            ' Used as raw regex text inside one case-insensitive group. Matches receive
            ' ConstsStyle and are applied after the keyword pass.
            e.ChangedRange.SetStyle(ConstsStyle, "(?i)(" & m_szConstsReg & ")")

        End If

        ' Clearing first removes markers from lines in the range that no longer hold #region or
        ' #endregion. The \b stops #regionX from opening a fold, and (?i) accepts #REGION.
        e.ChangedRange.ClearFoldingMarkers()
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")

    End Sub

    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------

    Public Sub CBMBASICV4SyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)

        ' Highlights the V4 dialect. Unlike the V2 highlighter, comments are styled before
        ' strings, and text after DATA is styled as a comment. The keyword group ends in \b, so a
        ' keyword must end at a word boundary but may still start inside a word. Names ending in $
        ' are listed without it, so in CHR$ only CHR is styled.
        FastColoredTextBox1.LeftBracket = "("c
        FastColoredTextBox1.RightBracket = ")"c

        e.ChangedRange.ClearStyle(
            TextStyle,
            CommentStyle,
            NumberStyle,
            KeywordStyle,
            TODOStyle)

        e.ChangedRange.SetStyle(CommentStyle, "(?i)(?<=(rem\b|!-)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline) ' comments
        ' This lookbehind has no (?i), so it matches only data or DATA; Data 1,2 is not styled. In
        ' 10 DATA 1,2,3 the text " 1,2,3" becomes a comment, and its digits are then matched again
        ' by the number pass.
        e.ChangedRange.SetStyle(CommentStyle, "(?<=(data|DATA)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(NumberStyle, "\d+") ' set style for numbers

        e.ChangedRange.SetStyle(KeywordStyle,
                            "(?i)(LOADADDRESS|ABS|AND|ASC|ATN|CHR|CLOSE|CLR|CMD|CONT|COS|DATA|DEF|DIM|" &
                            "END|EXP|FN|FOR|FRE|GET|GET#|GO|GOSUB|GOTO|IF|INPUT|INPUT#|INT|LEFT|LEN|" &
                            "LET|LIST|LOAD|LOG|MID|NEW|NEXT|NOT|ON|OPEN|OR|PEEK|PI|POKE|POS|PRINT|" &
                            "PRINT#|READ|REM|RESTORE|RETURN|RIGHT|RND|RUN|SAVE|SGN|SIN|SPC|SQR|STATUS|" &
                            "ST|STEP|STOP|STR|SYS|TAB|TAN|THEN|TIME|TI|TO|USR|VAL|VERIFY|WAIT|" &
                            "CONCAT|DOPEN|DCLOSE|RECORD|HEADER|COLLECT|BACKUP|COPY|" &
                            "APPEND|DSAVE|DLOAD|CATALOG|RENAME|SCRATCH|DIRECTORY" &
                            ")\b|#region|#endregion")

        e.ChangedRange.ClearFoldingMarkers()
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")

    End Sub

    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------

    Public Sub CBMBASICV35SyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)

        ' Same pass order as the V4 highlighter, with a larger keyword set. Here the keyword group
        ' has no trailing \b, so keywords also match inside longer words, e.g. DO inside DONE.
        FastColoredTextBox1.LeftBracket = "("c
        FastColoredTextBox1.RightBracket = ")"c

        e.ChangedRange.ClearStyle(
            TextStyle,
            CommentStyle,
            NumberStyle,
            KeywordStyle,
            TODOStyle)

        e.ChangedRange.SetStyle(CommentStyle, "(?i)(?<=(rem\b|!-)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(CommentStyle, "(?<=(data|DATA)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(NumberStyle, "\d+") ' set style for numbers

        ' Alternatives are tried left to right at each position, so where a shorter entry comes
        ' first, only that part matches. A whole word is still covered when the rest is itself a
        ' keyword: GOTO matches GO and then TO, since GO is listed before GOTO.
        e.ChangedRange.SetStyle(KeywordStyle,
                            "(?i)(LOADADDRESS|ABS|AND|ASC|ATN|AUTO|BACKUP|BOX|CHAR|CHR|CIRCLE|" &
                            "CLOSE|CLR|COLOR|CMD|CONT|COS|COLLECT|" &
                            "COPY|DATA|DEC|DEF|DELETE|DIM|DIRECTORY|DLOAD|DO|DRAW|DSAVE|ELSE|END|" &
                            "ERR|EXIT|EXP|FN|FOR|FRE|GET|GET#|GOSUB|GO|KEY|GOTO|GSHAPE|GRAPHIC|HEADER|HELP|" &
                            "HEX|IF|INPUT|INPUT#|INSTR|INT|JOY|KEY|LEFT|LEN|LET|LIST|LOAD|LOCATE|LOG|LOOP|MID|MONITOR|" &
                            "NEW|NEXT|NOT|ON|OPEN|OR|PAINT|PEEK|PI|POKE|POS|PRINT|PRINT#|PUDEF|RCLR|RDOT|" &
                            "READ|RENAME|RENUMBER|REM|RESTORE|RESUME|RETURN|RGR|RIGHT|RLUM|RND|RUN|" &
                            "SAVE|SCALE|SCNCLR|SCRATCH|SGN|SIN|SOUND|SPC|SQR|SSHAPE|STATUS|STOP|" &
                            "STEP|ST|STR|SYS|TAB|TAN|THEN|TIME|TI|TO|TRAP|TRON|TROFF|" &
                            "UNTIL|USING|USR|VAL|VERIFY|VOL|" &
                            "WAIT|WHILE" &
                            ")|#region|#endregion")

        e.ChangedRange.ClearFoldingMarkers()
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")

    End Sub

    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------

    Public Sub CBMBMega65SyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)

        ' Same pass order as the V4 highlighter, with the Mega65 keyword set and no word
        ' boundaries around the keyword group.
        FastColoredTextBox1.LeftBracket = "("c
        FastColoredTextBox1.RightBracket = ")"c

        e.ChangedRange.ClearStyle(
            TextStyle,
            CommentStyle,
            NumberStyle,
            KeywordStyle,
            TODOStyle)

        e.ChangedRange.SetStyle(CommentStyle, "(?i)(?<=(rem\b|!-)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(CommentStyle, "(?<=(data|DATA)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(NumberStyle, "\d+") ' set style for numbers

        ' The list runs roughly from longest to shortest so that, at a given position, the longer
        ' word wins. FOREGROUND is styled whole rather than stopping at FOR, and DOT is tried
        ' before DO.
        e.ChangedRange.SetStyle(KeywordStyle, "(?i)(LOADADDRESS|BACKGROUND|FOREGROUND|COLLISION|" &
                "HIGHLIGHT|ENVELOPE|RENUMBER|RGRAPHIC|" &
                "RPALETTE|RSPCOLOR|SPRCOLOR|VIEWPORT|BVERIFY|CATALOG|" &
                "COLLECT|DVERIFY|ELLIPSE|FWRITE#|GENLOCK|GRAPHIC|" &
                "MONITOR|PALETTE|POINTER|POLYGON|" &
                "RCURSOR|RESTORE|RSPRITE|RWINDOW|SAVEIFF|SCRATCH|" &
                "APPEND|BACKUP|BORDER|" &
                "CHANGE|CIRCLE|CONCAT|CURSOR|DCLEAR|DCLOSE|DELETE|" &
                "ECTORY|FILTER|FORMAT|FREAD#|" &
                "HEADER|INPUT#|LOADIFF|MOVSPR|PRINT#|RCOLOR|RECORD|" &
                "RENAME|RESUME|RETURN|RIGHT\$|RMOUSE|RSPEED|RSPPOS|" &
                "SCNCLR|SCREEN|SPRDEF|SPRITE|SPRSAV|VERIFY|WINDOW|" &
                "BEGIN|BLOAD|BSAVE|CLOSE|COLOR|DLOAD|DMODE|DOPEN|" &
                "DSAVE|ERASE|GCOPY|GOSUB|GOSUB|INPUT|INSTR|" &
                "LEFT\$|LOG10|MERGE|MOUSE|" &
                "PAINT|PASTE|PIXEL|PRINT|PUDEF|" &
                "RPLAY|VSYNC|" &
                "SLEEP|SOUND|SPEED|TEMPO|TROFF|UNTIL|USING|WHILE|WPEEK|WPOKE|" &
                "AUTO|BANK|BEND|BOOT|BUMP|" &
                "CHAR|CHR\$|CONT|COPY|DATA|DISK|DPAT|EDIT|EDMA|ELSE|ERR\$|EXIT|" &
                "FAST|FIND|FONT|" &
                "GOTO|GOTO|HELP|HEX\$|" &
                "LINE|LIST|LOAD|LOOP|LPEN|" &
                "MID\$|" &
                "NEXT|" &
                "OPEN|" &
                "PEEK|PLAY|POKE|" &
                "READ|RPEN|RREG|" &
                "SAVE|SPC|STEP|STOP|STR\$|" &
                "TAB|THEN|TRAP|TRON|TYPE|" &
                "WAIT|" &
                "ABS|AND|ASC|ATN|BOX|CLR|" &
                "CMD|COS|CUT|DEC|DEF|DIM|DIR|DMA|END|EXP|FOR|FRE|" &
                "GET|INT|JOY|KEY|LEN|LET|LOG|" &
                "MEM|MOD|NEW|NOT|OFF|" &
                "PEN|POS|POT|REM|RND|RUN|" &
                "SET|SGN|SIN|SQR|SYS|TAN|USR|VAL|VOL|XOR|" &
                "DOT|DO|FN|GO|IF|ON|OR|TO)|#region|#endregion")

        e.ChangedRange.ClearFoldingMarkers()
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")

    End Sub

    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------

    Public Sub CBMX16SyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)

        ' Same pass order as the V4 highlighter. The keyword list is again ordered longest first,
        ' e.g. LINPUT# before LINPUT and INPUT# before INPUT, so the # form is styled in full.
        FastColoredTextBox1.LeftBracket = "("c
        FastColoredTextBox1.RightBracket = ")"c

        e.ChangedRange.ClearStyle(
            TextStyle,
            CommentStyle,
            NumberStyle,
            KeywordStyle,
            TODOStyle)

        e.ChangedRange.SetStyle(CommentStyle, "(?i)(?<=(rem\b|!-)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(CommentStyle, "(?<=(data|DATA)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(NumberStyle, "\d+") ' set style for numbers

        e.ChangedRange.SetStyle(KeywordStyle, "(?i)(POWEROFF|PSGCHORD|BASLOAD|BINPUT#|" &
                "BVERIFY|FMCHORD|I2CPEEK|I2CPOKE|LINPUT#|POINTER|PSGFREQ|" &
                "PSGINIT|PSGNOTE|PSGPLAY|RESTORE|BVLOAD|" &
                "FMDRUM|FMFREQ|FMINIT|FMINST|FMNOTE|FMPLAY|FMPOKE|" &
                "INPUT#|KEYMAP|LINPUT|LOCATE|MOVSPR|MWHEEL|PRINT#|" &
                "PSGPAN|PSGVOL|PSGWAV|REBOOT|RETURN|RIGHT\$|SCREEN|" &
                "SPRITE|SPRMEM|STRPTR|VERIFY|" &
                "BLOAD|BSAVE|CLOSE|COLOR|FMPAN|FMVIB|FMVOL|" &
                "FRAME|GOSUB|INPUT|LEFT\$|MOUSE|PRINT|RESET|SLEEP|" &
                "TATTR|TDATA|VPEEK|VPOKE|" &
                "VLOAD|" &
                "BANK|BIN\$|BOOT|CHAR|CHR\$|CONT|" &
                "DATA|EDIT|EXEC|GET#|GOTO|HELP|HEX\$|" &
                "LINE|LIST|LOAD|MENU|MID\$|NEXT|OPEN|OVAL|" &
                "PEEK|POKE|PSET|" &
                "READ|RECT|RING|RPT\$|" &
                "SAVE|STEP|STOP|STR\$|THEN|TILE|WAIT|" &
                "ABS|AND|ASC|ATN|" &
                "CLR|CLS|CMD|COS|DA\$|DEF|DIM|DOS|" &
                "END|EXP|FOR|FRE|" &
                "GET|INT|JOY|LEN|LET|LOG|" &
                "MON|NEW|NOT|OLD|" &
                "POS|REM|REN|RND|RUN|" &
                "SGN|SIN|SPC|SQR|SYS|TAB|TAN|TI\$|USR|VAL|" &
                "FN|IF|MX|MY|MB|ON|OR|ST|TI|TO|PI)|" &
                "#region|#endregion")

        e.ChangedRange.ClearFoldingMarkers()
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")

    End Sub

    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------

    Public Sub CBMBASICV7SyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)

        ' Same pass order as the V4 highlighter. The keyword pattern is two alternated groups,
        ' @-prefixed commands and then plain keywords, and the leading (?i) covers both.
        FastColoredTextBox1.LeftBracket = "("c
        FastColoredTextBox1.RightBracket = ")"c

        e.ChangedRange.ClearStyle(
            TextStyle,
            CommentStyle,
            NumberStyle,
            KeywordStyle,
            TODOStyle)

        e.ChangedRange.SetStyle(CommentStyle, "(?i)(?<=(REM\b|!-)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(CommentStyle, "(?<=(data|DATA)).*", RegexOptions.Multiline) ' comments
        e.ChangedRange.SetStyle(NumberStyle, "\d+") ' set style for numbers

        ' The @ is part of each first-group entry, so in @BOX all four characters are
        ' keyword-styled, not just BOX.
        e.ChangedRange.SetStyle(KeywordStyle,
                                "(?i)(LOADADDRESS|@BOX|@CHAR|@CIRCLE|@COLOR|@COPY|@FETCH|@PAINT|@STASH|@WINDOWCLOSE|@WINDOWOPEN|@GROW|@ARC|@LINE|@DRWMODA|@DRWMODB|@PATTERN|@BUFFER|@STRUCT|@SDAT|@TEXT|@SCROLL|@WALRUS|@FONT|@SCRDEF|@PIXEL|@MOUSE|@DOT|@SEND|@HCOPY|@LOGO|@CBRUSH|@ANGLE|@SCALE|@ORIGIN|@VIEW|@STORE|@DISPLAY|@SCREEN|@CLEAR|@MODE|@BRUSHPATRN|@SPHERE|@CYLNDR|@TOROID|@SPOOL|@DIR|@SCLIP|@STYLE|@LSTRUCT|@SSTRUCT|@PTR|@FLASH|@ZOOM|@MOVSPR)|" &
                                           "(ABS|AND|ASC|ATN|CHR|CLOSE|CLR|CMD|CONT|COS|DATA|DEF|DIM|END|EXP|FN|FOR|FRE|GETKEY|GET|GET#|GOSUB|GO|GOTO|IF|" &
                                           "INPUT#|INPUT|INT|LEFT|LEN|LET|LIST|LOAD|LOG|MID|NEW|NEXT|NOT|" &
                                           "ON|OPEN|OR|PEEK|POKE|POS|PRINT|PRINT#|READ|REM|RESTORE|RETURN|RIGHT|RND|RUN|" &
                                           "SAVE|SGN|SIN|SPC|SQR|STATUS|STEP|STOP|STR|ST|SYS|" &
                                           "TAB|TAN|THEN|TIME|TI|TO|USR|VAL|VERIFY|WAIT|RGR|RCLR|JOY|RDOT|DEC|HEX\$|" &
                                           "ERR\$|INSTR|ELSE|RESUME|TRAP|TRON|TROFF|SOUND|VOL|AUTO|PUDEF|GRAPHIC|PAINT|" &
                                           "CHAR|BOX|CIRCLE|GSHAPE|SSHAPE|DRAW|LOCATE|COLOR|SCNCLR|" &
                                           "SCALE|HELP|DO|LOOP|EXIT|DIRECTORY|DSAVE|DLOAD|HEADER|SCRATCH|COLLECT|COPY|" &
                                           "RENAME|BACKUP|DELETE|RENUMBER|KEY|MONITOR|USING|UNTIL|" &
                                           "WHILE|PI|POT|BUMP|PEN|RSPOS|RSPRITE|RSPCOLOR|XOR|" &
                                           "RWINDOW|BANK|FILTER|PLAY|TEMPO|MOVSPR|SPRITE|" &
                                           "SPRCOLOR|RREG|ENVELOPE|SLEEP|CATALOG|DOPEN|APPEND|" &
                                           "DCLOSE|BSAVE|BLOAD|RECORD|CONCAT|DVERIFY|DCLEAR|SPRSAV|" &
                                           "COLLISION|BEGIN|BEND|WINDOW|BOOT|WIDTH|SPRDEF|QUIT|" &
                                           "STASH|FETCH|SWAP|OFF|FAST|SLOW|CWIND|SSCRN|LSCRN|HIDE|SHOW|SFONT|" &
                                           "LFONT|VIEW|FCOPY|ESAVE|SEND|CHECK|ESC|OLD|FIND|DUMP|MERGE|DATA|GO64|POINTER|RSPPOS" &
                                           ")|#region|#endregion")

        e.ChangedRange.ClearFoldingMarkers()
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")

    End Sub

    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------

    Public Sub KickAssemblySyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)

        FastColoredTextBox1.LeftBracket = "("c
        FastColoredTextBox1.RightBracket = ")"c

        ' Each of the nine styles set further down is cleared here first.
        e.ChangedRange.ClearStyle(
            TextStyle,
            IllegalStyle,
            CommentStyle,
            DataStyle,
            NumberStyle,
            KeywordStyle,
            KickDTVStyle,
            Kick65c02Style,
            TODOStyle)

        With e.ChangedRange
            .SetStyle(CommentStyle, "//.*$", RegexOptions.Multiline)
            .SetStyle(CommentStyle, "(/\*.*?\*/)|(/\*.*)", RegexOptions.Singleline)
            .SetStyle(CommentStyle, "(/\*.*?\*/)|(.*\*/)", RegexOptions.Singleline Or RegexOptions.RightToLeft)
        End With

        ' Each directive must be bounded by a non-word character or a line edge on both sides, and
        ' those bounding characters are part of the match. In "  .byte 1", the space before .byte
        ' and the one after it are styled too. Entries with an inner space, such as .import
        ' binary, need exactly that one space.
        e.ChangedRange.SetStyle(DataStyle,
                                "(?i)(\W|^)(\#define|#elif|#if|#else|#endif|#if|#import|#importif|#importonce|#undef|" &
                                ".align|.assert|.asserterror|.break|.by|" &
                                ".byte|.const|.cpu|.define|.disk|.dw|.dword|.encoding|.enum|.error|.errorif|" &
                                ".eval|.file|.filemodify|.filenamespace|.fill|" &
                                ".fillword|.for|.function|.if|.import binary|.import c64|.import source|" &
                                ".import text|.importonce|.label|.lohifill|.macro|" &
                                ".memblock|.modify |.namespace|.pc|.plugin|.print|.printnow|" &
                                ".pseudocommand|.pseudopc|.return|.segment|.segmentdef|.segmentout|.struct|.te|.text|.var|.while|.wo|" &
                                ".word|.zp)(\W|$)", RegexOptions.Multiline)

        ' The \b on both sides restricts matches to whole words: LDA matches, but LDAX does not.
        e.ChangedRange.SetStyle(KeywordStyle,
                            "(?i)\b(ADC|AND|ASL|" &
                            "BCC|BCS|BEQ|BIT|BMI|BNE|BPL|BRK|BVC|BVS|" &
                            "CLC|CLD|CLI|CLV|CMP|CPX|CPY|" &
                            "DEC|DEX|DEY|" &
                            "EOR|" &
                            "INC|INX|INY|" &
                            "JMP|JSR|" &
                            "LDA|LDX|LDY|LSR|" &
                            "NOP|" &
                            "ORA|" &
                            "PHA|PHP|PLA|PLP|" &
                            "ROL|ROR|RTI|RTS|" &
                            "SBC|SEC|SED|SEI|STA|STX|STY|" &
                            "TAX|TAY|TSX|TXA|TXS|TYA)\b")

        ' NOP is in this list and in the documented-opcode list, so it is matched by both passes.
        e.ChangedRange.SetStyle(IllegalStyle, "(?i)\b(" &
            "AHX|ALR|ANC|ANC2|ARR|AXS|" &
            "DCP|ISC|LAS|LAX|NOP|" &
            "RLA|RRA|SAX|SBC2|SHX|SHY|SLO|SRE|TAS|XAA" &
            ")\b")

        e.ChangedRange.SetStyle(KickDTVStyle, "(?i)\b(" &
            "BRA|SAC|SIR" &
            ")\b")

        ' This list repeats base opcodes such as ADC, LDA and JMP, so those words are matched by
        ' this pass as well as the 6502 keyword pass.
        e.ChangedRange.SetStyle(Kick65c02Style, "(?i)\b(" &
            "ADC|AND|" &
            "BBR0|BBR1|BBR2|BBR3|CMD|BBR4|BBR5|BBR6|BBR7|" &
            "BBS0|BBS1|BBS2|BBS3|BBS4|BBS5|BBS6|BBS7|" &
            "BIT|BRA|" &
            "CMP|" &
            "DEC|" &
            "EOR|" &
            "INC|" &
            "JMP|" &
            "LDA|" &
            "ORA|" &
            "PHX|PHY|PLX|PLY|" &
            "RMB0|RMB1|RMB2|RMB3|RMB4|RMB5|RMB6|RMB7|" &
            "SBC|SMB0|SMB1|SMB2|SMB3|SMB4|SMB5|SMB6|CMD|SMB7|STA|STP|STZ|" &
            "TRB|TSB|" &
            "WAI)\b")

        ' Strings come after the opcode passes here, so an opcode-like word inside quotes, such as
        ' "LDA", has already been matched by the keyword pass.
        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")
        ' Any whole word made only of hex digits matches. For sta $D020 this styles D020, since $
        ' is a non-word character.
        e.ChangedRange.SetStyle(NumberStyle, "\b[0-9a-fA-F]*\b") ' set style for numbers
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline) ' comments

        e.ChangedRange.ClearFoldingMarkers()
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")

    End Sub

    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------

    Public Sub CBMAssemblySyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)

        ' Highlights CBM assembly source. IllegalStyle is cleared and applied only while
        ' m_bUseIllegalOpcodes is True; with the flag off, this method neither removes nor sets
        ' IllegalStyle in the changed range.
        FastColoredTextBox1.LeftBracket = "("c
        FastColoredTextBox1.RightBracket = ")"c

        If m_bUseIllegalOpcodes = True Then

            e.ChangedRange.ClearStyle(
                TextStyle,
                IllegalStyle,
                CommentStyle,
                DataStyle,
                NumberStyle,
                KeywordStyle,
                TODOStyle)

        Else

            e.ChangedRange.ClearStyle(
                TextStyle,
                CommentStyle,
                DataStyle,
                NumberStyle,
                KeywordStyle,
                TODOStyle)

        End If

        ' A comment starts at the first ; or !- on a line and runs to the end of that line.
        e.ChangedRange.SetStyle(CommentStyle, "(;|!-).*$", RegexOptions.Multiline) ' comments
        ' data    
        e.ChangedRange.SetStyle(DataStyle, "(?i)\b(breakpoint|bytes|byte|text|words|word|fltp|bits|ptext|null|dcb|dcw|debug|" &
                                "#region|#endregion|align |padbyte |incbin |zpopt |warning |noloadaddr|generateto |incasm |checksum |export |debug |charset |relocate |watch |" &
                                "charmap |target |operator |saveblock | and | or | not |repeat |endrepeat|" &
                                "ifdef|endif|else|if ).*$", RegexOptions.Multiline)
        ' The same documented-opcode list as in the KickAssembly highlighter, matched as whole
        ' words.
        e.ChangedRange.SetStyle(KeywordStyle,
                            "(?i)\b(ADC|AND|ASL|" &
                            "BCC|BCS|BEQ|BIT|BMI|BNE|BPL|BRK|BVC|BVS|" &
                            "CLC|CLD|CLI|CLV|CMP|CPX|CPY|" &
                            "DEC|DEX|DEY|" &
                            "EOR|" &
                            "INC|INX|INY|" &
                            "JMP|JSR|" &
                            "LDA|LDX|LDY|LSR|" &
                            "NOP|" &
                            "ORA|" &
                            "PHA|PHP|PLA|PLP|" &
                            "ROL|ROR|RTI|RTS|" &
                            "SBC|SEC|SED|SEI|STA|STX|STY|" &
                            "TAX|TAY|TSX|TXA|TXS|TYA)\b")

        ' Runs only when undocumented opcodes are enabled. NOP appears here and in the keyword
        ' list, so with the flag on it is matched by both passes.
        If m_bUseIllegalOpcodes = True Then

            e.ChangedRange.SetStyle(IllegalStyle, "(?i)\b(" &
                "ASO|RLA|LSE|RRA|AXS|LAX|DCM|INS|" &
                "ALR|ARR|XAA|OAL|" &
                "SAX|NOP|SKB|SKW|HLT|" &
                "TAS|SAY|XAS|AXA|ANC|LAS" &
            ")\b")

        End If

        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")
        ' set style for numbers
        e.ChangedRange.SetStyle(NumberStyle, "\b[0-9a-fA-F]*\b")
        ' comments
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline)

        e.ChangedRange.ClearFoldingMarkers()
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")

    End Sub

    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------------

    Public Sub CBMAssembly65816SyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)

        ' Highlights 65816 assembly source, with the same flag-dependent clearing as
        ' CBMAssemblySyntaxHighlight. The data words add long and longs, and the 65816 opcodes and
        ' directives share one keyword pattern. No IllegalStyle pattern is set in this method.
        FastColoredTextBox1.LeftBracket = "("c
        FastColoredTextBox1.RightBracket = ")"c

        If m_bUseIllegalOpcodes = True Then

            e.ChangedRange.ClearStyle(
                TextStyle,
                IllegalStyle,
                CommentStyle,
                DataStyle,
                NumberStyle,
                KeywordStyle,
                TODOStyle)

        Else

            e.ChangedRange.ClearStyle(
                TextStyle,
                CommentStyle,
                DataStyle,
                NumberStyle,
                KeywordStyle,
                TODOStyle)

        End If

        e.ChangedRange.SetStyle(CommentStyle, "(;|!-).*$", RegexOptions.Multiline) ' comments
        ' data    
        e.ChangedRange.SetStyle(DataStyle, "(?i)\b(bytes|byte|text|words|word|long|longs|fltp|bits|ptext|null|dcb|dcw|debug).*$", RegexOptions.Multiline)
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline) ' comments

        ' Only the opcode group is wrapped in \b; the directive alternatives after it have no
        ' leading boundary. Several directives include a trailing space, so align matches only
        ' when a space follows it.
        e.ChangedRange.SetStyle(KeywordStyle,
                            "(?i)\b(ADC|AND|ASL|" &
                            "BCC|BCS|BEQ|BIT|BMI|BNE|BPL|BRK|BVC|BVS|" &
                            "CLC|CLD|CLI|CLV|CMP|CPX|CPY|" &
                            "DEC|DEX|DEY|" &
                            "EOR|" &
                            "INC|INX|INY|" &
                            "JMP|JSR|" &
                            "LDA|LDX|LDY|LSR|" &
                            "NOP|" &
                            "ORA|" &
                            "PHA|PHP|PLA|PLP|" &
                            "COP|TSB|PHD|TRB|TCS|PLD|ORA|AND|AND|BIT|TSC|WDM|MVP|" &
                            "EOR|EOR|PHK|MVN|PHY|PER|STZ|RTL|ADC|ADC|STZ|PLY|" &
                            "BRA|BRL|STA|PHB|TXY|PLB|TYX|REP|CMP|WAI|STP|PEI|CMP|SBC|PEA|PLX|XCE|" &
                            "ROL|ROR|RTI|RTS|SBC|SEC|SED|SEI|STA|STX|STY|TAX|TAY|TSX|TXA|TCD|TDC|" &
                            "TXS|TYA|XBA|PHX|JML|COP|TSB|PHD|TRB|TCS|SEP" &
                            ")\b|#region\b|#endregion|align |incbin |zpopt |warning |noloadaddr|generateto |incasm |checksum |" &
                            "supercpu |longa |longi |debug |operator |charset |" &
                            "saveblock | and | or | not |repeat |endrepeat\b") ' keywords

        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")
        ' set style for numbers
        e.ChangedRange.SetStyle(NumberStyle, "\b[0-9a-fA-F]*\b")

        e.ChangedRange.ClearFoldingMarkers()
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")

    End Sub

#End Region

#Region "BREAKPOINTS"
    ''' <summary>
    ''' Get and Set pass the Collection reference itself. Changes made through the returned object,
    ''' including ClearBreakpoints, are seen by every holder of that reference, and assigning
    ''' replaces the instance the form works on.
    ''' </summary>
    Property Breakpoints As Collection
        Get
            Breakpoints = m_cBreakpoints
        End Get
        Set(value As Collection)
            m_cBreakpoints = value
        End Set
    End Property
#End Region

#Region "BOOKMARKS"
    ''' <summary>
    ''' Returns the same List(Of Integer) held in m_lBookmarks, so callers that modify it change the
    ''' form's list directly.
    ''' </summary>
    Property Bookmarks As List(Of Integer)
        Get
            Bookmarks = m_lBookmarks
        End Get
        Set(value As List(Of Integer))
            m_lBookmarks = value
        End Set
    End Property
#End Region

#Region "SELECTION"
    ''' <summary>
    ''' Stores the value in m_nSelStart only; nothing here moves the editor's selection.
    ''' </summary>
    Property SelectionStart As Integer
        Get
            SelectionStart = m_nSelStart
        End Get
        Set(value As Integer)
            m_nSelStart = value
        End Set
    End Property

    ''' <summary>
    ''' Paired with SelectionStart. The value is only stored, with no check against the text length.
    ''' </summary>
    Property SelectionLength As Integer
        Get
            SelectionLength = m_nSelLength
        End Get
        Set(value As Integer)
            m_nSelLength = value
        End Set
    End Property
#End Region

#Region "SOURCE TYPE"

    ''' <summary>
    ''' CBMBASICV2SyntaxHighlight reads this value through m_nSourceType, and only
    ''' Constants.sourceFileType.PBASIC widens the comment starters there. The Integer setter
    ''' accepts any value.
    ''' </summary>
    Property SourceType As Integer
        Get
            SourceType = m_nSourceType
        End Get
        Set(value As Integer)
            m_nSourceType = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps m_szFullName; the setter does no validation or normalisation.
    ''' </summary>
    Property Fullname As String
        Get
            Fullname = m_szFullName
        End Get
        Set(value As String)
            m_szFullName = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by m_bFileEdited, a flag separate from FileSaved; setting one does not change the
    ''' other.
    ''' </summary>
    Property FileEdited As Boolean
        Get
            FileEdited = m_bFileEdited
        End Get
        Set(value As Boolean)
            m_bFileEdited = value
        End Set
    End Property

#End Region

#Region "FILE CONTROL"
    ''' <summary>
    ''' Backed by m_bSaved, independent of FileEdited and PrgNeedsRebuild.
    ''' </summary>
    Property FileSaved As Boolean
        Get
            FileSaved = m_bSaved
        End Get
        Set(value As Boolean)
            m_bSaved = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes m_bTextChanged under another name. Code that sets this property and code that reads
    ''' m_bTextChanged directly share one flag.
    ''' </summary>
    Property PrgNeedsRebuild As Boolean
        Get
            PrgNeedsRebuild = m_bTextChanged
        End Get
        Set(value As Boolean)
            m_bTextChanged = value
        End Set
    End Property

#End Region

#Region "SUBROUTINES"

    ''' <summary>
    ''' Clear breakpoints info
    ''' </summary>
    Sub ClearBreakpoints()

        ' Empties the collection in place rather than replacing it, so a reference taken earlier
        ' from Breakpoints sees it empty. m_cBreakpoints must not be Nothing here, or the call
        ' throws a NullReferenceException.
        m_cBreakpoints.Clear()

    End Sub

#End Region

End Class
