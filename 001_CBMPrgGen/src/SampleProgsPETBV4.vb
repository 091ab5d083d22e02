''' <summary>
''' Builds the PET sample programs of this module as text, adds them to the open project, and fills
''' the menus that list them. The two menu builders clear their menu, reload settings, and add one
''' item per configured sample name. Each item uses the name as both caption and Tag and is wired to
''' a Select handler. On a click, that handler passes the Tag to a loader, which chooses text by
''' name, appends .bas or .asm, registers the source through FileEventHandler, and redraws the
''' project tree.
''' </summary>
Module SampleProgsPETBV4

    Public Sub SelectPETBV4BASICSample(ByVal sender As Object, ByVal e As EventArgs)
        Dim whichProg As String
        ' DirectCast fails with InvalidCastException for any sender other than a
        ' ToolStripMenuItem.
        whichProg = DirectCast(sender, ToolStripMenuItem).Tag
        LoadBasicSample(whichProg)
    End Sub
    Public Sub SelectPETBV4AssemblySample(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim whichProg As String
        whichProg = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag
        LoadAssemblySample(whichProg)
    End Sub

    Public Sub AddPETBV4BASICSamplesMenu(ByVal whichMenu As ToolStripMenuItem)

        Dim mnTemp As ToolStripMenuItem
        Dim i As Integer

        ' Emptying the menu first keeps repeated calls from stacking duplicate items.
        whichMenu.DropDownItems.Clear()

        ' Rereads saved settings so that the list reflects what is stored now.
        my.settings.reload()

        For i = 0 To my.settings.cfgPETBV4BASICSamples.Count - 1
            mnTemp = New ToolStripMenuItem(my.settings.cfgPETBV4BASICSamples.Item(i))
            ' This Tag is what LoadBasicSample compares, so a settings entry must match a label
            ' exactly, for example "Pi" rather than "PI".
            mnTemp.Tag = my.settings.cfgPETBV4BASICSamples.Item(i)
            whichMenu.DropDownItems.Add(mnTemp)
            AddHandler mnTemp.Click, AddressOf SelectPETBV4BASICSample
        Next

    End Sub
    ''' <summary>
    ''' Mirrors the BASIC builder for the assembly sample list.
    ''' </summary>
    Public Sub AddPETBV4AssemblySamplesMenu(ByVal whichMenu As ToolStripMenuItem)

        Dim mnTemp As ToolStripMenuItem
        Dim i As Integer

        whichMenu.DropDownItems.Clear()

        my.settings.reload()

        For i = 0 To my.settings.cfgPETBV4AssemblySamples.Count - 1
            mnTemp = New ToolStripMenuItem(my.settings.cfgPETBV4AssemblySamples.Item(i))
            mnTemp.Tag = my.settings.cfgPETBV4AssemblySamples.Item(i)
            whichMenu.DropDownItems.Add(mnTemp)
            AddHandler mnTemp.Click, AddressOf SelectPETBV4AssemblySample
        Next

    End Sub

    ''' <summary>
    ''' Only "Guessing Game" and "Pi" yield text; any other name still creates an empty .bas source.
    ''' </summary>
    Private Sub LoadBasicSample(ByVal sProgram As String)

        SampleProgs.Nag()

        Dim rawText As String = ""

        Select Case sProgram
            Case "Guessing Game"
                rawText = "1 REM NUMBER GUESSING GAME" & vbCrLf
                rawText = rawText & "2 PRINT ""{clear}""" & vbCrLf
                rawText = rawText & "5 INPUT ""enter upper limit for guess ""; LI" & vbCrLf
                ' Chooses a number from 1 to LI. With LI=50 and RND 0.5, INT(25)+1 gives 26.
                rawText = rawText & "10 NM = INT(LI*RND(1))+1" & vbCrLf
                rawText = rawText & "15 CN = 0" & vbCrLf
                rawText = rawText & "20 PRINT ""i've got the number."": PRINT" & vbCrLf
                rawText = rawText & "30 INPUT ""what's your guess ""; GU" & vbCrLf
                rawText = rawText & "35 CN = CN + 1" & vbCrLf
                rawText = rawText & "40 IF GU > NM THEN PRINT ""my number is lower."" : PRINT : GOTO 30" & vbCrLf
                rawText = rawText & "50 IF GU < NM THEN PRINT ""My number is higher."": PRINT : GOTO 30" & vbCrLf
                rawText = rawText & "60 IF GU = NM THEN PRINT ""great! you got my number""" & vbCrLf
                rawText = rawText & "65 PRINT ""in only""; CN ;""guesses."" : PRINT" & vbCrLf
                rawText = rawText & "70 PRINT ""do you want to try another (y/n)?""" & vbCrLf
                ' Repeats until GET returns a key, since it gives an empty string while none is
                ' waiting.
                rawText = rawText & "80 GET AN$ : IF AN$ = """" THEN 80" & vbCrLf
                rawText = rawText & "90 IF AN$ = ""y"" THEN 2" & vbCrLf
                rawText = rawText & "100 IF AN$ <> ""n"" THEN 70" & vbCrLf
                rawText = rawText & "110 END"
            Case "Pi"
                rawText = "5 REM HMMMM.....PI" & vbCrLf
                rawText = rawText & "10 P = 0 : C = 1" & vbCrLf
                ' Each pass adds 4/C-4/(C+2): with C=1 the total is 2.667, and after C=5 it is
                ' 2.895.
                rawText = rawText & "20 P = P + 4 / C - 4 / (C + 2)" & vbCrLf
                rawText = rawText & "30 PRINT(P)" & vbCrLf
                rawText = rawText & "40 C = C + 4 : GOTO 20" & vbCrLf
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
    ''' Builds the assembly sample; an unknown name gives an empty .asm source.
    ''' </summary>
    Private Sub LoadAssemblySample(ByVal sProgram As String)

        SampleProgs.Nag()

        Dim rawText As String = ""

        Select Case sProgram
            Case "Hello World"
                rawText = "; Hello from PET" & vbCrLf
                rawText = rawText & vbCrLf
                rawText = rawText & "*=$1800 " & vbCrLf
                rawText = rawText & vbCrLf
                rawText = rawText & "start   LDX #$0" & vbCrLf
                rawText = rawText & "cycle   LDA hworld,X" & vbCrLf
                rawText = rawText & "        CMP #0" & vbCrLf
                rawText = rawText & "        BEQ exit" & vbCrLf
                rawText = rawText & "        STA $8000,X" & vbCrLf
                rawText = rawText & "        INX" & vbCrLf
                rawText = rawText & "        JMP cycle" & vbCrLf
                rawText = rawText & "exit    RTS" & vbCrLf
                rawText = rawText & vbCrLf
                rawText = rawText & "hworld  text 'HELLO WORLD!'" & vbCrLf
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
