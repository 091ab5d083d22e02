' Holds the lookup tables that translate between BASIC keyword text and single-byte token values
' from 128 to 255, and between control-code names and character byte values, plus the searches
' over those tables. Construction fills the screen-code table and the V3.5 keyword table. The
' expanded-keyword list stays empty until a caller invokes one of the public expanded loaders.
' Every search is a linear For Each over a Collection that returns the first matching entry, so
' the order of Add calls decides which name wins when two entries share a value. Because Option
' Compare Text is in effect, plain = comparisons and string Select Case ranges in this class
' ignore letter case, while the screen-code name lookups switch back to case-sensitive matching
' with StrComp and CompareMethod.Binary.
Option Compare Text

''' <summary>
''' One instance owns all four collections, and callers can read the public fields directly as well
''' as through the lookups. No loader clears a collection before appending to it, so calling a
''' loader twice on the same instance lists each entry twice; the searches still return the first
''' copy.
''' </summary>
Public Class CBasic

    ' -------- variables --------------------------------------
    Public m_cScreenCodes As New Collection
    ''' <summary>
    ''' After New this holds the V3.5 table, with one entry for every code from 128 to 253 plus 255.
    ''' Only 254 and values below 128 have no keyword here. FindToken and GetTokenString search this
    ''' list.
    ''' </summary>
    Public m_cKeywords As New Collection
    ''' <summary>
    ''' Filled only by LoadBasicV2ExpandedKeywords or LoadBasicV35ExpandedKeywords, and New leaves
    ''' it empty. FindToken and GetTokenString do not read this list.
    ''' </summary>
    Public m_cExpandedKeywords As New Collection

    Public m_cConstants As New Collection 'text constants
    ''' <summary>
    ''' Read by GetScreenCodeString. When True, a byte the table search did not find is returned as
    ''' whatever text the search left behind, with no braces or zero padding. LoadScreenCodes sets
    ''' it back to False.
    ''' </summary>
    Public m_bBasTextCodes As Boolean = False

    ' -------- functions ---------------------------------------
    Public Sub New()
        ' LoadScreenCodes as shown always returns True, so this warning does not appear. A False
        ' return would still let construction continue with whatever codes had been loaded.
        If LoadScreenCodes() = False Then
            MessageBox.Show("LoadScreenCodes() failure.", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        LoadConstants()
        ' Loads the V3.5 table into m_cKeywords, so from construction on FindToken and
        ' GetTokenString answer with V3.5 codes, e.g. FindToken("DO") gives 235.
        LoadBasicV35Keywords()
    End Sub
    ''' <summary>
    ''' Appends the V2 keyword set to m_cExpandedKeywords, grouped by keyword length from longest to
    ''' shortest: seven-, six- and five-character words, then four, three and two, then "=" and
    ''' {PI}. A scan that accepts the first entry whose text starts the input therefore picks GOSUB
    ''' (141) over GO (203) and INPUT# (132) over INPUT (133). Of the operator symbols, only "="
    ''' (178) is in this list.
    ''' </summary>
    Public Sub LoadBasicV2ExpandedKeywords()

        ' V2 shortcut keywords
        Me.m_cExpandedKeywords.Add(New cKeyWord("RESTORE", 140))   ' 8C
        Me.m_cExpandedKeywords.Add(New cKeyWord("RETURN", 142))    ' 8E
        Me.m_cExpandedKeywords.Add(New cKeyWord("VERIFY", 149))    ' 95
        Me.m_cExpandedKeywords.Add(New cKeyWord("PRINT#", 152))    ' 98
        Me.m_cExpandedKeywords.Add(New cKeyWord("INPUT#", 132))    ' 84
        Me.m_cExpandedKeywords.Add(New cKeyWord("RIGHT$", 201))    ' C9
        Me.m_cExpandedKeywords.Add(New cKeyWord("GOSUB", 141))     ' 8D
        Me.m_cExpandedKeywords.Add(New cKeyWord("INPUT", 133))     ' 85
        Me.m_cExpandedKeywords.Add(New cKeyWord("PRINT", 153))     ' 99
        Me.m_cExpandedKeywords.Add(New cKeyWord("CLOSE", 160))     ' A0
        Me.m_cExpandedKeywords.Add(New cKeyWord("LEFT$", 200))     ' C8

        ' V2 shortcut keywords 1 character
        Me.m_cExpandedKeywords.Add(New cKeyWord("NEXT", 130))  ' 82
        Me.m_cExpandedKeywords.Add(New cKeyWord("DATA", 131))  ' 83
        Me.m_cExpandedKeywords.Add(New cKeyWord("READ", 135))  ' 87
        Me.m_cExpandedKeywords.Add(New cKeyWord("GOTO", 137))  ' 89
        Me.m_cExpandedKeywords.Add(New cKeyWord("STOP", 144))  ' 90
        Me.m_cExpandedKeywords.Add(New cKeyWord("WAIT", 146))  ' 92
        Me.m_cExpandedKeywords.Add(New cKeyWord("LOAD", 147))  ' 93
        Me.m_cExpandedKeywords.Add(New cKeyWord("SAVE", 148))  ' 94
        Me.m_cExpandedKeywords.Add(New cKeyWord("POKE", 151))  ' 97
        Me.m_cExpandedKeywords.Add(New cKeyWord("CONT", 154))  ' 9A
        Me.m_cExpandedKeywords.Add(New cKeyWord("LIST", 155))  ' 9B
        Me.m_cExpandedKeywords.Add(New cKeyWord("OPEN", 159))  ' 9F
        Me.m_cExpandedKeywords.Add(New cKeyWord("STEP", 169))  ' A9
        Me.m_cExpandedKeywords.Add(New cKeyWord("THEN", 167))  ' A7
        Me.m_cExpandedKeywords.Add(New cKeyWord("PEEK", 194))  ' C2
        Me.m_cExpandedKeywords.Add(New cKeyWord("STR$", 196))  ' C4
        Me.m_cExpandedKeywords.Add(New cKeyWord("CHR$", 199))  ' C7
        Me.m_cExpandedKeywords.Add(New cKeyWord("MID$", 202))  ' CA
        Me.m_cExpandedKeywords.Add(New cKeyWord("SPC(", 166))  ' A6
        Me.m_cExpandedKeywords.Add(New cKeyWord("TAB(", 163))  ' A3
        Me.m_cExpandedKeywords.Add(New cKeyWord("END", 128))   ' 80
        Me.m_cExpandedKeywords.Add(New cKeyWord("FOR", 129))   ' 81
        Me.m_cExpandedKeywords.Add(New cKeyWord("DIM", 134))   ' 86
        Me.m_cExpandedKeywords.Add(New cKeyWord("LET", 136))   ' 88
        Me.m_cExpandedKeywords.Add(New cKeyWord("RUN", 138))   ' 8A
        Me.m_cExpandedKeywords.Add(New cKeyWord("REM", 143))   ' 8F
        Me.m_cExpandedKeywords.Add(New cKeyWord("DEF", 150))   ' 96
        Me.m_cExpandedKeywords.Add(New cKeyWord("CLR", 156))   ' 9C
        Me.m_cExpandedKeywords.Add(New cKeyWord("CMD", 157))   ' 9D
        Me.m_cExpandedKeywords.Add(New cKeyWord("SYS", 158))   ' 9E
        Me.m_cExpandedKeywords.Add(New cKeyWord("GET", 161))   ' A1
        Me.m_cExpandedKeywords.Add(New cKeyWord("NEW", 162))   ' A2
        Me.m_cExpandedKeywords.Add(New cKeyWord("NOT", 168))   ' A8
        Me.m_cExpandedKeywords.Add(New cKeyWord("AND", 175))   ' AF
        Me.m_cExpandedKeywords.Add(New cKeyWord("SGN", 180))   ' B4
        Me.m_cExpandedKeywords.Add(New cKeyWord("INT", 181))   ' B5
        Me.m_cExpandedKeywords.Add(New cKeyWord("ABS", 182))   ' B6
        Me.m_cExpandedKeywords.Add(New cKeyWord("USR", 183))   ' B7
        Me.m_cExpandedKeywords.Add(New cKeyWord("FRE", 184))   ' B8
        Me.m_cExpandedKeywords.Add(New cKeyWord("POS", 185))   ' B9
        Me.m_cExpandedKeywords.Add(New cKeyWord("SQR", 186))   ' BA
        Me.m_cExpandedKeywords.Add(New cKeyWord("RND", 187))   ' BB
        Me.m_cExpandedKeywords.Add(New cKeyWord("LOG", 188))   ' BC
        Me.m_cExpandedKeywords.Add(New cKeyWord("EXP", 189))   ' BD
        Me.m_cExpandedKeywords.Add(New cKeyWord("COS", 190))   ' BE
        Me.m_cExpandedKeywords.Add(New cKeyWord("SIN", 191))   ' BF
        Me.m_cExpandedKeywords.Add(New cKeyWord("TAN", 192))   ' C0
        Me.m_cExpandedKeywords.Add(New cKeyWord("ATN", 193))   ' C1
        Me.m_cExpandedKeywords.Add(New cKeyWord("LEN", 195))   ' C3
        Me.m_cExpandedKeywords.Add(New cKeyWord("VAL", 197))   ' C5
        Me.m_cExpandedKeywords.Add(New cKeyWord("ASC", 198))   ' C6
        ' GO comes after GOTO and GOSUB, so a first-prefix scan in this order reads GOTO as one
        ' token instead of GO followed by TO.
        Me.m_cExpandedKeywords.Add(New cKeyWord("GO", 203))    ' CB
        Me.m_cExpandedKeywords.Add(New cKeyWord("IF", 139))    ' 8B
        Me.m_cExpandedKeywords.Add(New cKeyWord("TO", 164))    ' A4
        Me.m_cExpandedKeywords.Add(New cKeyWord("ON", 145))    ' 91
        Me.m_cExpandedKeywords.Add(New cKeyWord("FN", 165))    ' A5
        Me.m_cExpandedKeywords.Add(New cKeyWord("OR", 176))    ' B0
        Me.m_cExpandedKeywords.Add(New cKeyWord("=", 178))     ' B2
        ' {PI} is stored as literal brace-wrapped text, so it matches only where the source spells
        ' the symbol out in braces; its token is 255.
        Me.m_cExpandedKeywords.Add(New cKeyWord("{PI}", 255))  ' FF

    End Sub
    ''' <summary>
    ''' Appends the V3.5 set, which contains every V2 word at the same code. It is again ordered
    ''' longest first, starting with the nine-letter DIRECTORY (238), and unlike the V2 expanded
    ''' list it ends with all eight operator symbols from + (170) to &lt; (179). It adds the same
    ''' words and codes as LoadBasicV35Keywords but targets m_cExpandedKeywords. Calling it after
    ''' the V2 loader leaves shared words such as PRINT listed twice.
    ''' </summary>
    Public Sub LoadBasicV35ExpandedKeywords()

        ' V3.5 shortcut keywords
        Me.m_cExpandedKeywords.Add(New cKeyWord("DIRECTORY", 238)) ' EE
        Me.m_cExpandedKeywords.Add(New cKeyWord("RENUMBER", 248))  ' F8
        ' RESTORE keeps the code it has in the V2 lists (140), as do all the V2 words here, so
        ' text valid under both versions becomes the same byte.
        Me.m_cExpandedKeywords.Add(New cKeyWord("RESTORE", 140))   ' 8C
        Me.m_cExpandedKeywords.Add(New cKeyWord("MONITOR", 250))   ' FA
        Me.m_cExpandedKeywords.Add(New cKeyWord("GRAPHIC", 222))   ' DE
        Me.m_cExpandedKeywords.Add(New cKeyWord("SCRATCH", 242))   ' F2
        Me.m_cExpandedKeywords.Add(New cKeyWord("COLLECT", 243))   ' F3
        Me.m_cExpandedKeywords.Add(New cKeyWord("RETURN", 142))    ' 8E
        Me.m_cExpandedKeywords.Add(New cKeyWord("VERIFY", 149))    ' 95
        Me.m_cExpandedKeywords.Add(New cKeyWord("PRINT#", 152))    ' 98
        Me.m_cExpandedKeywords.Add(New cKeyWord("INPUT#", 132))    ' 84
        Me.m_cExpandedKeywords.Add(New cKeyWord("RIGHT$", 201))    ' C9
        Me.m_cExpandedKeywords.Add(New cKeyWord("CIRCLE", 226))    ' E2
        Me.m_cExpandedKeywords.Add(New cKeyWord("GSHAPE", 227))    ' E3
        Me.m_cExpandedKeywords.Add(New cKeyWord("SSHAPE", 228))    ' E4
        Me.m_cExpandedKeywords.Add(New cKeyWord("RESUME", 214))    ' D6
        Me.m_cExpandedKeywords.Add(New cKeyWord("LOCATE", 230))    ' E6
        Me.m_cExpandedKeywords.Add(New cKeyWord("SCNCLR", 232))    ' E8
        Me.m_cExpandedKeywords.Add(New cKeyWord("HEADER", 241))    ' F1
        Me.m_cExpandedKeywords.Add(New cKeyWord("RENAME", 245))    ' F5
        Me.m_cExpandedKeywords.Add(New cKeyWord("BACKUP", 246))    ' F6
        Me.m_cExpandedKeywords.Add(New cKeyWord("DELETE", 247))    ' F7
        Me.m_cExpandedKeywords.Add(New cKeyWord("GOSUB", 141))     ' 8D
        Me.m_cExpandedKeywords.Add(New cKeyWord("INPUT", 133))     ' 85
        Me.m_cExpandedKeywords.Add(New cKeyWord("PRINT", 153))     ' 99
        Me.m_cExpandedKeywords.Add(New cKeyWord("CLOSE", 160))     ' A0
        Me.m_cExpandedKeywords.Add(New cKeyWord("LEFT$", 200))     ' C8
        Me.m_cExpandedKeywords.Add(New cKeyWord("TROFF", 217))     ' D9
        Me.m_cExpandedKeywords.Add(New cKeyWord("INSTR", 212))     ' D4
        Me.m_cExpandedKeywords.Add(New cKeyWord("SOUND", 218))     ' DA
        Me.m_cExpandedKeywords.Add(New cKeyWord("PUDEF", 221))     ' DD
        Me.m_cExpandedKeywords.Add(New cKeyWord("PAINT", 223))     ' DF
        Me.m_cExpandedKeywords.Add(New cKeyWord("COLOR", 231))     ' E7
        Me.m_cExpandedKeywords.Add(New cKeyWord("SCALE", 233))     ' E9
        Me.m_cExpandedKeywords.Add(New cKeyWord("DSAVE", 239))     ' EF
        Me.m_cExpandedKeywords.Add(New cKeyWord("DLOAD", 240))     ' F0
        Me.m_cExpandedKeywords.Add(New cKeyWord("USING", 251))     ' FB
        Me.m_cExpandedKeywords.Add(New cKeyWord("UNTIL", 252))     ' FC
        Me.m_cExpandedKeywords.Add(New cKeyWord("WHILE", 253))     ' FD

        ' V3.5 shortcut keywords 1 character
        Me.m_cExpandedKeywords.Add(New cKeyWord("NEXT", 130))  ' 82
        Me.m_cExpandedKeywords.Add(New cKeyWord("DATA", 131))  ' 83
        Me.m_cExpandedKeywords.Add(New cKeyWord("READ", 135))  ' 87
        Me.m_cExpandedKeywords.Add(New cKeyWord("GOTO", 137))  ' 89
        Me.m_cExpandedKeywords.Add(New cKeyWord("STOP", 144))  ' 90
        Me.m_cExpandedKeywords.Add(New cKeyWord("WAIT", 146))  ' 92
        Me.m_cExpandedKeywords.Add(New cKeyWord("LOAD", 147))  ' 93
        Me.m_cExpandedKeywords.Add(New cKeyWord("SAVE", 148))  ' 94
        Me.m_cExpandedKeywords.Add(New cKeyWord("POKE", 151))  ' 97
        Me.m_cExpandedKeywords.Add(New cKeyWord("CONT", 154))  ' 9A
        Me.m_cExpandedKeywords.Add(New cKeyWord("LIST", 155))  ' 9B
        Me.m_cExpandedKeywords.Add(New cKeyWord("OPEN", 159))  ' 9F
        Me.m_cExpandedKeywords.Add(New cKeyWord("STEP", 169))  ' A9
        Me.m_cExpandedKeywords.Add(New cKeyWord("THEN", 167))  ' A7
        Me.m_cExpandedKeywords.Add(New cKeyWord("PEEK", 194))  ' C2
        Me.m_cExpandedKeywords.Add(New cKeyWord("STR$", 196))  ' C4
        Me.m_cExpandedKeywords.Add(New cKeyWord("CHR$", 199))  ' C7
        Me.m_cExpandedKeywords.Add(New cKeyWord("MID$", 202))  ' CA
        Me.m_cExpandedKeywords.Add(New cKeyWord("SPC(", 166))  ' A6
        Me.m_cExpandedKeywords.Add(New cKeyWord("TAB(", 163))  ' A3
        ' The four-letter words added in V3.5, RCLR through TRON, sit with the other four-letter
        ' entries so the longest-first ordering still holds.
        Me.m_cExpandedKeywords.Add(New cKeyWord("RCLR", 205))  ' CD
        Me.m_cExpandedKeywords.Add(New cKeyWord("RLUM", 206))  ' CE
        Me.m_cExpandedKeywords.Add(New cKeyWord("RDOT", 208))  ' D0
        Me.m_cExpandedKeywords.Add(New cKeyWord("HEX$", 210))  ' D2
        Me.m_cExpandedKeywords.Add(New cKeyWord("ERR$", 211))  ' D3
        Me.m_cExpandedKeywords.Add(New cKeyWord("ELSE", 213))  ' D5
        Me.m_cExpandedKeywords.Add(New cKeyWord("AUTO", 220))  ' DC
        Me.m_cExpandedKeywords.Add(New cKeyWord("CHAR", 224))  ' E0
        Me.m_cExpandedKeywords.Add(New cKeyWord("DRAW", 229))  ' E5
        Me.m_cExpandedKeywords.Add(New cKeyWord("HELP", 234))  ' EA
        Me.m_cExpandedKeywords.Add(New cKeyWord("LOOP", 236))  ' EC
        Me.m_cExpandedKeywords.Add(New cKeyWord("EXIT", 237))  ' ED
        Me.m_cExpandedKeywords.Add(New cKeyWord("COPY", 244))  ' F4
        Me.m_cExpandedKeywords.Add(New cKeyWord("TRAP", 215))  ' D7
        Me.m_cExpandedKeywords.Add(New cKeyWord("TRON", 216))  ' D8
        Me.m_cExpandedKeywords.Add(New cKeyWord("END", 128))   ' 80
        Me.m_cExpandedKeywords.Add(New cKeyWord("FOR", 129))   ' 81
        Me.m_cExpandedKeywords.Add(New cKeyWord("DIM", 134))   ' 86
        Me.m_cExpandedKeywords.Add(New cKeyWord("LET", 136))   ' 88
        Me.m_cExpandedKeywords.Add(New cKeyWord("RUN", 138))   ' 8A
        Me.m_cExpandedKeywords.Add(New cKeyWord("REM", 143))   ' 8F
        Me.m_cExpandedKeywords.Add(New cKeyWord("DEF", 150))   ' 96
        Me.m_cExpandedKeywords.Add(New cKeyWord("CLR", 156))   ' 9C
        Me.m_cExpandedKeywords.Add(New cKeyWord("CMD", 157))   ' 9D
        Me.m_cExpandedKeywords.Add(New cKeyWord("SYS", 158))   ' 9E
        Me.m_cExpandedKeywords.Add(New cKeyWord("GET", 161))   ' A1
        Me.m_cExpandedKeywords.Add(New cKeyWord("NEW", 162))   ' A2
        Me.m_cExpandedKeywords.Add(New cKeyWord("NOT", 168))   ' A8
        Me.m_cExpandedKeywords.Add(New cKeyWord("AND", 175))   ' AF
        Me.m_cExpandedKeywords.Add(New cKeyWord("SGN", 180))   ' B4
        Me.m_cExpandedKeywords.Add(New cKeyWord("INT", 181))   ' B5
        Me.m_cExpandedKeywords.Add(New cKeyWord("ABS", 182))   ' B6
        Me.m_cExpandedKeywords.Add(New cKeyWord("USR", 183))   ' B7
        Me.m_cExpandedKeywords.Add(New cKeyWord("FRE", 184))   ' B8
        Me.m_cExpandedKeywords.Add(New cKeyWord("POS", 185))   ' B9
        Me.m_cExpandedKeywords.Add(New cKeyWord("SQR", 186))   ' BA
        Me.m_cExpandedKeywords.Add(New cKeyWord("RND", 187))   ' BB
        Me.m_cExpandedKeywords.Add(New cKeyWord("LOG", 188))   ' BC
        Me.m_cExpandedKeywords.Add(New cKeyWord("EXP", 189))   ' BD
        Me.m_cExpandedKeywords.Add(New cKeyWord("COS", 190))   ' BE
        Me.m_cExpandedKeywords.Add(New cKeyWord("SIN", 191))   ' BF
        Me.m_cExpandedKeywords.Add(New cKeyWord("TAN", 192))   ' C0
        Me.m_cExpandedKeywords.Add(New cKeyWord("ATN", 193))   ' C1
        Me.m_cExpandedKeywords.Add(New cKeyWord("LEN", 195))   ' C3
        Me.m_cExpandedKeywords.Add(New cKeyWord("VAL", 197))   ' C5
        Me.m_cExpandedKeywords.Add(New cKeyWord("ASC", 198))   ' C6
        Me.m_cExpandedKeywords.Add(New cKeyWord("RGR", 204))   ' CC
        Me.m_cExpandedKeywords.Add(New cKeyWord("JOY", 207))   ' CF
        Me.m_cExpandedKeywords.Add(New cKeyWord("DEC", 209))   ' D1
        Me.m_cExpandedKeywords.Add(New cKeyWord("VOL", 219))   ' DB
        Me.m_cExpandedKeywords.Add(New cKeyWord("BOX", 225))   ' E1
        Me.m_cExpandedKeywords.Add(New cKeyWord("KEY", 249))   ' F9
        Me.m_cExpandedKeywords.Add(New cKeyWord("GO", 203))    ' CB
        Me.m_cExpandedKeywords.Add(New cKeyWord("IF", 139))    ' 8B
        Me.m_cExpandedKeywords.Add(New cKeyWord("TO", 164))    ' A4
        Me.m_cExpandedKeywords.Add(New cKeyWord("ON", 145))    ' 91
        Me.m_cExpandedKeywords.Add(New cKeyWord("FN", 165))    ' A5
        Me.m_cExpandedKeywords.Add(New cKeyWord("OR", 176))    ' B0
        Me.m_cExpandedKeywords.Add(New cKeyWord("DO", 235))    ' EB
        ' The operator symbols are single characters and come after every alphabetic keyword, so a
        ' prefix scan in this order reaches them only when no word matched.
        Me.m_cExpandedKeywords.Add(New cKeyWord("+", 170))     ' AA
        Me.m_cExpandedKeywords.Add(New cKeyWord("-", 171))     ' AB
        Me.m_cExpandedKeywords.Add(New cKeyWord("*", 172))     ' AC
        Me.m_cExpandedKeywords.Add(New cKeyWord("/", 173))     ' AD
        Me.m_cExpandedKeywords.Add(New cKeyWord("^", 174))     ' AE
        Me.m_cExpandedKeywords.Add(New cKeyWord(">", 177))     ' B1
        Me.m_cExpandedKeywords.Add(New cKeyWord("=", 178))     ' B2
        Me.m_cExpandedKeywords.Add(New cKeyWord("<", 179))     ' B3
        Me.m_cExpandedKeywords.Add(New cKeyWord("{PI}", 255))  ' FF

    End Sub

    ''' <summary>
    ''' Fills m_cKeywords with the V2 set: the words of LoadBasicV2ExpandedKeywords plus the
    ''' operators +, -, *, /, ^, &gt; and &lt;, covering every code from 128 to 203 and 255. Adding
    ''' it to a collection that already holds the V3.5 table would duplicate each shared code, and
    ''' GetTokenString would return whichever copy came first.
    ''' </summary>
    Private Sub LoadBasicV2Keywords()

        ' V2 shortcut keywords
        Me.m_cKeywords.Add(New cKeyWord("RESTORE", 140))   ' 8C
        Me.m_cKeywords.Add(New cKeyWord("RETURN", 142))    ' 8E
        Me.m_cKeywords.Add(New cKeyWord("VERIFY", 149))    ' 95
        Me.m_cKeywords.Add(New cKeyWord("PRINT#", 152))    ' 98
        Me.m_cKeywords.Add(New cKeyWord("INPUT#", 132))    ' 84
        Me.m_cKeywords.Add(New cKeyWord("RIGHT$", 201))    ' C9
        Me.m_cKeywords.Add(New cKeyWord("GOSUB", 141))     ' 8D
        Me.m_cKeywords.Add(New cKeyWord("INPUT", 133))     ' 85
        Me.m_cKeywords.Add(New cKeyWord("PRINT", 153))     ' 99
        Me.m_cKeywords.Add(New cKeyWord("CLOSE", 160))     ' A0
        Me.m_cKeywords.Add(New cKeyWord("LEFT$", 200))     ' C8

        ' V2 shortcut keywords 1 character
        Me.m_cKeywords.Add(New cKeyWord("NEXT", 130))  ' 82
        Me.m_cKeywords.Add(New cKeyWord("DATA", 131))  ' 83
        Me.m_cKeywords.Add(New cKeyWord("READ", 135))  ' 87
        Me.m_cKeywords.Add(New cKeyWord("GOTO", 137))  ' 89
        Me.m_cKeywords.Add(New cKeyWord("STOP", 144))  ' 90
        Me.m_cKeywords.Add(New cKeyWord("WAIT", 146))  ' 92
        Me.m_cKeywords.Add(New cKeyWord("LOAD", 147))  ' 93
        Me.m_cKeywords.Add(New cKeyWord("SAVE", 148))  ' 94
        Me.m_cKeywords.Add(New cKeyWord("POKE", 151))  ' 97
        Me.m_cKeywords.Add(New cKeyWord("CONT", 154))  ' 9A
        Me.m_cKeywords.Add(New cKeyWord("LIST", 155))  ' 9B
        Me.m_cKeywords.Add(New cKeyWord("OPEN", 159))  ' 9F
        Me.m_cKeywords.Add(New cKeyWord("STEP", 169))  ' A9
        Me.m_cKeywords.Add(New cKeyWord("THEN", 167))  ' A7
        Me.m_cKeywords.Add(New cKeyWord("PEEK", 194))  ' C2
        Me.m_cKeywords.Add(New cKeyWord("STR$", 196))  ' C4
        Me.m_cKeywords.Add(New cKeyWord("CHR$", 199))  ' C7
        Me.m_cKeywords.Add(New cKeyWord("MID$", 202))  ' CA
        Me.m_cKeywords.Add(New cKeyWord("SPC(", 166))  ' A6
        Me.m_cKeywords.Add(New cKeyWord("TAB(", 163))  ' A3
        Me.m_cKeywords.Add(New cKeyWord("END", 128))   ' 80
        Me.m_cKeywords.Add(New cKeyWord("FOR", 129))   ' 81
        Me.m_cKeywords.Add(New cKeyWord("DIM", 134))   ' 86
        Me.m_cKeywords.Add(New cKeyWord("LET", 136))   ' 88
        Me.m_cKeywords.Add(New cKeyWord("RUN", 138))   ' 8A
        Me.m_cKeywords.Add(New cKeyWord("REM", 143))   ' 8F
        Me.m_cKeywords.Add(New cKeyWord("DEF", 150))   ' 96
        Me.m_cKeywords.Add(New cKeyWord("CLR", 156))   ' 9C
        Me.m_cKeywords.Add(New cKeyWord("CMD", 157))   ' 9D
        Me.m_cKeywords.Add(New cKeyWord("SYS", 158))   ' 9E
        Me.m_cKeywords.Add(New cKeyWord("GET", 161))   ' A1
        Me.m_cKeywords.Add(New cKeyWord("NEW", 162))   ' A2
        Me.m_cKeywords.Add(New cKeyWord("NOT", 168))   ' A8
        Me.m_cKeywords.Add(New cKeyWord("AND", 175))   ' AF
        Me.m_cKeywords.Add(New cKeyWord("SGN", 180))   ' B4
        Me.m_cKeywords.Add(New cKeyWord("INT", 181))   ' B5
        Me.m_cKeywords.Add(New cKeyWord("ABS", 182))   ' B6
        Me.m_cKeywords.Add(New cKeyWord("USR", 183))   ' B7
        Me.m_cKeywords.Add(New cKeyWord("FRE", 184))   ' B8
        Me.m_cKeywords.Add(New cKeyWord("POS", 185))   ' B9
        Me.m_cKeywords.Add(New cKeyWord("SQR", 186))   ' BA
        Me.m_cKeywords.Add(New cKeyWord("RND", 187))   ' BB
        Me.m_cKeywords.Add(New cKeyWord("LOG", 188))   ' BC
        Me.m_cKeywords.Add(New cKeyWord("EXP", 189))   ' BD
        Me.m_cKeywords.Add(New cKeyWord("COS", 190))   ' BE
        Me.m_cKeywords.Add(New cKeyWord("SIN", 191))   ' BF
        Me.m_cKeywords.Add(New cKeyWord("TAN", 192))   ' C0
        Me.m_cKeywords.Add(New cKeyWord("ATN", 193))   ' C1
        Me.m_cKeywords.Add(New cKeyWord("LEN", 195))   ' C3
        Me.m_cKeywords.Add(New cKeyWord("VAL", 197))   ' C5
        Me.m_cKeywords.Add(New cKeyWord("ASC", 198))   ' C6
        Me.m_cKeywords.Add(New cKeyWord("GO", 203))    ' CB
        Me.m_cKeywords.Add(New cKeyWord("IF", 139))    ' 8B
        Me.m_cKeywords.Add(New cKeyWord("TO", 164))    ' A4
        Me.m_cKeywords.Add(New cKeyWord("ON", 145))    ' 91
        Me.m_cKeywords.Add(New cKeyWord("FN", 165))    ' A5
        Me.m_cKeywords.Add(New cKeyWord("OR", 176))    ' B0
        ' This table includes the operator symbols, so FindToken("+") gives 170 whether
        ' m_cKeywords holds this set or the V3.5 one.
        Me.m_cKeywords.Add(New cKeyWord("+", 170))     ' AA
        Me.m_cKeywords.Add(New cKeyWord("-", 171))     ' AB
        Me.m_cKeywords.Add(New cKeyWord("*", 172))     ' AC
        Me.m_cKeywords.Add(New cKeyWord("/", 173))     ' AD
        Me.m_cKeywords.Add(New cKeyWord("^", 174))     ' AE
        Me.m_cKeywords.Add(New cKeyWord(">", 177))     ' B1
        Me.m_cKeywords.Add(New cKeyWord("=", 178))     ' B2
        Me.m_cKeywords.Add(New cKeyWord("<", 179))     ' B3
        Me.m_cKeywords.Add(New cKeyWord("{PI}", 255))  ' FF

    End Sub
    ''' <summary>
    ''' Called from New to populate m_cKeywords. Each code from 128 to 253 plus 255 appears exactly
    ''' once, so over this table GetTokenString inverts FindToken, e.g. "DIRECTORY" gives 238 and
    ''' 238 gives back "DIRECTORY". Entries run from the longest keyword to the shortest, then the
    ''' operators.
    ''' </summary>
    Private Sub LoadBasicV35Keywords()

        ' V3.5 shortcut keywords
        Me.m_cKeywords.Add(New cKeyWord("DIRECTORY", 238)) ' EE
        Me.m_cKeywords.Add(New cKeyWord("RENUMBER", 248))  ' F8
        Me.m_cKeywords.Add(New cKeyWord("RESTORE", 140))   ' 8C
        Me.m_cKeywords.Add(New cKeyWord("MONITOR", 250))   ' FA
        Me.m_cKeywords.Add(New cKeyWord("GRAPHIC", 222))   ' DE
        Me.m_cKeywords.Add(New cKeyWord("SCRATCH", 242))   ' F2
        Me.m_cKeywords.Add(New cKeyWord("COLLECT", 243))   ' F3
        Me.m_cKeywords.Add(New cKeyWord("RETURN", 142))    ' 8E
        Me.m_cKeywords.Add(New cKeyWord("VERIFY", 149))    ' 95
        Me.m_cKeywords.Add(New cKeyWord("PRINT#", 152))    ' 98
        Me.m_cKeywords.Add(New cKeyWord("INPUT#", 132))    ' 84
        Me.m_cKeywords.Add(New cKeyWord("RIGHT$", 201))    ' C9
        Me.m_cKeywords.Add(New cKeyWord("CIRCLE", 226))    ' E2
        Me.m_cKeywords.Add(New cKeyWord("GSHAPE", 227))    ' E3
        Me.m_cKeywords.Add(New cKeyWord("SSHAPE", 228))    ' E4
        Me.m_cKeywords.Add(New cKeyWord("RESUME", 214))    ' D6
        Me.m_cKeywords.Add(New cKeyWord("LOCATE", 230))    ' E6
        Me.m_cKeywords.Add(New cKeyWord("SCNCLR", 232))    ' E8
        Me.m_cKeywords.Add(New cKeyWord("HEADER", 241))    ' F1
        Me.m_cKeywords.Add(New cKeyWord("RENAME", 245))    ' F5
        Me.m_cKeywords.Add(New cKeyWord("BACKUP", 246))    ' F6
        Me.m_cKeywords.Add(New cKeyWord("DELETE", 247))    ' F7
        Me.m_cKeywords.Add(New cKeyWord("GOSUB", 141))     ' 8D
        Me.m_cKeywords.Add(New cKeyWord("INPUT", 133))     ' 85
        Me.m_cKeywords.Add(New cKeyWord("PRINT", 153))     ' 99
        Me.m_cKeywords.Add(New cKeyWord("CLOSE", 160))     ' A0
        Me.m_cKeywords.Add(New cKeyWord("LEFT$", 200))     ' C8
        Me.m_cKeywords.Add(New cKeyWord("TROFF", 217))     ' D9
        Me.m_cKeywords.Add(New cKeyWord("INSTR", 212))     ' D4
        Me.m_cKeywords.Add(New cKeyWord("SOUND", 218))     ' DA
        Me.m_cKeywords.Add(New cKeyWord("PUDEF", 221))     ' DD
        Me.m_cKeywords.Add(New cKeyWord("PAINT", 223))     ' DF
        Me.m_cKeywords.Add(New cKeyWord("COLOR", 231))     ' E7
        Me.m_cKeywords.Add(New cKeyWord("SCALE", 233))     ' E9
        Me.m_cKeywords.Add(New cKeyWord("DSAVE", 239))     ' EF
        Me.m_cKeywords.Add(New cKeyWord("DLOAD", 240))     ' F0
        Me.m_cKeywords.Add(New cKeyWord("USING", 251))     ' FB
        Me.m_cKeywords.Add(New cKeyWord("UNTIL", 252))     ' FC
        Me.m_cKeywords.Add(New cKeyWord("WHILE", 253))     ' FD

        ' V3.5 shortcut keywords 1 character
        Me.m_cKeywords.Add(New cKeyWord("NEXT", 130))  ' 82
        Me.m_cKeywords.Add(New cKeyWord("DATA", 131))  ' 83
        Me.m_cKeywords.Add(New cKeyWord("READ", 135))  ' 87
        Me.m_cKeywords.Add(New cKeyWord("GOTO", 137))  ' 89
        Me.m_cKeywords.Add(New cKeyWord("STOP", 144))  ' 90
        Me.m_cKeywords.Add(New cKeyWord("WAIT", 146))  ' 92
        Me.m_cKeywords.Add(New cKeyWord("LOAD", 147))  ' 93
        Me.m_cKeywords.Add(New cKeyWord("SAVE", 148))  ' 94
        Me.m_cKeywords.Add(New cKeyWord("POKE", 151))  ' 97
        Me.m_cKeywords.Add(New cKeyWord("CONT", 154))  ' 9A
        Me.m_cKeywords.Add(New cKeyWord("LIST", 155))  ' 9B
        Me.m_cKeywords.Add(New cKeyWord("OPEN", 159))  ' 9F
        Me.m_cKeywords.Add(New cKeyWord("STEP", 169))  ' A9
        Me.m_cKeywords.Add(New cKeyWord("THEN", 167))  ' A7
        Me.m_cKeywords.Add(New cKeyWord("PEEK", 194))  ' C2
        Me.m_cKeywords.Add(New cKeyWord("STR$", 196))  ' C4
        Me.m_cKeywords.Add(New cKeyWord("CHR$", 199))  ' C7
        Me.m_cKeywords.Add(New cKeyWord("MID$", 202))  ' CA
        Me.m_cKeywords.Add(New cKeyWord("SPC(", 166))  ' A6
        Me.m_cKeywords.Add(New cKeyWord("TAB(", 163))  ' A3
        Me.m_cKeywords.Add(New cKeyWord("RCLR", 205))  ' CD
        Me.m_cKeywords.Add(New cKeyWord("RLUM", 206))  ' CE
        Me.m_cKeywords.Add(New cKeyWord("RDOT", 208))  ' D0
        Me.m_cKeywords.Add(New cKeyWord("HEX$", 210))  ' D2
        Me.m_cKeywords.Add(New cKeyWord("ERR$", 211))  ' D3
        Me.m_cKeywords.Add(New cKeyWord("ELSE", 213))  ' D5
        Me.m_cKeywords.Add(New cKeyWord("AUTO", 220))  ' DC
        Me.m_cKeywords.Add(New cKeyWord("CHAR", 224))  ' E0
        Me.m_cKeywords.Add(New cKeyWord("DRAW", 229))  ' E5
        Me.m_cKeywords.Add(New cKeyWord("HELP", 234))  ' EA
        Me.m_cKeywords.Add(New cKeyWord("LOOP", 236))  ' EC
        Me.m_cKeywords.Add(New cKeyWord("EXIT", 237))  ' ED
        Me.m_cKeywords.Add(New cKeyWord("COPY", 244))  ' F4
        Me.m_cKeywords.Add(New cKeyWord("TRAP", 215))  ' D7
        Me.m_cKeywords.Add(New cKeyWord("TRON", 216))  ' D8
        Me.m_cKeywords.Add(New cKeyWord("END", 128))   ' 80
        Me.m_cKeywords.Add(New cKeyWord("FOR", 129))   ' 81
        Me.m_cKeywords.Add(New cKeyWord("DIM", 134))   ' 86
        Me.m_cKeywords.Add(New cKeyWord("LET", 136))   ' 88
        Me.m_cKeywords.Add(New cKeyWord("RUN", 138))   ' 8A
        Me.m_cKeywords.Add(New cKeyWord("REM", 143))   ' 8F
        Me.m_cKeywords.Add(New cKeyWord("DEF", 150))   ' 96
        Me.m_cKeywords.Add(New cKeyWord("CLR", 156))   ' 9C
        Me.m_cKeywords.Add(New cKeyWord("CMD", 157))   ' 9D
        Me.m_cKeywords.Add(New cKeyWord("SYS", 158))   ' 9E
        Me.m_cKeywords.Add(New cKeyWord("GET", 161))   ' A1
        Me.m_cKeywords.Add(New cKeyWord("NEW", 162))   ' A2
        Me.m_cKeywords.Add(New cKeyWord("NOT", 168))   ' A8
        Me.m_cKeywords.Add(New cKeyWord("AND", 175))   ' AF
        Me.m_cKeywords.Add(New cKeyWord("SGN", 180))   ' B4
        Me.m_cKeywords.Add(New cKeyWord("INT", 181))   ' B5
        Me.m_cKeywords.Add(New cKeyWord("ABS", 182))   ' B6
        Me.m_cKeywords.Add(New cKeyWord("USR", 183))   ' B7
        Me.m_cKeywords.Add(New cKeyWord("FRE", 184))   ' B8
        Me.m_cKeywords.Add(New cKeyWord("POS", 185))   ' B9
        Me.m_cKeywords.Add(New cKeyWord("SQR", 186))   ' BA
        Me.m_cKeywords.Add(New cKeyWord("RND", 187))   ' BB
        Me.m_cKeywords.Add(New cKeyWord("LOG", 188))   ' BC
        Me.m_cKeywords.Add(New cKeyWord("EXP", 189))   ' BD
        Me.m_cKeywords.Add(New cKeyWord("COS", 190))   ' BE
        Me.m_cKeywords.Add(New cKeyWord("SIN", 191))   ' BF
        Me.m_cKeywords.Add(New cKeyWord("TAN", 192))   ' C0
        Me.m_cKeywords.Add(New cKeyWord("ATN", 193))   ' C1
        Me.m_cKeywords.Add(New cKeyWord("LEN", 195))   ' C3
        Me.m_cKeywords.Add(New cKeyWord("VAL", 197))   ' C5
        Me.m_cKeywords.Add(New cKeyWord("ASC", 198))   ' C6
        Me.m_cKeywords.Add(New cKeyWord("RGR", 204))   ' CC
        Me.m_cKeywords.Add(New cKeyWord("JOY", 207))   ' CF
        Me.m_cKeywords.Add(New cKeyWord("DEC", 209))   ' D1
        Me.m_cKeywords.Add(New cKeyWord("VOL", 219))   ' DB
        Me.m_cKeywords.Add(New cKeyWord("BOX", 225))   ' E1
        Me.m_cKeywords.Add(New cKeyWord("KEY", 249))   ' F9
        Me.m_cKeywords.Add(New cKeyWord("GO", 203))    ' CB
        Me.m_cKeywords.Add(New cKeyWord("IF", 139))    ' 8B
        Me.m_cKeywords.Add(New cKeyWord("TO", 164))    ' A4
        Me.m_cKeywords.Add(New cKeyWord("ON", 145))    ' 91
        Me.m_cKeywords.Add(New cKeyWord("FN", 165))    ' A5
        Me.m_cKeywords.Add(New cKeyWord("OR", 176))    ' B0
        ' DO (235) is the only two-letter word new in V3.5 and sits with the other two-letter
        ' entries, before the operators.
        Me.m_cKeywords.Add(New cKeyWord("DO", 235))    ' EB
        Me.m_cKeywords.Add(New cKeyWord("+", 170))     ' AA
        Me.m_cKeywords.Add(New cKeyWord("-", 171))     ' AB
        Me.m_cKeywords.Add(New cKeyWord("*", 172))     ' AC
        Me.m_cKeywords.Add(New cKeyWord("/", 173))     ' AD
        Me.m_cKeywords.Add(New cKeyWord("^", 174))     ' AE
        Me.m_cKeywords.Add(New cKeyWord(">", 177))     ' B1
        Me.m_cKeywords.Add(New cKeyWord("=", 178))     ' B2
        Me.m_cKeywords.Add(New cKeyWord("<", 179))     ' B3
        Me.m_cKeywords.Add(New cKeyWord("{PI}", 255))  ' FF

    End Sub

    Sub LoadConstants()

    End Sub
    Function IsConstant(ByVal szConst As String, ByRef szValue As String) As Boolean

    End Function
    ''' <summary>
    ''' Fills the screen-code table, then sets m_bBasTextCodes to False so GetScreenCodeString
    ''' brace-wraps bytes it does not find. The Boolean result goes back to New.
    ''' </summary>
    Function LoadScreenCodes() As Boolean

        LoadTok64ScreenCodes()
        m_bBasTextCodes = False

        Return True
    End Function
    ''' <summary>
    ''' Builds the name/byte table in three parts. First comes one entry per byte from 0 to 255 in
    ''' ascending order, except that 132 is added just before 131. Then come upper-case aliases for
    ''' the named control codes, and finally the LAST_CODE marker. Named bytes get words such as
    ''' "down" or "clear", 65-90 get "a"-"z", 193-218 get "A"-"Z", printable punctuation is named by
    ''' itself, and every other byte gets its three-digit decimal, e.g. 7 is "007". Because the
    ''' first part covers every byte, a search by value always stops there and returns the
    ''' lower-case name.
    ''' </summary>
    Sub LoadTok64ScreenCodes()
        ' Bytes without a name are keyed by their zero-padded decimal, so GetScreenCode and
        ' ValidScreenCode resolve "013" to 13 but do not match "13" against this table.
        m_cScreenCodes.Add(New cScreenCode("000", 0))
        m_cScreenCodes.Add(New cScreenCode("001", 1))
        m_cScreenCodes.Add(New cScreenCode("002", 2))
        m_cScreenCodes.Add(New cScreenCode("003", 3))
        m_cScreenCodes.Add(New cScreenCode("004", 4))
        m_cScreenCodes.Add(New cScreenCode("white", 5))
        m_cScreenCodes.Add(New cScreenCode("006", 6))
        m_cScreenCodes.Add(New cScreenCode("007", 7))
        m_cScreenCodes.Add(New cScreenCode("008", 8))
        m_cScreenCodes.Add(New cScreenCode("009", 9))
        m_cScreenCodes.Add(New cScreenCode("010", 10))
        m_cScreenCodes.Add(New cScreenCode("011", 11))
        m_cScreenCodes.Add(New cScreenCode("012", 12))
        m_cScreenCodes.Add(New cScreenCode("013", 13))
        m_cScreenCodes.Add(New cScreenCode("014", 14))
        m_cScreenCodes.Add(New cScreenCode("015", 15))
        m_cScreenCodes.Add(New cScreenCode("016", 16))
        m_cScreenCodes.Add(New cScreenCode("down", 17))
        m_cScreenCodes.Add(New cScreenCode("reverse on", 18))
        m_cScreenCodes.Add(New cScreenCode("home", 19))
        m_cScreenCodes.Add(New cScreenCode("020", 20))
        m_cScreenCodes.Add(New cScreenCode("021", 21))
        m_cScreenCodes.Add(New cScreenCode("022", 22))
        m_cScreenCodes.Add(New cScreenCode("023", 23))
        m_cScreenCodes.Add(New cScreenCode("024", 24))
        m_cScreenCodes.Add(New cScreenCode("025", 25))
        m_cScreenCodes.Add(New cScreenCode("026", 26))
        m_cScreenCodes.Add(New cScreenCode("027", 27))
        m_cScreenCodes.Add(New cScreenCode("red", 28))
        m_cScreenCodes.Add(New cScreenCode("right", 29))
        m_cScreenCodes.Add(New cScreenCode("green", 30))
        m_cScreenCodes.Add(New cScreenCode("blue", 31))
        ' Space has the word name "space", but GetScreenCodeString turns 32 into a literal blank,
        ' so this name is used only for lookups by text.
        m_cScreenCodes.Add(New cScreenCode("space", 32))
        m_cScreenCodes.Add(New cScreenCode("!", 33))
        ' The VB literal """" is a single double-quote character, the name for byte 34.
        m_cScreenCodes.Add(New cScreenCode("""", 34))
        m_cScreenCodes.Add(New cScreenCode("#", 35))
        m_cScreenCodes.Add(New cScreenCode("$", 36))
        m_cScreenCodes.Add(New cScreenCode("%", 37))
        m_cScreenCodes.Add(New cScreenCode("&", 38))
        m_cScreenCodes.Add(New cScreenCode("'", 39))
        m_cScreenCodes.Add(New cScreenCode("(", 40))
        m_cScreenCodes.Add(New cScreenCode(")", 41))
        m_cScreenCodes.Add(New cScreenCode("*", 42))
        m_cScreenCodes.Add(New cScreenCode("+", 43))
        m_cScreenCodes.Add(New cScreenCode(",", 44))
        m_cScreenCodes.Add(New cScreenCode("-", 45))
        m_cScreenCodes.Add(New cScreenCode(".", 46))
        m_cScreenCodes.Add(New cScreenCode("/", 47))
        ' Digits are named by themselves, so GetScreenCode("7") returns 55 from this table instead
        ' of 7 from its numeric fallback.
        m_cScreenCodes.Add(New cScreenCode("0", 48))
        m_cScreenCodes.Add(New cScreenCode("1", 49))
        m_cScreenCodes.Add(New cScreenCode("2", 50))
        m_cScreenCodes.Add(New cScreenCode("3", 51))
        m_cScreenCodes.Add(New cScreenCode("4", 52))
        m_cScreenCodes.Add(New cScreenCode("5", 53))
        m_cScreenCodes.Add(New cScreenCode("6", 54))
        m_cScreenCodes.Add(New cScreenCode("7", 55))
        m_cScreenCodes.Add(New cScreenCode("8", 56))
        m_cScreenCodes.Add(New cScreenCode("9", 57))
        m_cScreenCodes.Add(New cScreenCode(":", 58))
        m_cScreenCodes.Add(New cScreenCode(";", 59))
        m_cScreenCodes.Add(New cScreenCode("<", 60))
        m_cScreenCodes.Add(New cScreenCode("=", 61))
        m_cScreenCodes.Add(New cScreenCode(">", 62))
        m_cScreenCodes.Add(New cScreenCode("?", 63))
        m_cScreenCodes.Add(New cScreenCode("@", 64))
        ' Bytes 65-90 carry lower-case names and 193-218 upper-case ones. The Binary StrComp in
        ' the name lookups keeps "a" (65) and "A" (193) apart, which a text comparison would not.
        m_cScreenCodes.Add(New cScreenCode("a", 65))
        m_cScreenCodes.Add(New cScreenCode("b", 66))
        m_cScreenCodes.Add(New cScreenCode("c", 67))
        m_cScreenCodes.Add(New cScreenCode("d", 68))
        m_cScreenCodes.Add(New cScreenCode("e", 69))
        m_cScreenCodes.Add(New cScreenCode("f", 70))
        m_cScreenCodes.Add(New cScreenCode("g", 71))
        m_cScreenCodes.Add(New cScreenCode("h", 72))
        m_cScreenCodes.Add(New cScreenCode("i", 73))
        m_cScreenCodes.Add(New cScreenCode("j", 74))
        m_cScreenCodes.Add(New cScreenCode("k", 75))
        m_cScreenCodes.Add(New cScreenCode("l", 76))
        m_cScreenCodes.Add(New cScreenCode("m", 77))
        m_cScreenCodes.Add(New cScreenCode("n", 78))
        m_cScreenCodes.Add(New cScreenCode("o", 79))
        m_cScreenCodes.Add(New cScreenCode("p", 80))
        m_cScreenCodes.Add(New cScreenCode("q", 81))
        m_cScreenCodes.Add(New cScreenCode("r", 82))
        m_cScreenCodes.Add(New cScreenCode("s", 83))
        m_cScreenCodes.Add(New cScreenCode("t", 84))
        m_cScreenCodes.Add(New cScreenCode("u", 85))
        m_cScreenCodes.Add(New cScreenCode("v", 86))
        m_cScreenCodes.Add(New cScreenCode("w", 87))
        m_cScreenCodes.Add(New cScreenCode("x", 88))
        m_cScreenCodes.Add(New cScreenCode("y", 89))
        m_cScreenCodes.Add(New cScreenCode("z", 90))
        m_cScreenCodes.Add(New cScreenCode("[", 91))
        ' Bytes 92, 95 and 96 break the run of symbol names and get numeric names, so
        ' GetScreenCodeString writes them as {092}, {095} and {096}.
        m_cScreenCodes.Add(New cScreenCode("092", 92))
        m_cScreenCodes.Add(New cScreenCode("]", 93))
        m_cScreenCodes.Add(New cScreenCode("^", 94))
        m_cScreenCodes.Add(New cScreenCode("095", 95))
        m_cScreenCodes.Add(New cScreenCode("096", 96))
        m_cScreenCodes.Add(New cScreenCode("097", 97))
        m_cScreenCodes.Add(New cScreenCode("098", 98))
        m_cScreenCodes.Add(New cScreenCode("099", 99))
        m_cScreenCodes.Add(New cScreenCode("100", 100))
        m_cScreenCodes.Add(New cScreenCode("101", 101))
        m_cScreenCodes.Add(New cScreenCode("102", 102))
        m_cScreenCodes.Add(New cScreenCode("103", 103))
        m_cScreenCodes.Add(New cScreenCode("104", 104))
        m_cScreenCodes.Add(New cScreenCode("105", 105))
        m_cScreenCodes.Add(New cScreenCode("106", 106))
        m_cScreenCodes.Add(New cScreenCode("107", 107))
        m_cScreenCodes.Add(New cScreenCode("108", 108))
        m_cScreenCodes.Add(New cScreenCode("109", 109))
        m_cScreenCodes.Add(New cScreenCode("110", 110))
        m_cScreenCodes.Add(New cScreenCode("111", 111))
        m_cScreenCodes.Add(New cScreenCode("112", 112))
        m_cScreenCodes.Add(New cScreenCode("113", 113))
        m_cScreenCodes.Add(New cScreenCode("114", 114))
        m_cScreenCodes.Add(New cScreenCode("115", 115))
        m_cScreenCodes.Add(New cScreenCode("116", 116))
        m_cScreenCodes.Add(New cScreenCode("117", 117))
        m_cScreenCodes.Add(New cScreenCode("118", 118))
        m_cScreenCodes.Add(New cScreenCode("119", 119))
        m_cScreenCodes.Add(New cScreenCode("120", 120))
        m_cScreenCodes.Add(New cScreenCode("121", 121))
        m_cScreenCodes.Add(New cScreenCode("122", 122))
        m_cScreenCodes.Add(New cScreenCode("123", 123))
        m_cScreenCodes.Add(New cScreenCode("124", 124))
        m_cScreenCodes.Add(New cScreenCode("125", 125))
        m_cScreenCodes.Add(New cScreenCode("126", 126))
        m_cScreenCodes.Add(New cScreenCode("127", 127))
        m_cScreenCodes.Add(New cScreenCode("128", 128))
        m_cScreenCodes.Add(New cScreenCode("orange", 129))
        m_cScreenCodes.Add(New cScreenCode("flash on", 130))
        ' flash off (132) is added before 131, breaking the ascending order. Lookups are
        ' unaffected because each search stops at the first entry matching its text or value,
        ' wherever that entry sits.
        m_cScreenCodes.Add(New cScreenCode("flash off", 132))
        m_cScreenCodes.Add(New cScreenCode("131", 131))
        ' The function-key names run f1, f3, f5, f7, f2, f4, f6, f8 over bytes 133 to 140, so f2
        ' is 137 and f3 is 134.
        m_cScreenCodes.Add(New cScreenCode("f1", 133))
        m_cScreenCodes.Add(New cScreenCode("f3", 134))
        m_cScreenCodes.Add(New cScreenCode("f5", 135))
        m_cScreenCodes.Add(New cScreenCode("f7", 136))
        m_cScreenCodes.Add(New cScreenCode("f2", 137))
        m_cScreenCodes.Add(New cScreenCode("f4", 138))
        m_cScreenCodes.Add(New cScreenCode("f6", 139))
        m_cScreenCodes.Add(New cScreenCode("f8", 140))
        m_cScreenCodes.Add(New cScreenCode("141", 141))
        m_cScreenCodes.Add(New cScreenCode("142", 142))
        m_cScreenCodes.Add(New cScreenCode("143", 143))
        m_cScreenCodes.Add(New cScreenCode("black", 144))
        m_cScreenCodes.Add(New cScreenCode("up", 145))
        m_cScreenCodes.Add(New cScreenCode("reverse off", 146))
        m_cScreenCodes.Add(New cScreenCode("clear", 147))
        m_cScreenCodes.Add(New cScreenCode("148", 148))
        m_cScreenCodes.Add(New cScreenCode("brown", 149))
        m_cScreenCodes.Add(New cScreenCode("pink", 150))
        m_cScreenCodes.Add(New cScreenCode("dark grey", 151))
        m_cScreenCodes.Add(New cScreenCode("grey", 152))
        m_cScreenCodes.Add(New cScreenCode("light green", 153))
        m_cScreenCodes.Add(New cScreenCode("light blue", 154))
        m_cScreenCodes.Add(New cScreenCode("light grey", 155))
        m_cScreenCodes.Add(New cScreenCode("purple", 156))
        m_cScreenCodes.Add(New cScreenCode("left", 157))
        m_cScreenCodes.Add(New cScreenCode("yellow", 158))
        m_cScreenCodes.Add(New cScreenCode("cyan", 159))
        m_cScreenCodes.Add(New cScreenCode("160", 160))
        m_cScreenCodes.Add(New cScreenCode("161", 161))
        m_cScreenCodes.Add(New cScreenCode("162", 162))
        m_cScreenCodes.Add(New cScreenCode("163", 163))
        m_cScreenCodes.Add(New cScreenCode("164", 164))
        m_cScreenCodes.Add(New cScreenCode("165", 165))
        m_cScreenCodes.Add(New cScreenCode("166", 166))
        m_cScreenCodes.Add(New cScreenCode("167", 167))
        m_cScreenCodes.Add(New cScreenCode("168", 168))
        m_cScreenCodes.Add(New cScreenCode("169", 169))
        m_cScreenCodes.Add(New cScreenCode("170", 170))
        m_cScreenCodes.Add(New cScreenCode("171", 171))
        m_cScreenCodes.Add(New cScreenCode("172", 172))
        m_cScreenCodes.Add(New cScreenCode("173", 173))
        m_cScreenCodes.Add(New cScreenCode("174", 174))
        m_cScreenCodes.Add(New cScreenCode("175", 175))
        m_cScreenCodes.Add(New cScreenCode("176", 176))
        m_cScreenCodes.Add(New cScreenCode("177", 177))
        m_cScreenCodes.Add(New cScreenCode("178", 178))
        m_cScreenCodes.Add(New cScreenCode("179", 179))
        m_cScreenCodes.Add(New cScreenCode("180", 180))
        m_cScreenCodes.Add(New cScreenCode("181", 181))
        m_cScreenCodes.Add(New cScreenCode("182", 182))
        m_cScreenCodes.Add(New cScreenCode("183", 183))
        m_cScreenCodes.Add(New cScreenCode("184", 184))
        m_cScreenCodes.Add(New cScreenCode("185", 185))
        m_cScreenCodes.Add(New cScreenCode("186", 186))
        m_cScreenCodes.Add(New cScreenCode("187", 187))
        m_cScreenCodes.Add(New cScreenCode("188", 188))
        m_cScreenCodes.Add(New cScreenCode("189", 189))
        m_cScreenCodes.Add(New cScreenCode("190", 190))
        m_cScreenCodes.Add(New cScreenCode("191", 191))
        m_cScreenCodes.Add(New cScreenCode("192", 192))
        m_cScreenCodes.Add(New cScreenCode("A", 193))
        m_cScreenCodes.Add(New cScreenCode("B", 194))
        m_cScreenCodes.Add(New cScreenCode("C", 195))
        m_cScreenCodes.Add(New cScreenCode("D", 196))
        m_cScreenCodes.Add(New cScreenCode("E", 197))
        m_cScreenCodes.Add(New cScreenCode("F", 198))
        m_cScreenCodes.Add(New cScreenCode("G", 199))
        m_cScreenCodes.Add(New cScreenCode("H", 200))
        m_cScreenCodes.Add(New cScreenCode("I", 201))
        m_cScreenCodes.Add(New cScreenCode("J", 202))
        m_cScreenCodes.Add(New cScreenCode("K", 203))
        m_cScreenCodes.Add(New cScreenCode("L", 204))
        m_cScreenCodes.Add(New cScreenCode("M", 205))
        m_cScreenCodes.Add(New cScreenCode("N", 206))
        m_cScreenCodes.Add(New cScreenCode("O", 207))
        m_cScreenCodes.Add(New cScreenCode("P", 208))
        m_cScreenCodes.Add(New cScreenCode("Q", 209))
        m_cScreenCodes.Add(New cScreenCode("R", 210))
        m_cScreenCodes.Add(New cScreenCode("S", 211))
        m_cScreenCodes.Add(New cScreenCode("T", 212))
        m_cScreenCodes.Add(New cScreenCode("U", 213))
        m_cScreenCodes.Add(New cScreenCode("V", 214))
        m_cScreenCodes.Add(New cScreenCode("W", 215))
        m_cScreenCodes.Add(New cScreenCode("X", 216))
        m_cScreenCodes.Add(New cScreenCode("Y", 217))
        m_cScreenCodes.Add(New cScreenCode("Z", 218))
        ' Bytes 219 to 255, after the upper-case letters, carry numeric names only.
        m_cScreenCodes.Add(New cScreenCode("219", 219))
        m_cScreenCodes.Add(New cScreenCode("220", 220))
        m_cScreenCodes.Add(New cScreenCode("221", 221))
        m_cScreenCodes.Add(New cScreenCode("222", 222))
        m_cScreenCodes.Add(New cScreenCode("223", 223))
        m_cScreenCodes.Add(New cScreenCode("224", 224))
        m_cScreenCodes.Add(New cScreenCode("225", 225))
        m_cScreenCodes.Add(New cScreenCode("226", 226))
        m_cScreenCodes.Add(New cScreenCode("227", 227))
        m_cScreenCodes.Add(New cScreenCode("228", 228))
        m_cScreenCodes.Add(New cScreenCode("229", 229))
        m_cScreenCodes.Add(New cScreenCode("230", 230))
        m_cScreenCodes.Add(New cScreenCode("231", 231))
        m_cScreenCodes.Add(New cScreenCode("232", 232))
        m_cScreenCodes.Add(New cScreenCode("233", 233))
        m_cScreenCodes.Add(New cScreenCode("234", 234))
        m_cScreenCodes.Add(New cScreenCode("235", 235))
        m_cScreenCodes.Add(New cScreenCode("236", 236))
        m_cScreenCodes.Add(New cScreenCode("237", 237))
        m_cScreenCodes.Add(New cScreenCode("238", 238))
        m_cScreenCodes.Add(New cScreenCode("239", 239))
        m_cScreenCodes.Add(New cScreenCode("240", 240))
        m_cScreenCodes.Add(New cScreenCode("241", 241))
        m_cScreenCodes.Add(New cScreenCode("242", 242))
        m_cScreenCodes.Add(New cScreenCode("243", 243))
        m_cScreenCodes.Add(New cScreenCode("244", 244))
        m_cScreenCodes.Add(New cScreenCode("245", 245))
        m_cScreenCodes.Add(New cScreenCode("246", 246))
        m_cScreenCodes.Add(New cScreenCode("247", 247))
        m_cScreenCodes.Add(New cScreenCode("248", 248))
        m_cScreenCodes.Add(New cScreenCode("249", 249))
        m_cScreenCodes.Add(New cScreenCode("250", 250))
        m_cScreenCodes.Add(New cScreenCode("251", 251))
        m_cScreenCodes.Add(New cScreenCode("252", 252))
        m_cScreenCodes.Add(New cScreenCode("253", 253))
        m_cScreenCodes.Add(New cScreenCode("254", 254))
        m_cScreenCodes.Add(New cScreenCode("255", 255))

        ' The upper-case aliases let the case-sensitive lookups accept either spelling.
        ' GetScreenCode("DOWN") and GetScreenCode("down") both give 17, while "Down" matches
        ' neither and, since Val("Down") is 0, yields -1. Searches by value never reach these
        ' aliases, because the lower-case entry with the same byte comes first.
        m_cScreenCodes.Add(New cScreenCode("DOWN", 17, , False))
        m_cScreenCodes.Add(New cScreenCode("REVERSE ON", 18, , False))
        m_cScreenCodes.Add(New cScreenCode("HOME", 19, , False))
        m_cScreenCodes.Add(New cScreenCode("RED", 28, , False))
        m_cScreenCodes.Add(New cScreenCode("RIGHT", 29, , False))
        m_cScreenCodes.Add(New cScreenCode("GREEN", 30, , False))
        m_cScreenCodes.Add(New cScreenCode("BLUE", 31, , False))
        m_cScreenCodes.Add(New cScreenCode("SPACE", 32, , False))
        m_cScreenCodes.Add(New cScreenCode("WHITE", 5, , False))
        m_cScreenCodes.Add(New cScreenCode("ORANGE", 129, , False))
        m_cScreenCodes.Add(New cScreenCode("FLASH ON", 130, , True))
        m_cScreenCodes.Add(New cScreenCode("FLASH OFF", 132, , True))
        m_cScreenCodes.Add(New cScreenCode("F1", 133, , False))
        m_cScreenCodes.Add(New cScreenCode("F3", 134, , False))
        m_cScreenCodes.Add(New cScreenCode("F5", 135, , False))
        m_cScreenCodes.Add(New cScreenCode("F7", 136, , False))
        m_cScreenCodes.Add(New cScreenCode("F2", 137, , False))
        m_cScreenCodes.Add(New cScreenCode("F4", 138, , False))
        m_cScreenCodes.Add(New cScreenCode("F6", 139, , False))
        m_cScreenCodes.Add(New cScreenCode("F8", 140, , False))
        m_cScreenCodes.Add(New cScreenCode("BLACK", 144, , False))
        m_cScreenCodes.Add(New cScreenCode("UP", 145, , False))
        m_cScreenCodes.Add(New cScreenCode("REVERSE OFF", 146, , False))
        m_cScreenCodes.Add(New cScreenCode("CLEAR", 147, , False))
        m_cScreenCodes.Add(New cScreenCode("BROWN", 149, , False))
        m_cScreenCodes.Add(New cScreenCode("PINK", 150, , False))
        m_cScreenCodes.Add(New cScreenCode("DARK GREY", 151, , False))
        m_cScreenCodes.Add(New cScreenCode("GREY", 152, , False))
        m_cScreenCodes.Add(New cScreenCode("LIGHT GREEN", 153, , False))
        m_cScreenCodes.Add(New cScreenCode("LIGHT BLUE", 154, , False))
        m_cScreenCodes.Add(New cScreenCode("LIGHT GREY", 155, , False))
        m_cScreenCodes.Add(New cScreenCode("PURPLE", 156, , False))
        m_cScreenCodes.Add(New cScreenCode("LEFT", 157, , False))
        m_cScreenCodes.Add(New cScreenCode("YELLOW", 158, , False))
        m_cScreenCodes.Add(New cScreenCode("CYAN", 159, , False))
        ' GetScreenCodeString treats this name as the end of the table. Its value 255 is never
        ' returned by a value search, because the "255" entry comes earlier. A name lookup still
        ' maps "LAST_CODE" to 255.
        m_cScreenCodes.Add(New cScreenCode("LAST_CODE", 255))

    End Sub
    Function LoadCustomScreenCodes()
        Return True
    End Function
    ''' <summary>
    ''' Looks up a screen-code name with a case-sensitive comparison and returns its byte value, or
    ''' -1 when no entry has that exact text. Unlike GetScreenCode, it never reads the text as a
    ''' number. For example "clear" gives 147, "CLEAR" also gives 147 through its alias, "Clear"
    ''' gives -1, and "13" gives -1 because the numeric names are zero-padded.
    ''' </summary>
    Function ValidScreenCode(ByVal szScreenCode As String) As Integer
        Dim bFound As Boolean = False
        ValidScreenCode = 0
        For Each o As cScreenCode In m_cScreenCodes
            With o
                ' CompareMethod.Binary overrides Option Compare Text here, so "a" (65) and "A"
                ' (193) stay distinct names.
                If StrComp(.m_szScreenCode, szScreenCode, CompareMethod.Binary) = 0 Then
                    ValidScreenCode = .m_byCode
                    bFound = True
                    Exit For
                End If
            End With
        Next
        ' 0 is a genuine result (the "000" entry), so the bFound flag, not the returned value,
        ' decides whether to report -1.
        If bFound = False Then
            ValidScreenCode = -1
        End If
    End Function
    ''' <summary>
    ''' Runs the same case-sensitive name search as ValidScreenCode, but text that matches no name
    ''' is read as a number with Val. Traces: "home" gives 19 from the table. "13" matches no name,
    ''' since the table has "013", so Val gives 13. "7" matches the digit name and gives 55. "00" or
    ''' "xyz" makes Val return 0, which becomes -1.
    ''' </summary>
    Function GetScreenCode(ByVal szScreenCode As String) As Integer
        Dim bFound As Boolean = False
        GetScreenCode = 0
        For Each o As cScreenCode In m_cScreenCodes
            With o
                If StrComp(.m_szScreenCode, szScreenCode, CompareMethod.Binary) = 0 Then
                    GetScreenCode = .m_byCode
                    bFound = True
                    Exit For
                End If
            End With
        Next
        If bFound = False Then
            ' Val reads leading digits and stops at the first character it cannot use, so "12abc"
            ' gives 12. Nothing limits the result to 0-255, so "300" returns 300.
            GetScreenCode = Val(szScreenCode)
            ' A parsed 0 cannot be told apart from non-numeric text, so both become -1; byte 0 is
            ' reachable only through the "000" name.
            If GetScreenCode = 0 Then
                GetScreenCode = -1
            End If
        End If
    End Function
    ''' <summary>
    ''' Turns a byte into listing text: letters, digits and most punctuation come back as the
    ''' character itself, and other bytes as their table name in braces. It first finds the first
    ''' table entry with this value, so a lower-case name wins over its upper-case alias, then maps
    ''' the byte by range. Examples: 72 gives "h", 200 gives "H", 32 gives " ", 58 gives ":", 147
    ''' gives "{clear}" and 7 gives "{007}".
    ''' </summary>
    Function GetScreenCodeString(ByVal byScreenCode As Byte, Optional ByVal bForceAddBraces As Boolean = False) As String
        Dim szCode As String = ""
        Dim bFoundCode As Boolean = False
        For Each o As cScreenCode In m_cScreenCodes
            With o
                ' The LAST_CODE test runs before the value test on every entry, and since =
                ' ignores case here, a name spelled last_code would also stop the loop. Reaching
                ' the marker leaves the byte's decimal digits in szCode through implicit
                ' Byte-to-String conversion, e.g. 7 becomes "7", and leaves bFoundCode False.
                If .m_szScreenCode = "LAST_CODE" Then
                    szCode = byScreenCode
                    Exit For
                End If
                ' With the table from LoadTok64ScreenCodes, every byte from 0 to 255 has an entry
                ' before LAST_CODE, so for every input the loop ends in this branch.
                If .m_byCode = byScreenCode Then
                    szCode = .m_szScreenCode
                    bFoundCode = True
                    Exit For
                End If
            End With
        Next
        Dim bOK As Boolean = False
        If bFoundCode Then
            ' Both settings of m_bBasTextCodes map a found byte through the same ranges; the flag
            ' changes the result only for bytes that were not found.
            If m_bBasTextCodes = True Then
                Select Case byScreenCode
                    ' Bytes 65-90 hold the table's lower-case letters, and adding 32 gives the
                    ' matching lower-case character code, e.g. 65 becomes Chr(97), "a".
                    Case 65 To 90 ' A-Z
                        szCode = Chr(byScreenCode + 32)
                    Case 35 To 47 '  # $ % & ' ( ) * + , - . /
                        szCode = Chr(byScreenCode)
                    ' Besides the digits and < = > ? @, this range also covers : (58) and ; (59).
                    Case 48 To 64 ' 0 -> 9   < = > ? @
                        szCode = Chr(byScreenCode)
                    ' Bytes 193-218 are the table's upper-case letters. Subtracting 128 lands on
                    ' 65-90, so 193 becomes Chr(65), "A", which matches the entry's own name.
                    Case 193 To 218
                        szCode = Chr(byScreenCode - 128) ' lower case
                    Case 33, 34, 91, 93, 94 ' ! " [ ] ^ 
                        szCode = Chr(byScreenCode)
                    Case 32 ' SPACE
                        szCode = Chr(byScreenCode)
                    Case Else
                        ' Everything else is written as its table name in braces, including
                        ' control codes, 92, 95, 96, 97-192 and 219-255: {down} for 17, {131} for
                        ' 131. Stripping the braces and passing the name to GetScreenCode gives
                        ' the byte back.
                        szCode = "{" & szCode & "}"
                End Select
            Else
                Select Case byScreenCode
                    Case 65 To 90 ' A-Z
                        szCode = Chr(byScreenCode + 32)
                    Case 35 To 47 '  # $ % & ' ( ) * + , - . /
                        szCode = Chr(byScreenCode)
                    Case 48 To 64 ' 0 -> 9   < = > ? @
                        szCode = Chr(byScreenCode)
                    Case 193 To 218
                        szCode = Chr(byScreenCode - 128) ' lower case
                    Case 33, 34, 91, 93, 94 ' ! " [ ] ^ 
                        szCode = Chr(byScreenCode)
                    Case 32 ' SPACE
                        szCode = Chr(byScreenCode)
                    Case Else
                        szCode = "{" & szCode & "}"
                End Select
            End If
        Else
            ' Reached only when the search stopped at LAST_CODE or ran off the end. With
            ' m_bBasTextCodes True, the bare digits are returned without braces, or an empty
            ' string if no marker was met.
            If m_bBasTextCodes = True Then
                GoTo EndSub
            End If
            Select Case byScreenCode
                Case 65 To 90 ' A-Z
                    szCode = Chr(byScreenCode + 32)
                Case 35 To 47 '  # $ % & ' ( ) * + , - . /
                    szCode = Chr(byScreenCode)
                Case 48 To 64 ' 0 -> 9   < = > ? @
                    szCode = Chr(byScreenCode)
                Case 193 To 218
                    szCode = Chr(byScreenCode - 128) ' lower case
                Case 33, 34, 91, 93, 94 ' ! " [ ] ^ 
                    szCode = Chr(byScreenCode)
                Case 32 ' SPACE
                    szCode = Chr(byScreenCode)
                Case Else
                    ' Unlike the found case, the digits are zero-padded to three places. A byte 7
                    ' that reached the marker becomes "{007}", the same text its table name would
                    ' give, and an empty szCode pads to "{000}".
                    szCode = "{" & szCode.PadLeft(3, "0"c) & "}"
            End Select
        End If
EndSub:
        Return szCode
    End Function
    ''' <summary>
    ''' Maps keyword text to its token byte using m_cKeywords only. The = comparison ignores case
    ''' under Option Compare Text, so "print", "Print" and "PRINT" all give 153. The text must equal
    ''' a whole keyword: "PRINTX" gives -1, and "GO" gives 203 rather than any longer word. A result
    ''' of -1 means no match and must be checked before the value is used as a byte.
    ''' </summary>
    Function FindToken(ByVal szToken As String) As Integer
        FindToken = -1
        For Each o As cKeyWord In m_cKeywords
            With o
                If .m_szKeyword = szToken Then
                    FindToken = .m_nToken
                    Exit For
                End If
            End With
        Next
    End Function
    ''' <summary>
    ''' Reverses FindToken over m_cKeywords, e.g. 141 gives "GOSUB" and 255 gives "{PI}". A byte
    ''' with no entry, meaning anything below 128 or 254 in the V3.5 table, yields the text
    ''' "LAST_TOKEN" instead of an empty string, so a caller detects a miss by comparing with that
    ''' text.
    ''' </summary>
    Function GetTokenString(ByVal byCode As Byte) As String
        Dim bFoundToken As Boolean = False
        GetTokenString = ""
        For Each o As cKeyWord In m_cKeywords
            With o
                ' The first entry with this code wins, which matters only when a loader has added
                ' the same code twice.
                If .m_nToken = byCode Then
                    GetTokenString = .m_szKeyword
                    bFoundToken = True
                    Exit For
                End If
            End With
        Next
        If bFoundToken = False Then
            GetTokenString = "LAST_TOKEN"
        End If
    End Function
    ''' <summary>
    ''' Decides whether a byte counts as a screen code. Letters and a fixed set of punctuation
    ''' return False up front; any other byte returns True if m_cScreenCodes has an entry with that
    ''' value. With the table from LoadTok64ScreenCodes every value 0-255 is present, so the result
    ''' is True for every byte outside the excluded characters, including digits, space, the double
    ''' quote and control bytes such as 17.
    ''' </summary>
    Function IsScreenCode(ByVal byCode As Byte) As Boolean
        ' Chr converts the byte under the system's ANSI code page, so which byte reaches the "£"
        ' case depends on that code page.
        Dim szCode As String = Chr(byCode)
        Dim pScreenCode As cScreenCode
        Select Case szCode
            ' Under Option Compare Text this string range ignores case, so upper-case letters also
            ' take this early False exit, not only a-z.
            Case "a" To "z"
                Return False
            ' Each of these punctuation cases jumps to EndSub, which returns False, the same
            ' answer the letters get through the Return above.
            Case "," : GoTo EndSub
            Case "." : GoTo EndSub
            Case "/" : GoTo EndSub
            Case "<" : GoTo EndSub
            Case ">" : GoTo EndSub
            Case "?" : GoTo EndSub
            Case ";" : GoTo EndSub
            Case "#" : GoTo EndSub
            Case ":" : GoTo EndSub
            Case "@" : GoTo EndSub
            Case "[" : GoTo EndSub
            Case "]" : GoTo EndSub
            Case "-" : GoTo EndSub
            Case "=" : GoTo EndSub
            Case "+" : GoTo EndSub
            Case "!" : GoTo EndSub
            Case "£" : GoTo EndSub
            Case "$" : GoTo EndSub
            Case "%" : GoTo EndSub
            Case "^" : GoTo EndSub
            Case "&" : GoTo EndSub
            Case "*" : GoTo EndSub
            Case "(" : GoTo EndSub
            Case ")" : GoTo EndSub
        End Select
        Dim nCount As Integer = 0
        Dim bFound As Boolean = False
        ' Linear scan by value, reached only for bytes not excluded above. The first entry with
        ' the value ends the loop with True.
        For Each pScreenCode In m_cScreenCodes
            With pScreenCode
                If .m_byCode = byCode Then
                    bFound = True
                    Exit For
                End If
            End With
        Next
        Return bFound
EndSub:
        Return False
    End Function

End Class
