''' <summary>
''' Builds the text of the Commodore 128 sample programs and opens each one as a new source
''' document. Each menu handler reads the sample's name from the clicked item's Tag. It then passes
''' the name to a loader that calls Nag first and picks the matching source text. The loader appends
''' ".bas" or ".asm" to the name, hands name and text to the editor with True, and refreshes the
''' project tree.
''' </summary>
Module SampleProgsC128

    Public Sub SelectC128BASICSample(sender As Object, e As EventArgs)
        ' The cast fails unless the sender is a ToolStripMenuItem, and its Tag must hold a name
        ' that matches a Case below.
        LoadBasicSample(CStr(CType(sender, ToolStripMenuItem).Tag))
    End Sub

    Public Sub SelectC128AssemblySample(sender As Object, e As EventArgs)
        LoadAssemblySample(CStr(CType(sender, ToolStripMenuItem).Tag))
    End Sub

    Private Sub LoadBasicSample(ByVal sProgram As String)
        SampleProgs.Nag()
        Dim sSource As String = ""
        ' An unmatched name leaves sSource empty, yet a file such as "Other.bas" is still created.
        Select Case sProgram
            Case "Balloon"
                sSource = sSource + "5 rem balloon demo" + vbNewLine

                sSource = sSource + "10 for t=3584 to 3584+62:read a:poke t,a:next t" + vbNewLine
                sSource = sSource + "20 sprite 1,1,2,0,0,0,0" + vbNewLine
                sSource = sSource + "30 movspr 1,50,200" + vbNewLine
                sSource = sSource + "40 movspr 1,45#1" + vbNewLine
                sSource = sSource + "50 end" + vbNewLine

                sSource = sSource + "200 DATA 0,127,0,1,255,192,3,255,224,3,231,224" + vbNewLine
                sSource = sSource + "210 DATA 7,217,240,7,223,240,7,217,240,3,231,224" + vbNewLine
                sSource = sSource + "220 DATA 3,255,224,3,255,224,2,255,160,1,127,64" + vbNewLine
                sSource = sSource + "230 DATA 1,62,64,0,156,128,0,156,128,0,73,0,0,73,0" + vbNewLine
                ' The last line has no trailing newline.
                sSource = sSource + "240 DATA 0,62,0,0,62,0,0,62,0,0,28,0"

        End Select

        sProgram = sProgram + ".bas"

        NewBASICSource(sProgram, sSource, True)
        frmMain.m_project.ShowInProjectTree()
    End Sub
    Private Sub LoadAssemblySample(ByVal sProgram As String)
        SampleProgs.Nag()
        Dim sSource As String = ""
        Select Case sProgram
            Case "Hello World"
                sSource = "; Hello from C 128" + vbNewLine + vbNewLine
                sSource = sSource + "*=$1800 " + vbNewLine + vbNewLine
                sSource = sSource + "start   LDX #$0" + vbNewLine
                ' Copies characters until the zero byte after the text, so the string must stay
                ' under 256 bytes for X to reach it.
                sSource = sSource + "cycle   LDA hworld,X" + vbNewLine
                sSource = sSource + "        CMP #0" + vbNewLine
                sSource = sSource + "        BEQ exit" + vbNewLine
                sSource = sSource + "        STA $0400,X" + vbNewLine
                sSource = sSource + "        INX" + vbNewLine
                sSource = sSource + "        JMP cycle" + vbNewLine
                sSource = sSource + "exit    RTS" + vbNewLine + vbNewLine
                sSource = sSource + "hworld  text 'HELLO WORLD!'" + vbNewLine
                sSource = sSource + "        byte 0" + vbNewLine
        End Select

        sProgram = sProgram + ".asm"

        NewAssemblySource(sProgram, sSource, True)
        frmMain.m_project.ShowInProjectTree()
    End Sub

End Module
