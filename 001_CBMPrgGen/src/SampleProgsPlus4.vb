' Builds ready-made Plus/4 BASIC and assembly sample programs as text and adds them to the current
' project. Two public handlers, meant for menu item Click events, read the sample key from the
' clicked ToolStripMenuItem's Tag and pass it to a private loader. The loader calls
' SampleProgs.Nag, picks the source text with a Select Case on that key, appends a file extension
' to the key to form the file name, and passes name and text to NewBASICSource or
' NewAssemblySource. It then refreshes the project tree through frmMain.m_project. Menu Tag values
' must match the Case strings exactly, because an unmatched key is still passed on, only with an
' empty source string.
Imports System.Windows.Forms

Module SampleProgsPlus4
    '*************************************************************************
    ' Lädt die Vorlagen von Plus/4 BASIC
    '*************************************************************************
    Public Sub SelectPlus4BASICSample(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The Tag is an Object passed to a String parameter, so this relies on implicit late
        ' conversion. DirectCast throws InvalidCastException if the event comes from anything
        ' other than a ToolStripMenuItem.
        LoadBasicSample(DirectCast(sender, ToolStripMenuItem).Tag)
    End Sub

    '*************************************************************************
    ' Lädt die Vorlagen von Plus/4 Assembly
    '*************************************************************************
    Public Sub SelectPlus4AssemblySample(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Works like the BASIC handler but routes the Tag to the assembly loader, so the menu
        ' item's Tag must be one of the assembly Case keys.
        LoadAssemblySample(DirectCast(sender, ToolStripMenuItem).Tag)
    End Sub

    '*************************************************************************
    ' Lädt die Vorlagen von Plus/4 BASIC
    '*************************************************************************
    Private Sub LoadBasicSample(ByVal sProgram As String)
        ' Nag runs before any source is built, for every key, including keys that match no Case.
        SampleProgs.Nag()

        ' Starts empty so that a key matching no Case falls through the Select and leaves an empty
        ' source.
        Dim sCode As String = ""
        ' Matching follows the module's Option Compare setting; under the default Binary
        ' comparison "box" would not match "Box".
        Select Case sProgram
            Case "Box"
                ' Every BASIC line ends with vbCrLf so the lines stay separate in the generated
                ' text.
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "10 COLOR 0, 1" & vbCrLf
                sCode &= "20 COLOR 1, 2" & vbCrLf
                sCode &= "30 GRAPHIC 1, 1 " & vbCrLf
                ' A lies between 10 and just under 30 and is the angle step for the rotated boxes;
                ' for example, RND giving 0.5 makes A = 20, so L runs 0, 20, … 340 and draws 18
                ' boxes.
                sCode &= "40 A = RND(1) * 20 + 10" & vbCrLf
                sCode &= "50 FOR L = 0 TO 359 STEP A" & vbCrLf
                sCode &= "60 BOX 1, 100, 50, 220, 150, L" & vbCrLf
                sCode &= "70 NEXT L" & vbCrLf
                ' An empty counting loop serves as a pause before GRAPHIC 0 returns to text mode.
                sCode &= "80 FOR L = 1 TO 2000 : NEXT L" & vbCrLf
                sCode &= "90 GRAPHIC 0, 1" & vbCrLf
            Case "CharPlot"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "10 COLOR 0,1" & vbCrLf
                sCode &= "20 COLOR 1,2" & vbCrLf
                sCode &= "30 GRAPHIC 1,1" & vbCrLf
                sCode &= "40 LOCATE 0,100" & vbCrLf
                sCode &= "50 FOR X=1 TO 319" & vbCrLf
                ' 100 plus or minus 99 keeps Y between 1 and 199, inside the 200-row bitmap.
                sCode &= "60 Y = INT(100+99*SIN(X/20))" & vbCrLf
                sCode &= "70 DRAW 1,X,Y" & vbCrLf
                sCode &= "80 NEXT X" & vbCrLf
                ' Doubled quotes inside the VB literal become single quotes in the BASIC text, so
                ' CHAR receives quoted strings.
                sCode &= "81 CHAR 1,0,0,""graphic chart"": CHAR 1,0,1,""of the formula""" & vbCrLf
                sCode &= "82 CHAR 1,0,2,""y = sin (x)""" & vbCrLf
                ' Draws the x axis along row 100 and the y axis at column 189, over the curve.
                sCode &= "83 DRAW 1,0,100 TO 319,100,189,0 TO 189,199" & vbCrLf
                sCode &= "84 CHAR 1,0,11,""x-axis"": CHAR 1,22,0,""y""" & vbCrLf
                sCode &= "85 CHAR 1,22,2,""a"": CHAR 1,22,3,""x""" & vbCrLf
                sCode &= "86 CHAR 1,22,4,""i"": CHAR 1,22,5,""s""" & vbCrLf
                sCode &= "90 FOR L=1 TO 5000" & vbCrLf
                sCode &= "100 NEXT L" & vbCrLf
                sCode &= "110 GRAPHIC 0" & vbCrLf
            Case "Coloured Lines"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "10 COLOR 0,1" & vbCrLf
                sCode &= "20 GRAPHIC 1,1" & vbCrLf
                ' With L from 2 to 16, horizontal lines fall at y = 24 to 192 and vertical lines
                ' at x = 36 to 288, all inside the 320 by 200 screen.
                sCode &= "30 FOR L=2 TO 16" & vbCrLf
                sCode &= "40 COLOR 1,L,4" & vbCrLf
                sCode &= "50 DRAW 1,0,L*12 TO 319,L*12" & vbCrLf
                sCode &= "60 DRAW 1,L*18,0 TO L*18,199" & vbCrLf
                sCode &= "70 NEXT L" & vbCrLf
                sCode &= "80 FOR L =1 TO 5000: NEXT" & vbCrLf
                sCode &= "90 COLOR 1,2,7" & vbCrLf
                sCode &= "100 GRAPHIC 0" & vbCrLf
            Case "Colours"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "5 SCNCLR" & vbCrLf
                sCode &= "10 COLOR 0,7,7" & vbCrLf
                sCode &= "20 FOR M=0 TO 7" & vbCrLf
                sCode &= "30 FOR N=1 TO 2" & vbCrLf
                sCode &= "40 FOR L=1 TO 16" & vbCrLf
                sCode &= "50 PRINT CHR$(18);" & vbCrLf
                sCode &= "60 READ A" & vbCrLf
                sCode &= "70 COLOR 1,A,M" & vbCrLf
                sCode &= "80 PRINT ""  "";" & vbCrLf
                sCode &= "90 NEXT L" & vbCrLf
                sCode &= "100 PRINT" & vbCrLf
                sCode &= "110 RESTORE" & vbCrLf
                sCode &= "120 NEXT N,M" & vbCrLf
                sCode &= "130 COLOR 1, 2, 4" & vbCrLf
                sCode &= "200 DATA 7,14,4,13,6,16,11,8,10,9,3,12,5,15,2,1" & vbCrLf
            Case "Dotted Sinus"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "10 COLOR 0,1" & vbCrLf
                sCode &= "20 COLOR 1,2" & vbCrLf
                sCode &= "30 GRAPHIC 1,1" & vbCrLf
                sCode &= "40 LOCATE 0,100" & vbCrLf
                sCode &= "50 FOR X=1 TO 319" & vbCrLf
                sCode &= "60 Y = INT(100+99*SIN(X/20))" & vbCrLf
                sCode &= "70 DRAW 1,X,Y" & vbCrLf
                sCode &= "80 NEXT X" & vbCrLf
                sCode &= "90 FOR L=1 TO 5000" & vbCrLf
                sCode &= "100 NEXT L" & vbCrLf
                sCode &= "110 GRAPHIC 0" & vbCrLf
            Case "Ellipse"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "10 COLOR 0,1" & vbCrLf
                sCode &= "20 COLOR 1,2" & vbCrLf
                sCode &= "30 GRAPHIC 1,1" & vbCrLf
                sCode &= "40 A = RND(1)*20+10" & vbCrLf
                sCode &= "50 FOR L=0 TO 359 STEP A" & vbCrLf
                sCode &= "60 CIRCLE 1,160,100,80,40,,,L" & vbCrLf
                sCode &= "70 NEXT L" & vbCrLf
                sCode &= "80 FOR L=1 TO 2000: NEXT L" & vbCrLf
                sCode &= "90 GRAPHIC 0,1" & vbCrLf
            Case "Lines"
                sCode = "5 REM LINES" & vbCrLf
                sCode &= "10 GRAPHIC 3,1" & vbCrLf
                sCode &= "20 VOL 8" & vbCrLf
                sCode &= "30 COLOR 0,1:COLOR 4,1" & vbCrLf
                sCode &= "40 FOR X=0 TO 160 STEP 5" & vbCrLf
                ' C comes out as 2 to 16 and B as 3 to 6, a random colour and luminance for each
                ' line.
                sCode &= "50 C=INT(RND(1)*15)+2" & vbCrLf
                sCode &= "60 B=INT(RND(1)*4)+3" & vbCrLf
                sCode &= "70 COLOR 1,C,B" & vbCrLf
                sCode &= "80 DRAW 1,X,0 TO 160-X,200" & vbCrLf
                sCode &= "90 SOUND 1,X*5,5" & vbCrLf
                sCode &= "100 NEXT X" & vbCrLf
                sCode &= "110 FOR Y=0 TO 200 STEP 5" & vbCrLf
                sCode &= "120 C=INT(RND(1)*15)+2" & vbCrLf
                sCode &= "130 B=INT(RND(1)*4)+3" & vbCrLf
                sCode &= "140 COLOR 1,C,B" & vbCrLf
                sCode &= "150 DRAW 1,0,Y TO 160,200-Y" & vbCrLf
                sCode &= "160 SOUND 1,Y*5,5" & vbCrLf
                sCode &= "170 NEXT Y" & vbCrLf
                sCode &= "180 GET KEY A$" & vbCrLf
                sCode &= "190 GRAPHIC 0" & vbCrLf
                sCode &= "200 COLOR 4,7:COLOR 0,2" & vbCrLf
                sCode &= "210 COLOR 1,1"
            Case "Making Music"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "5 SCNCLR" & vbCrLf
                sCode &= "7 PRINT ""play with the keys 1..8!""" & vbCrLf
                sCode &= "8 PRINT ""end: spacebar""" & vbCrLf
                sCode &= "10 FOR X=1 TO 8: READ N(X): NEXT X" & vbCrLf
                sCode &= "20 VOL 7" & vbCrLf
                sCode &= "30 DO" & vbCrLf
                ' Chr(34) & Chr(34) writes "" into the BASIC line, the empty-string test that
                ' loops until a key is pressed.
                sCode &= "40 GET A$: IF A$=" & Chr(34) & Chr(34) & " THEN 40" & vbCrLf
                ' ASCII 49 to 56 are the keys 1 to 8, so N = A − 48 indexes the tone table; for
                ' example, key "3" gives 51 and N = 3. Other keys skip to the loop test, and space
                ' (32) ends it.
                sCode &= "50 A=ASC(A$): IF A<49 OR A>56 THEN 90" & vbCrLf
                sCode &= "60 N=A-48" & vbCrLf
                sCode &= "70 SOUND 1,N(N),5" & vbCrLf
                sCode &= "80 COLOR 0,N,3" & vbCrLf
                sCode &= "90 LOOP UNTIL A=32" & vbCrLf
                sCode &= "100 VOL 0: COLOR 0,2,7" & vbCrLf
                sCode &= "110 DATA 169, 262, 345, 383, 453, 516, 571, 596" & vbCrLf
            Case "Multicolour"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "10 COLOR 0,1" & vbCrLf
                sCode &= "20 GRAPHIC 3,1" & vbCrLf
                sCode &= "30 COLOR 3,1" & vbCrLf
                sCode &= "40 TRAP 200" & vbCrLf
                sCode &= "50 DRAW 3,10,10 TO 10,100: DRAW 3,10,55 TO 30,55" & vbCrLf
                sCode &= "60 DRAW 3,30,10 TO 30,100: DRAW 3,50,10 TO 80,10" & vbCrLf
                sCode &= "70 DRAW 3,65,10 TO 65,100: DRAW 3,50,100 TO 80,100" & vbCrLf
                sCode &= "80 FOR L=0 TO 7" & vbCrLf
                sCode &= "90 COLOR 3,2,L" & vbCrLf
                sCode &= "100 FOR M=1 TO 100: NEXT M" & vbCrLf
                sCode &= "110 NEXT L" & vbCrLf
                sCode &= "120 COLOR 3,1" & vbCrLf
                sCode &= "130 FOR M=1 TO 100: NEXT M" & vbCrLf
                sCode &= "140 GOTO 80" & vbCrLf
                sCode &= "200 GRAPHIC 0: COLOR 1,1,7" & vbCrLf
            Case "Music Machine"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                ' The subroutine at 1000 draws the staff and builds the note shape N$ before the
                ' loop uses it.
                sCode &= "5 GOSUB 1000" & vbCrLf
                sCode &= "6 FOR X=1 TO 9: READ N(X): NEXT X" & vbCrLf
                sCode &= "8 CHAR 1,8,1,""the great music machine""" & vbCrLf
                sCode &= "10 VOL 7" & vbCrLf
                sCode &= "20 DO" & vbCrLf
                sCode &= "30 GET A$: IF A$="""" THEN 30" & vbCrLf
                sCode &= "35 A=ASC(A$): IF A<49 OR A>57 THEN 50" & vbCrLf
                sCode &= "36 N=A-48" & vbCrLf
                sCode &= "40 SOUND 1,N(N),4" & vbCrLf
                ' The shape is drawn twice with mode 4 (exclusive-or), so the second GSHAPE erases
                ' it again. Height maps key to staff line: N = 1 gives y = 112 and N = 9 gives y =
                ' 48.
                sCode &= "45 GSHAPE N$,150,8*(6+(9-N)),4" & vbCrLf
                sCode &= "46 FOR Z=1 TO 50: NEXT Z" & vbCrLf
                sCode &= "47 GSHAPE N$,150,8*(6+(9-N)),4" & vbCrLf
                sCode &= "50 LOOP UNTIL A=32" & vbCrLf
                sCode &= "55 VOL 0: GRAPHIC 0: SCNCLR" & vbCrLf
                sCode &= "60 END" & vbCrLf
                sCode &= "100 DATA 345, 383, 453, 516, 571, 596, 643, 685, 704" & vbCrLf
                sCode &= "1000 GRAPHIC 1,1" & vbCrLf
                sCode &= "1010 FOR Y=60 TO 124 STEP 16" & vbCrLf
                sCode &= "1020 DRAW 1,100,Y TO 200,Y" & vbCrLf
                sCode &= "1030 NEXT Y" & vbCrLf
                sCode &= "1040 A$=""fedchagfe""" & vbCrLf
                sCode &= "1050 FOR X=1 TO 9: C=13" & vbCrLf
                ' Even X moves the letter to column 14, so note names alternate between two
                ' columns.
                sCode &= "1060 IF INT(X/2)=X/2 THEN C=14" & vbCrLf
                sCode &= "1070 CHAR 1,C,X+6, MID$(A$,X,1)" & vbCrLf
                sCode &= "1075 CHAR 1,C+10,X+6, RIGHT$(STR$(10-X),1)" & vbCrLf
                sCode &= "1080 NEXT X" & vbCrLf
                sCode &= "1090 FOR X=1 TO 8: FOR Y=11 TO 16: DRAW 1,X,Y: NEXT Y,X" & vbCrLf
                sCode &= "1100 Y=1: X=8: DRAW 1,8,16 TO X,Y" & vbCrLf
                sCode &= "1110 SSHAPE N$,1,1,8,16" & vbCrLf
                sCode &= "1120 GSHAPE N$,1,1,4" & vbCrLf
                sCode &= "1130 RETURN" & vbCrLf
            Case "Polygons"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "5 DO" & vbCrLf
                sCode &= "10 GRAPHIC 2,1" & vbCrLf
                sCode &= "20 INPUT ""how many sides"";A" & vbCrLf
                ' Accepts 2 to 100 sides; anything else repeats the prompt.
                sCode &= "30 IF A<2 OR A>100 THEN PRINT ""please don't push to hard!"": GOTO 20" & vbCrLf
                ' The last CIRCLE argument is the angle between segments, so 360/A gives a
                ' polygon; A = 6 gives 60 degrees and a hexagon.
                sCode &= "40 CIRCLE 1,160,80,40,40,,,,360/A" & vbCrLf
                sCode &= "50 INPUT ""continue y/n"";C$" & vbCrLf
                sCode &= "60 LOOP UNTIL C$=""n""" & vbCrLf
                sCode &= "70 GRAPHIC 0: END" & vbCrLf
            Case "Sound Storm"
                sCode = "0 REM (C) 1984 by Commodore Electronics Limited; Brought to you by Pat Doe" & vbCrLf
                sCode &= "10 VOL 2" & vbCrLf
                ' R is 1 to 10. The two loops play rising and then falling tones at 600 + 30·X; R
                ' = 3 gives 630, 660, 690, then 690, 660, 630.
                sCode &= "20 R=INT(RND(0)*10)+1" & vbCrLf
                sCode &= "30 FOR X=1 TO R" & vbCrLf
                sCode &= "40 SOUND 3,600+30*X,10" & vbCrLf
                sCode &= "50 NEXT X" & vbCrLf
                sCode &= "60 FOR X=R TO 1 STEP -1" & vbCrLf
                sCode &= "70 SOUND 3,600+30*X,10" & vbCrLf
                sCode &= "80 NEXT X" & vbCrLf
                ' T is 30 to 129, the duration of the closing tone before the endless GOTO 20
                ' starts a new burst.
                sCode &= "90 T=INT(RND(0)*100)+30" & vbCrLf
                sCode &= "100 SOUND 3,600,T" & vbCrLf
                sCode &= "110 GOTO 20" & vbCrLf
        End Select

        ' The file name is the menu key plus extension, so "Box" becomes "Box.bas"; an unmatched
        ' key still gets a name.
        sProgram &= ".bas"

        NewBASICSource(sProgram, sCode, True)
        ' Runs after the source is added so the new file appears in the project tree.
        frmMain.m_project.ShowInProjectTree()
    End Sub

    '*************************************************************************
    ' Lädt die Vorlagen von Plus4 Assembly
    '*************************************************************************
    Private Sub LoadAssemblySample(ByVal sProgram As String)
        ' Called first, as in the BASIC loader, whether or not the key matches.
        SampleProgs.Nag()

        Dim sCode As String = ""
        ' Only one key is handled; any other Tag produces an empty assembly source.
        Select Case sProgram
            Case "Hello World"
                sCode = "; Hello from C Plus/4" & vbCrLf
                sCode &= vbCrLf
                ' Sets the assembly origin to $2000.
                sCode &= "*=$2000 " & vbCrLf
                sCode &= vbCrLf
                ' X indexes both the message and the screen, so the text must stay under 256 bytes
                ' or X wraps.
                sCode &= "start   LDX #$0" & vbCrLf
                sCode &= "cycle   LDA hworld,X" & vbCrLf
                ' The zero byte after the text ends the copy loop; without it the loop would run
                ' past the message.
                sCode &= "        CMP #0" & vbCrLf
                sCode &= "        BEQ exit" & vbCrLf
                sCode &= "        STA $0C00,X" & vbCrLf
                sCode &= "        INX" & vbCrLf
                sCode &= "        JMP cycle" & vbCrLf
                sCode &= "exit    RTS" & vbCrLf
                sCode &= vbCrLf
                ' The trailing byte 0 is the terminator that the CMP #0 test in the loop looks
                ' for.
                sCode &= "hworld  text 'HELLO WORLD!'" & vbCrLf
                sCode &= "        byte 0" & vbCrLf
        End Select

        ' Forms the file name the same way as the BASIC loader, so "Hello World" becomes "Hello
        ' World.asm".
        sProgram &= ".asm"

        NewAssemblySource(sProgram, sCode, True)
        frmMain.m_project.ShowInProjectTree()
    End Sub
End Module
