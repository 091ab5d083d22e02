''' <summary>
''' Builds MEGA65 sample programs as text and adds them to the open project. Each Select…Sample
''' click handler reads the clicked menu item's Tag as a sample name and passes it to the matching
''' private loader. The loader joins the listing line by line with CRLF endings, appends .bas or
''' .asm to the name, and hands both to FileEventHandler. It then refreshes the project tree through
''' frmMain.m_project. A Tag must equal one of the Case labels for any program text to be produced;
''' any other name still creates a source file, but an empty one.
''' </summary>
Module SampleProgsMega65

    ''' <summary>
    ''' DirectCast throws InvalidCastException if sender is not a ToolStripMenuItem, so this handler
    ''' only suits menu items whose Tag holds a sample name.
    ''' </summary>
    Public Sub SelectMega65BASICSample(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim whichProg As String
        ' Tag is typed Object, so putting it in a String relies on implicit conversion; a Tag of
        ' Nothing arrives as Nothing and matches no Case.
        whichProg = DirectCast(sender, ToolStripMenuItem).Tag
        LoadBasicSample(whichProg)
    End Sub
    ''' <summary>
    ''' Same routing as the BASIC handler, but the name goes to the assembly loader.
    ''' </summary>
    Public Sub SelectMega65AssemblySample(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim whichProg As String
        whichProg = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag
        LoadAssemblySample(whichProg)
    End Sub

    ''' <summary>
    ''' Produces the BASIC listing for the named sample and registers it as a new project source
    ''' called after the sample plus .bas; for example, "Polygon" becomes Polygon.bas.
    ''' </summary>
    Private Sub LoadBasicSample(ByVal sProgram As String)

        SampleProgs.Nag()

        ' Starts empty so that a name matching no Case still yields a valid, empty text for the
        ' new source.
        Dim rawText As String = ""

        ' The whole name is compared with each label, so "circles" only finds "Circles" if the
        ' project's string comparison ignores case.
        Select Case sProgram
            Case "Chardef"
                rawText = rawText & "10 CHARDEF 1,$FF,$81,$81,$81,$81,$81,$81,$FF :REM CHANGE ""A"" TO RECTANGLE" & vbCrLf
                rawText = rawText & "20 CHARDEF 9,$18,$18,$18,$18,$18,$18,$18,$00 :REM MAKE ""I"" SANS SERIF" & vbCrLf

            Case "Circles"
                rawText = rawText & "100 REM CIRCLE (AFTER J.DOE)" & vbCrLf
                rawText = rawText & "110 BORDER 0 :REM BLACK" & vbCrLf
                rawText = rawText & "120 SCREEN 320,200,4 :REM SIMPLE SCREEN SETUP" & vbCrLf
                rawText = rawText & "130 PALETTE 0,0,0,0,0 :REM BLACK" & vbCrLf
                rawText = rawText & "140 PALETTE 0,1,RND(.)*16,RND(.)*16,15 :REM RANDOM COLOURS" & vbCrLf
                rawText = rawText & "150 PALETTE 0,2,RND(.)*16,15,RND(.)*16" & vbCrLf
                rawText = rawText & "160 PALETTE 0,3,15,RND(.)*16,RND(.)*16" & vbCrLf
                rawText = rawText & "170 PALETTE 0,4,RND(.)*16,RND(.)*16,15" & vbCrLf
                rawText = rawText & "180 PALETTE 0,5,RND(.)*16,15,RND(.)*16" & vbCrLf
                rawText = rawText & "190 PALETTE 0,6,15,RND(.)*16,RND(.)*16" & vbCrLf
                rawText = rawText & "200 SCNCLR 0 :REM CLEAR" & vbCrLf
                rawText = rawText & "210 FORI=0TO32 :REM CIRCLE LOOP" & vbCrLf
                rawText = rawText & "220 PEN 0,RND(.)*6+1 :REM RANDOM PEN" & vbCrLf
                ' The radius falls between 1 and just under 37.
                rawText = rawText & "230 R=RND(.)*36+1 :REM RADIUS" & vbCrLf
                rawText = rawText & "240 XC=R+RND(.)*320:IF(XC+R)>319THEN240:REM X CENTRE" & vbCrLf
                ' Same retry against the vertical limit of 199.
                rawText = rawText & "250 YC=R+RND(.)*200:IF(YC+R)>199THEN250:REM Y CENTRE" & vbCrLf
                rawText = rawText & "260 XC=XC+WT*320:YC=YC+HT*200" & vbCrLf
                rawText = rawText & "270 CIRCLE XC,YC,R,. :REM DRAW" & vbCrLf
                rawText = rawText & "280 NEXT" & vbCrLf
                rawText = rawText & "290 GETKEY A$ :REM WAIT FOR KEY" & vbCrLf
                rawText = rawText & "300 SCREEN CLOSE:BORDER 6" & vbCrLf

            Case "Dots"
                rawText = rawText & "10 SCREEN 320,200,5" & vbCrLf
                rawText = rawText & "20 BOX 50,50,270,150" & vbCrLf
                rawText = rawText & "30 VIEWPORT 50,50,220,100" & vbCrLf
                rawText = rawText & "40 FORI=0TO127" & vbCrLf
                rawText = rawText & "50 DOT I+I+I,I+I,I" & vbCrLf
                rawText = rawText & "60 NEXT" & vbCrLf
                rawText = rawText & "70 GETKEY A" & vbCrLf
                rawText = rawText & "80 SCREEN CLOSE" & vbCrLf

            Case "Ellipse"
                rawText = rawText & "100 S%=2:D%=3:W%=320*S%:H%=200*S% :REM SCREEN SETTINGS" & vbCrLf
                rawText = rawText & "110 CX%=W%/2:CY%=H%/2 :REM CENTRE AND RADII" & vbCrLf
                rawText = rawText & "120 RX%=W%/2:RY%=H%/2" & vbCrLf
                rawText = rawText & "130 SCREEN W%,H%,D% :REM OPEN SCREEN" & vbCrLf
                ' Radii CX%-4 and CY%-4 work out to 316 and 196, keeping the outline 4 pixels in
                ' from each screen edge.
                rawText = rawText & "140 ELLIPSE CX%,CY%,CX%-4,CY%-4" & vbCrLf
                rawText = rawText & "150 PEN2:CIRCLE CX%,CY%,RY%-4,2" & vbCrLf
                rawText = rawText & "160 PEN3:CIRCLE CX%,CY%,RY%-14,2" & vbCrLf
                rawText = rawText & "170 PEN4:CIRCLE CX%,CY%,RY%-24,0,135,45" & vbCrLf
                ' Centre (320,100), with radii 80 and 50.
                rawText = rawText & "180 PEN5:ELLIPSE CX%,CY%/2,RX%/4,RY%/4,1" & vbCrLf
                rawText = rawText & "190 PEN6:CIRCLE 120*S%,CY%,40,1,45,315" & vbCrLf
                rawText = rawText & "200 PEN7:CIRCLE 200*S%,CY%,40,1,225,135" & vbCrLf
                rawText = rawText & "210 PEN0:CHAR 34,CY%/2-8,2,2,2,""mega65"",$3D000" & vbCrLf
                rawText = rawText & "220 GETKEY A& :REM WAIT FOR ANY KEY" & vbCrLf
                rawText = rawText & "230 SCREEN CLOSE :REM CLOSE GRAPHICS SCREEN" & vbCrLf

            Case "Envelope"
                rawText = rawText & "10 ENVELOPE 9,10,5,10,5,2,4000" & vbCrLf
                rawText = rawText & "20 VOL 9" & vbCrLf
                rawText = rawText & "30 TEMPO 30" & vbCrLf
                rawText = rawText & "40 PLAY ""t9o4q cdefgab u3t8 cdefgab l"",""t5o3q h cgeqg t7 hcgeqg l"" " & vbCrLf

            Case "Filter"
                rawText = rawText & "10 PLAY ""t7x1o3p9c"" " & vbCrLf
                rawText = rawText & "15 SLEEP 0.02" & vbCrLf
                rawText = rawText & "20 PRINT ""low pass sweep"" :L=1:B=0:H=0:GOSUB 100" & vbCrLf
                rawText = rawText & "30 PRINT ""band pass sweep"":L=0:B=1:H=0:GOSUB 100" & vbCrLf
                rawText = rawText & "40 PRINT ""high pass sweep"":L=0:B=0:H=1:GOSUB 100" & vbCrLf
                rawText = rawText & "50 GOTO 20" & vbCrLf
                rawText = rawText & "100 REM *** SWEEP ***" & vbCrLf
                rawText = rawText & "110 FOR F = 50 TO 1950 STEP 50" & vbCrLf
                rawText = rawText & "120 IF F >= 1000 THEN FF = 2000-F : ELSE FF = F" & vbCrLf
                rawText = rawText & "130 FILTER 1,FF,L,B,H,15" & vbCrLf
                rawText = rawText & "140 PLAY ""x1""" & vbCrLf
                rawText = rawText & "150 SLEEP 0.02" & vbCrLf
                rawText = rawText & "160 NEXT F" & vbCrLf
                rawText = rawText & "170 RETURN" & vbCrLf

            Case "Joystick"
                rawText = rawText & "10 N = JOY(1)" & vbCrLf
                ' Bit 128 is tested apart from the direction bits, so "fire!" can print on the
                ' same line as a direction.
                rawText = rawText & "20 IF N AND 128 THEN PRINT ""fire! "";" & vbCrLf
                rawText = rawText & "30 REM N NE E SE S SW W NW" & vbCrLf
                rawText = rawText & "40 ON N AND 15 GOSUB 100,200,300,400,500,600,700,800" & vbCrLf
                rawText = rawText & "50 GOTO 10" & vbCrLf
                rawText = rawText & "100 PRINT ""go north"" :RETURN" & vbCrLf
                rawText = rawText & "200 PRINT ""go northeast"":RETURN" & vbCrLf
                rawText = rawText & "300 PRINT ""go east"" :RETURN" & vbCrLf
                rawText = rawText & "400 PRINT ""go southeast"":RETURN" & vbCrLf
                rawText = rawText & "500 PRINT ""go south"" :RETURN" & vbCrLf
                rawText = rawText & "600 PRINT ""go southwest"":RETURN" & vbCrLf
                rawText = rawText & "700 PRINT ""go west"" :RETURN" & vbCrLf
                rawText = rawText & "800 PRINT ""go northwest"":RETURN" & vbCrLf

            Case "Play"
                rawText = rawText & "5 REM *** SIMPLE LOOPING EXAMPLE ***" & vbCrLf
                rawText = rawText & "10 ENVELOPE 9,10,5,10,5,0,300" & vbCrLf
                rawText = rawText & "20 VOL 8" & vbCrLf
                rawText = rawText & "30 TEMPO 30" & vbCrLf
                rawText = rawText & "40 PLAY ""o5t9hcidcdehcg igagfefdewcl"", ""o2t0qcgegcgeg dbgb cgegl""" & vbCrLf

            Case "Polygon"
                rawText = rawText & "50 REM POLYGON DEMO" & vbCrLf
                rawText = rawText & "100 SCREEN 320,200,1 :REM OPEN 320 x 200 SCREEN" & vbCrLf
                rawText = rawText & "110 POLYGON 160,100,40,40,6 :REM DRAW HONEYCOMB" & vbCrLf
                rawText = rawText & "120 GETKEY A$ :REM WAIT FOR KEY" & vbCrLf
                rawText = rawText & "130 SCREEN CLOSE :REM CLOSE GRAPHICS SCREEN" & vbCrLf

            Case "Portamento"
                rawText = rawText & "5 REM *** MODULATION + PORTAMENTO EXAMPLE ***" & vbCrLf
                rawText = rawText & "10 TEMPO 20" & vbCrLf
                rawText = rawText & "20 M$ = ""m5 t2o5p0qd p5fp0rp5qg .ai#aqa hgqe.c idqe hfqd .di#cqd heq#cqo4ha""" & vbCrLf
                rawText = rawText & "30 M$ = M$ + ""o5qdhfqg.ai#aqa hgqe.c idqefed#co4bo5#c do4afd p0r l""" & vbCrLf
                rawText = rawText & "40 B$ = ""t0qro2h.d.f.co1.a.#a.g.a qaio2agfe h.d.f.co1.a.#a.ao2 .d dl""" & vbCrLf
                rawText = rawText & "50 PLAY M$,B$" & vbCrLf

            Case "Sound"
                ' J becomes 60 or 50 from the top bit of the PEEK value. The durations below scale
                ' with it, so J*60 is 3600 or 3000.
                rawText = rawText & "IF PEEK($D06F) AND $80 THEN J = 60: ELSE J = 50 :REM J IS JIFFIES PER SECOND" & vbCrLf
                rawText = rawText & "SOUND 1, 7382, J :REM PLAY SQUARE WAVE ON VOICE 1 FOR 1 SECOND" & vbCrLf
                rawText = rawText & "SOUND 2, 800, J*60 :REM PLAY SQUARE WAVE ON VOICE 2 FOR 1 MINUTE" & vbCrLf
                rawText = rawText & "SOUND 3, 4000, 120, 2, 2000, 400, 1 :REM PLAY SWEEPING SAWTOOTH WAVE ON VOICE 3" & vbCrLf

            Case "Tempo"
                rawText = rawText & "5 REM TEMPO DEMONSTRATION" & vbCrLf
                rawText = rawText & "10 VOL 8" & vbCrLf
                ' Four passes, at tempo 24, 22, 20 and 18.
                rawText = rawText & "20 FOR T = 24 TO 18 STEP -2" & vbCrLf
                rawText = rawText & "30 TEMPO T" & vbCrLf
                rawText = rawText & "40 PLAY ""t0m3o4qgagfed"",""t2o4m5p0h.dp5gb"",""t5o3igagagaababab""" & vbCrLf
                ' Waits while RPLAY(1) is true, so each pass's tune finishes before the tempo
                ' changes.
                rawText = rawText & "50 IF RPLAY(1) THEN GOTO 50" & vbCrLf
                rawText = rawText & "60 NEXT T" & vbCrLf
                rawText = rawText & "70 PLAY ""t0o5qco4geh.c"",""t2o5iefededcego6p8cp0r"",""t5o3icdcdefedco4c""" & vbCrLf

            Case Else
        End Select

        ' Add a .bas extension to make things easier
        sProgram = sProgram & ".bas"

        ' Assimilate the created sample program into the project
        FileEventHandler.NewBASICSource(sProgram, rawText, True)

        ' And show it in project tree
        frmMain.m_project.ShowInProjectTree()

    End Sub
    ''' <summary>
    ''' Assembly counterpart of LoadBasicSample. Only "Hello World" has text, so any other name
    ''' gives an empty .asm source.
    ''' </summary>
    Private Sub LoadAssemblySample(ByVal sProgram As String)

        SampleProgs.Nag()

        Dim rawText As String = ""

        Select Case sProgram
            Case "Hello World"
                rawText = "; Hello from Mega65!" & vbCrLf
                rawText = rawText & vbCrLf
                ' Sets the origin address for the code that follows.
                rawText = rawText & "*=$1800 " & vbCrLf
                rawText = rawText & vbCrLf
                rawText = rawText & "start   LDX #$0" & vbCrLf
                rawText = rawText & "cycle   LDA hworld,X" & vbCrLf
                rawText = rawText & "        CMP #0" & vbCrLf
                rawText = rawText & "        BEQ exit" & vbCrLf
                rawText = rawText & "        STA $0400,X" & vbCrLf
                rawText = rawText & "        INX" & vbCrLf
                rawText = rawText & "        JMP cycle" & vbCrLf
                rawText = rawText & "exit    RTS" & vbCrLf
                rawText = rawText & vbCrLf
                rawText = rawText & "hworld  text 'HELLO WORLD!'" & vbCrLf
                ' The terminator the copy loop depends on; without it, the loop carries on through
                ' whatever bytes follow the text.
                rawText = rawText & "        byte 0" & vbCrLf
            Case Else
        End Select

        ' Add an .asm extension to make things easier
        sProgram = sProgram & ".asm"

        ' Assimilate the created sample program into the project
        FileEventHandler.NewAssemblySource(sProgram, rawText, True)

        ' And show it in project tree
        frmMain.m_project.ShowInProjectTree()

    End Sub

End Module
