''' <summary>
''' Turns a sample menu choice into a new source document. The two public handlers cast the clicked
''' menu item, read its Tag text and pass it to a private loader, one for BASIC and one for
''' assembly. Each loader calls SampleProgs.Nag, then builds the whole program text line by line in
''' a Select Case keyed on that name. It then adds ".bas" or ".asm" to the name, passes the name and
''' text to NewBASICSource or NewAssemblySource, and only after that refreshes the project tree
''' through frmMain.m_project. The module keeps no state between calls; a name with no matching Case
''' gives a document with empty text.
''' </summary>
Module SampleProgsC16

    ''' <summary>
    ''' Same Tag rule as the C128 menu: the Tag text must match a Case label in the loader.
    ''' </summary>
    Public Sub SelectC16BASICSample(sender As Object, e As EventArgs)
        ' CType throws if the sender is not a ToolStripMenuItem, so only menu items may be wired
        ' to this handler. A missing or unknown Tag matches no Case and falls through to an empty
        ' document.
        LoadBasicSample(CStr(CType(sender, ToolStripMenuItem).Tag))
    End Sub
    ''' <summary>
    ''' Assembly counterpart of the handler above; the only Tag the assembly loader recognises is
    ''' "Hello World".
    ''' </summary>
    Public Sub SelectC16AssemblySample(sender As Object, e As EventArgs)
        LoadAssemblySample(CStr(CType(sender, ToolStripMenuItem).Tag))
    End Sub

    ''' <summary>
    ''' Nag runs before the Select, so the reminder appears even for a name with no Case; such a
    ''' name yields an empty ".bas" document.
    ''' </summary>
    Private Sub LoadBasicSample(ByVal sProgram As String)
        SampleProgs.Nag()
        ' Every Case builds its program by concatenation onto this empty string and ends each
        ' BASIC line with vbNewLine, so the text reads as a numbered listing in ascending line
        ' order.
        Dim sSource As String = ""
        ' The Tag text must match a Case label letter for letter, including its spaces, as in
        ' "Coloured Lines" or "Music Machine".
        Select Case sProgram
            Case "Box"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                ' COLOR takes a colour source first: 0 is the background and 1 the foreground.
                ' Background 1 with foreground 2 gives light drawing on a dark screen.
                sSource = sSource + "10 COLOR 0, 1" + vbNewLine
                sSource = sSource + "20 COLOR 1, 2" + vbNewLine
                ' GRAPHIC 1,1 switches to the 320 by 200 hi-res screen and clears it before
                ' drawing.
                sSource = sSource + "30 GRAPHIC 1, 1 " + vbNewLine
                ' RND(1) lies in [0,1), so the step A runs from 10 to just under 30 degrees,
                ' giving about 12 to 36 rotated boxes per run.
                sSource = sSource + "40 A = RND(1) * 20 + 10" + vbNewLine
                sSource = sSource + "50 FOR L = 0 TO 359 STEP A" + vbNewLine
                ' The box corners 100,50 and 220,150 centre it at 160,100, the middle of the
                ' screen, and the last argument L rotates it by that many degrees on each pass.
                sSource = sSource + "60 BOX 1, 100, 50, 220, 150, L" + vbNewLine
                sSource = sSource + "70 NEXT L" + vbNewLine
                ' An empty FOR loop serves as a pause, so the finished picture stays visible
                ' before GRAPHIC 0,1 returns to the cleared text screen.
                sSource = sSource + "80 FOR L = 1 TO 2000 : NEXT L" + vbNewLine
                sSource = sSource + "90 GRAPHIC 0, 1" + vbNewLine
            Case "CharPlot"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "10 COLOR 0,1" + vbNewLine
                sSource = sSource + "20 COLOR 1,2" + vbNewLine
                sSource = sSource + "30 GRAPHIC 1,1" + vbNewLine
                ' LOCATE places the pixel cursor at the left edge, halfway down the screen, before
                ' any point is drawn.
                sSource = sSource + "40 LOCATE 0,100" + vbNewLine
                sSource = sSource + "50 FOR X=1 TO 319" + vbNewLine
                ' SIN stays within -1..1, so Y runs 1..199 and stays inside the 200-row hi-res
                ' screen.
                sSource = sSource + "60 Y = INT(100+99*SIN(X/20))" + vbNewLine
                ' DRAW with a single coordinate plots one point, so the curve appears as separate
                ' dots, one per column.
                sSource = sSource + "70 DRAW 1,X,Y" + vbNewLine
                sSource = sSource + "80 NEXT X" + vbNewLine
                ' CHAR addresses character cells rather than pixels, so column 0, rows 0 to 2 put
                ' the caption in the top-left corner.
                sSource = sSource + "81 CHAR 1,0,0,""graphic chart"": CHAR 1,0,1,""of the formula""" + vbNewLine
                sSource = sSource + "82 CHAR 1,0,2,""y = sin (x)""" + vbNewLine
                ' The horizontal axis lies on row 100, where the curve starts, and the vertical
                ' axis lies at x=189.
                sSource = sSource + "83 DRAW 1,0,100 TO 319,100,189,0 TO 189,199" + vbNewLine
                ' The letters at column 22, rows 2 to 5 spell "axis" downward under the "y" at row
                ' 0, placing the vertical label beside the vertical axis.
                sSource = sSource + "84 CHAR 1,0,11,""x-axis"": CHAR 1,22,0,""y""" + vbNewLine
                sSource = sSource + "85 CHAR 1,22,2,""a"": CHAR 1,22,3,""x""" + vbNewLine
                sSource = sSource + "86 CHAR 1,22,4,""i"": CHAR 1,22,5,""s""" + vbNewLine
                sSource = sSource + "90 FOR L=1 TO 5000" + vbNewLine
                sSource = sSource + "100 NEXT L" + vbNewLine
                sSource = sSource + "110 GRAPHIC 0" + vbNewLine
            Case "Coloured Lines"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "10 COLOR 0,1" + vbNewLine
                sSource = sSource + "20 GRAPHIC 1,1" + vbNewLine
                sSource = sSource + "30 FOR L=2 TO 16" + vbNewLine
                ' The third argument is the luminance. Every line drawn in this pass uses colour L
                ' at luminance 4, so each pass has its own colour.
                sSource = sSource + "40 COLOR 1,L,4" + vbNewLine
                ' L tops out at 16, so rows reach 192 of 0..199 and columns reach 288 of 0..319.
                sSource = sSource + "50 DRAW 1,0,L*12 TO 319,L*12" + vbNewLine
                sSource = sSource + "60 DRAW 1,L*18,0 TO L*18,199" + vbNewLine
                sSource = sSource + "70 NEXT L" + vbNewLine
                sSource = sSource + "80 FOR L =1 TO 5000: NEXT" + vbNewLine
                ' Sets the foreground back to colour 2 at luminance 7 before the switch to text
                ' mode, so the text screen does not keep the last line colour.
                sSource = sSource + "90 COLOR 1,2,7" + vbNewLine
                sSource = sSource + "100 GRAPHIC 0" + vbNewLine
            Case "Colours"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "5 SCNCLR" + vbNewLine
                sSource = sSource + "10 COLOR 0,7,7" + vbNewLine
                ' M is the luminance, 0 to 7, so each pair of rows shows all 16 colours at one
                ' brightness.
                sSource = sSource + "20 FOR M=0 TO 7" + vbNewLine
                sSource = sSource + "30 FOR N=1 TO 2" + vbNewLine
                ' Reads 16 values per row. RESTORE rewinds the data, so each of the 16 rows (8
                ' values of M, twice) reuses the same 16 DATA values. Changing that count breaks
                ' READ.
                sSource = sSource + "40 FOR L=1 TO 16" + vbNewLine
                sSource = sSource + "50 PRINT CHR$(18);" + vbNewLine
                sSource = sSource + "60 READ A" + vbNewLine
                ' Sets the text colour to the value just read, at the current luminance M, before
                ' the block is printed.
                sSource = sSource + "70 COLOR 1,A,M" + vbNewLine
                sSource = sSource + "80 PRINT ""  "";" + vbNewLine
                sSource = sSource + "90 NEXT L" + vbNewLine
                sSource = sSource + "100 PRINT" + vbNewLine
                sSource = sSource + "110 RESTORE" + vbNewLine
                ' Closes the inner N loop and then the outer M loop in one statement.
                sSource = sSource + "120 NEXT N,M" + vbNewLine
                sSource = sSource + "130 COLOR 1, 2, 4" + vbNewLine
                sSource = sSource + "200 DATA 7,14,4,13,6,16,11,8,10,9,3,12,5,15,2,1" + vbNewLine
            Case "Dotted Sinus"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "10 COLOR 0,1" + vbNewLine
                sSource = sSource + "20 COLOR 1,2" + vbNewLine
                sSource = sSource + "30 GRAPHIC 1,1" + vbNewLine
                sSource = sSource + "40 LOCATE 0,100" + vbNewLine
                sSource = sSource + "50 FOR X=1 TO 319" + vbNewLine
                ' Same curve as CharPlot, without the axis labels.
                sSource = sSource + "60 Y = INT(100+99*SIN(X/20))" + vbNewLine
                sSource = sSource + "70 DRAW 1,X,Y" + vbNewLine
                sSource = sSource + "80 NEXT X" + vbNewLine
                sSource = sSource + "90 FOR L=1 TO 5000" + vbNewLine
                sSource = sSource + "100 NEXT L" + vbNewLine
                sSource = sSource + "110 GRAPHIC 0" + vbNewLine
            Case "Ellipse"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "10 COLOR 0,1" + vbNewLine
                sSource = sSource + "20 COLOR 1,2" + vbNewLine
                sSource = sSource + "30 GRAPHIC 1,1" + vbNewLine
                sSource = sSource + "40 A = RND(1)*20+10" + vbNewLine
                sSource = sSource + "50 FOR L=0 TO 359 STEP A" + vbNewLine
                sSource = sSource + "60 CIRCLE 1,160,100,80,40,,,L" + vbNewLine
                sSource = sSource + "70 NEXT L" + vbNewLine
                sSource = sSource + "80 FOR L=1 TO 2000: NEXT L" + vbNewLine
                sSource = sSource + "90 GRAPHIC 0,1" + vbNewLine
            Case "Lines"
                sSource = sSource + "5 REM LINES" + vbNewLine
                ' GRAPHIC 3 is multicolour mode, which is only 160 pixels wide. That is why the X
                ' loop and the mirrored 160-X end there.
                sSource = sSource + "10 GRAPHIC 3,1" + vbNewLine
                ' The volume must be set above zero or the SOUND commands below stay silent.
                sSource = sSource + "20 VOL 8" + vbNewLine
                sSource = sSource + "30 COLOR 0,1:COLOR 4,1" + vbNewLine
                ' X stops at 160 and is mirrored as 160-X, so the lines span 0..160 across. C
                ' lands in 2..16 and B in 3..6.
                sSource = sSource + "40 FOR X=0 TO 160 STEP 5" + vbNewLine
                sSource = sSource + "50 C=INT(RND(1)*15)+2" + vbNewLine
                sSource = sSource + "60 B=INT(RND(1)*4)+3" + vbNewLine
                sSource = sSource + "70 COLOR 1,C,B" + vbNewLine
                sSource = sSource + "80 DRAW 1,X,0 TO 160-X,200" + vbNewLine
                ' A short tone rises in pitch with each line drawn, from 0 up to 800 in steps of
                ' 25.
                sSource = sSource + "90 SOUND 1,X*5,5" + vbNewLine
                sSource = sSource + "100 NEXT X" + vbNewLine
                sSource = sSource + "110 FOR Y=0 TO 200 STEP 5" + vbNewLine
                sSource = sSource + "120 C=INT(RND(1)*15)+2" + vbNewLine
                sSource = sSource + "130 B=INT(RND(1)*4)+3" + vbNewLine
                sSource = sSource + "140 COLOR 1,C,B" + vbNewLine
                sSource = sSource + "150 DRAW 1,0,Y TO 160,200-Y" + vbNewLine
                sSource = sSource + "160 SOUND 1,Y*5,5" + vbNewLine
                sSource = sSource + "170 NEXT Y" + vbNewLine
                ' GET KEY waits for a key press, so the picture stays until the user responds.
                sSource = sSource + "180 GET KEY A$" + vbNewLine
                sSource = sSource + "190 GRAPHIC 0" + vbNewLine
                ' Source 4 is the border, so this sets the border and background colours again for
                ' the text screen.
                sSource = sSource + "200 COLOR 4,7:COLOR 0,2" + vbNewLine
                sSource = sSource + "210 COLOR 1,1"
            Case "Making Music"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "5 SCNCLR" + vbNewLine
                sSource = sSource + "7 PRINT ""play with the keys 1..8!""" + vbNewLine
                sSource = sSource + "8 PRINT ""end: spacebar""" + vbNewLine
                ' N(1) to N(8) need no DIM because BASIC gives an undeclared array room for
                ' indexes up to 10.
                sSource = sSource + "10 FOR X=1 TO 8: READ N(X): NEXT X" + vbNewLine
                sSource = sSource + "20 VOL 7" + vbNewLine
                sSource = sSource + "30 DO" + vbNewLine
                ' The program loops on this line until a key arrives, because GET returns an empty
                ' string when no key is waiting.
                sSource = sSource + "40 GET A$: IF A$="""" THEN 40" + vbNewLine
                ' Keys '1'..'8' are ASCII 49..56, so N is 1..8 and indexes the eight DATA notes.
                ' Other keys skip the sound but still reach the space test at 90.
                sSource = sSource + "50 A=ASC(A$): IF A<49 OR A>56 THEN 90" + vbNewLine
                sSource = sSource + "60 N=A-48" + vbNewLine
                sSource = sSource + "70 SOUND 1,N(N),5" + vbNewLine
                ' The background changes to colour N at luminance 3, so each key also gives its
                ' own screen colour.
                sSource = sSource + "80 COLOR 0,N,3" + vbNewLine
                sSource = sSource + "90 LOOP UNTIL A=32" + vbNewLine
                ' Silences the sound and sets the background back to its text-screen colour once
                ' space ends the loop.
                sSource = sSource + "100 VOL 0: COLOR 0,2,7" + vbNewLine
                sSource = sSource + "110 DATA 169, 262, 345, 383, 453, 516, 571, 596" + vbNewLine
            Case "Multicolour"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "10 COLOR 0,1" + vbNewLine
                sSource = sSource + "20 GRAPHIC 3,1" + vbNewLine
                sSource = sSource + "30 COLOR 3,1" + vbNewLine
                sSource = sSource + "40 TRAP 200" + vbNewLine
                sSource = sSource + "50 DRAW 3,10,10 TO 10,100: DRAW 3,10,55 TO 30,55" + vbNewLine
                sSource = sSource + "60 DRAW 3,30,10 TO 30,100: DRAW 3,50,10 TO 80,10" + vbNewLine
                sSource = sSource + "70 DRAW 3,65,10 TO 65,100: DRAW 3,50,100 TO 80,100" + vbNewLine
                sSource = sSource + "80 FOR L=0 TO 7" + vbNewLine
                ' Stepping the luminance of source 3 from 0 to 7 makes the drawn letters pulse
                ' from dark to bright.
                sSource = sSource + "90 COLOR 3,2,L" + vbNewLine
                sSource = sSource + "100 FOR M=1 TO 100: NEXT M" + vbNewLine
                sSource = sSource + "110 NEXT L" + vbNewLine
                sSource = sSource + "120 COLOR 3,1" + vbNewLine
                sSource = sSource + "130 FOR M=1 TO 100: NEXT M" + vbNewLine
                sSource = sSource + "140 GOTO 80" + vbNewLine
                sSource = sSource + "200 GRAPHIC 0: COLOR 1,1,7" + vbNewLine
            Case "Music Machine"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "5 GOSUB 1000" + vbNewLine
                sSource = sSource + "6 FOR X=1 TO 9: READ N(X): NEXT X" + vbNewLine
                sSource = sSource + "8 CHAR 1,8,1,""the great music machine""" + vbNewLine
                sSource = sSource + "10 VOL 7" + vbNewLine
                sSource = sSource + "20 DO" + vbNewLine
                sSource = sSource + "30 GET A$: IF A$="""" THEN 30" + vbNewLine
                ' Nine keys here, '1'..'9' or ASCII 49..57, match nine DATA values; N(9) fits the
                ' default array size without a DIM.
                sSource = sSource + "35 A=ASC(A$): IF A<49 OR A>57 THEN 50" + vbNewLine
                sSource = sSource + "36 N=A-48" + vbNewLine
                sSource = sSource + "40 SOUND 1,N(N),4" + vbNewLine
                ' GSHAPE mode 4 combines by exclusive-or, so drawing the same shape again at 47
                ' erases it. Y is 112 for key 1, down to 48 for key 9.
                sSource = sSource + "45 GSHAPE N$,150,8*(6+(9-N)),4" + vbNewLine
                sSource = sSource + "46 FOR Z=1 TO 50: NEXT Z" + vbNewLine
                sSource = sSource + "47 GSHAPE N$,150,8*(6+(9-N)),4" + vbNewLine
                sSource = sSource + "50 LOOP UNTIL A=32" + vbNewLine
                sSource = sSource + "55 VOL 0: GRAPHIC 0: SCNCLR" + vbNewLine
                sSource = sSource + "60 END" + vbNewLine
                sSource = sSource + "100 DATA 345, 383, 453, 516, 571, 596, 643, 685, 704" + vbNewLine
                sSource = sSource + "1000 GRAPHIC 1,1" + vbNewLine
                ' The five staff lines fall at Y = 60, 76, 92, 108 and 124.
                sSource = sSource + "1010 FOR Y=60 TO 124 STEP 16" + vbNewLine
                sSource = sSource + "1020 DRAW 1,100,Y TO 200,Y" + vbNewLine
                sSource = sSource + "1030 NEXT Y" + vbNewLine
                ' One letter per row; it must have nine characters for MID$ at X=1..9.
                sSource = sSource + "1040 A$=""fedchagfe""" + vbNewLine
                sSource = sSource + "1050 FOR X=1 TO 9: C=13" + vbNewLine
                ' Even rows move the letter to column 13+1=14, so the note names alternate between
                ' two columns.
                sSource = sSource + "1060 IF INT(X/2)=X/2 THEN C=14" + vbNewLine
                sSource = sSource + "1070 CHAR 1,C,X+6, MID$(A$,X,1)" + vbNewLine
                ' STR$ puts a leading space before a positive number, so RIGHT$ keeps only the
                ' digit. For example, X=1 gives "9".
                sSource = sSource + "1075 CHAR 1,C+10,X+6, RIGHT$(STR$(10-X),1)" + vbNewLine
                sSource = sSource + "1080 NEXT X" + vbNewLine
                sSource = sSource + "1090 FOR X=1 TO 8: FOR Y=11 TO 16: DRAW 1,X,Y: NEXT Y,X" + vbNewLine
                sSource = sSource + "1100 Y=1: X=8: DRAW 1,8,16 TO X,Y" + vbNewLine
                sSource = sSource + "1110 SSHAPE N$,1,1,8,16" + vbNewLine
                sSource = sSource + "1120 GSHAPE N$,1,1,4" + vbNewLine
                sSource = sSource + "1130 RETURN" + vbNewLine
            Case "Polygons"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "5 DO" + vbNewLine
                ' GRAPHIC 2 is the split screen, which leaves text lines at the bottom for the
                ' INPUT prompts.
                sSource = sSource + "10 GRAPHIC 2,1" + vbNewLine
                sSource = sSource + "20 INPUT ""how many sides"";A" + vbNewLine
                ' The lower bound keeps the step 360/A at no more than 180 degrees and never
                ' divides by zero.
                sSource = sSource + "30 IF A<2 OR A>100 THEN PRINT ""please don't push to hard!"": GOTO 20" + vbNewLine
                ' The last CIRCLE argument is the angle in degrees between segment ends, so a step
                ' of 360/A draws a closed figure with A sides.
                sSource = sSource + "40 CIRCLE 1,160,80,40,40,,,,360/A" + vbNewLine
                sSource = sSource + "50 INPUT ""continue y/n"";C$" + vbNewLine
                ' Only a lower-case "n" ends the loop; any other answer draws again.
                sSource = sSource + "60 LOOP UNTIL C$=""n""" + vbNewLine
                sSource = sSource + "70 GRAPHIC 0: END" + vbNewLine
            Case "Sound Storm"
                sSource = sSource + "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Karl Beispiel" + vbNewLine
                sSource = sSource + "10 VOL 2" + vbNewLine
                ' R is 1..10, so the pitch climbs to at most 600+30*10=900 and back down. T then
                ' holds the base tone for 30..129.
                sSource = sSource + "20 R=INT(RND(0)*10)+1" + vbNewLine
                sSource = sSource + "30 FOR X=1 TO R" + vbNewLine
                sSource = sSource + "40 SOUND 3,600+30*X,10" + vbNewLine
                sSource = sSource + "50 NEXT X" + vbNewLine
                sSource = sSource + "60 FOR X=R TO 1 STEP -1" + vbNewLine
                sSource = sSource + "70 SOUND 3,600+30*X,10" + vbNewLine
                sSource = sSource + "80 NEXT X" + vbNewLine
                sSource = sSource + "90 T=INT(RND(0)*100)+30" + vbNewLine
                sSource = sSource + "100 SOUND 3,600,T" + vbNewLine
                ' Endless loop; nothing in the program stops it.
                sSource = sSource + "110 GOTO 20" + vbNewLine
        End Select

        ' The extension is added after the Select, so even an unknown name yields a named
        ' document.
        sProgram = sProgram + ".bas"

        NewBASICSource(sProgram, sSource, True)
        ' Runs only after NewBASICSource has been called, so the tree refresh follows the new
        ' document's creation.
        frmMain.m_project.ShowInProjectTree()
    End Sub
    Private Sub LoadAssemblySample(ByVal sProgram As String)
        ' As on the BASIC path, the reminder comes before the name is matched.
        SampleProgs.Nag()
        Dim sSource As String = ""
        Select Case sProgram
            Case "Hello World"
                ' Screen memory on this model begins at $0C00. The loop stops at the zero byte, so
                ' the string must stay under 256 bytes.
                sSource = "; Hello from C16" + vbNewLine + vbNewLine
                ' Assembles the code from $2000; the program uses absolute addresses from there.
                sSource = sSource + "*=$2000 " + vbNewLine + vbNewLine
                ' X is the offset into the text and into screen memory at the same time, so
                ' character n lands in screen cell n.
                sSource = sSource + "start   LDX #$0" + vbNewLine
                sSource = sSource + "cycle   LDA hworld,X" + vbNewLine
                sSource = sSource + "        CMP #0" + vbNewLine
                sSource = sSource + "        BEQ exit" + vbNewLine
                sSource = sSource + "        STA $0C00,X" + vbNewLine
                sSource = sSource + "        INX" + vbNewLine
                sSource = sSource + "        JMP cycle" + vbNewLine
                ' RTS returns to whatever called the routine once the terminator is found.
                sSource = sSource + "exit    RTS" + vbNewLine + vbNewLine
                sSource = sSource + "hworld  text 'HELLO WORLD!'" + vbNewLine
                ' Without this zero byte, the loop at cycle would go on copying the bytes that
                ' follow the text.
                sSource = sSource + "        byte 0" + vbNewLine
        End Select

        ' For example, Tag "Hello World" gives the document name "Hello World.asm".
        sProgram = sProgram + ".asm"

        ' Follows the same order as the BASIC path: create the document first, then refresh the
        ' project tree.
        NewAssemblySource(sProgram, sSource, True)
        frmMain.m_project.ShowInProjectTree()
    End Sub

End Module
