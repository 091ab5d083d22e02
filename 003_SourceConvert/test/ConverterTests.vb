Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Xunit

Public Class ConverterTests

    Private Function TempFile(ByVal szExt As String) As String
        ' The "N" format gives 32 hex digits with no hyphens, so each test gets its own file name
        ' in the temp folder.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & szExt)
    End Function

    ' Writes a Genesis source the way its editor stores it: a BASIC program at $0801, one line a
    ' source line, keywords such as AND kept as their BASIC tokens.
    Private Function WriteGenesisPrg(ByVal ParamArray aLines() As Object) As String
        ' A PRG file begins with its load address in little-endian order, so &H0801 is stored as
        ' the bytes 01 08.
        Dim lBytes As New List(Of Byte) From {&H1, &H8}
        ' Holds the address where the next line will start, beginning at the load address.
        Dim nAddress As Integer = &H801
        Dim nLineNumber As Integer = 10
        For Each oLine As Object In aLines
            Dim lText As New List(Of Byte)
            ' Each part is either ASCII text or a single byte, such as a BASIC token, that is
            ' written as it is.
            For Each oPart As Object In CType(oLine, Object())
                If TypeOf oPart Is String Then
                    lText.AddRange(Encoding.ASCII.GetBytes(CStr(oPart)))
                Else
                    lText.Add(CByte(oPart))
                End If
            Next
            ' The link is the next line's address: two link bytes, two line-number bytes, the text
            ' and a zero byte. For example, ": ORG $C000" has 11 bytes, so the first link is &H801
            ' + 4 + 11 + 1 = &H811.
            nAddress += 4 + lText.Count + 1
            ' The line number is written as its low byte with a zero high byte. Numbers run 10,
            ' 20, 30 and so on, so this holds for at most 25 lines.
            lBytes.AddRange({CByte(nAddress And &HFF), CByte(nAddress >> 8), CByte(nLineNumber), 0})
            lBytes.AddRange(lText)
            lBytes.Add(0)
            nLineNumber += 10
        Next
        ' A zero link ends the BASIC program.
        lBytes.AddRange({0, 0})
        Dim szFile As String = TempFile(".prg")
        File.WriteAllBytes(szFile, lBytes.ToArray())
        Return szFile
    End Function

    Private Function ConvertToText(ByVal oConverter As Object, ByVal szSource As String) As String()
        Dim szDest As String = TempFile(".asm")
        ' oConverter is typed Object, so Convert is bound at run time, and one helper serves both
        ' converter classes. The call must return True before the output file is read.
        Assert.True(oConverter.Convert(szSource, szDest))
        Return File.ReadAllLines(szDest)
    End Function

    <Fact>
    Public Sub Develop64SeqBecomesAsm()
        ' A SEQ listing: CR ends each line, and each code line carries two marker characters.
        Dim szSeq As String = TempFile(".seq")
        Dim szText As String = "STRADR EQU $C000" & vbCr &
                               " LDA#$0A SET**" & vbCr &
                               " STA$FB PTR**" & vbCr &
                               "LOOP INX**" & vbCr &
                               "BORDER EQU$D020**" & vbCr &
                               "; A COMMENT" & vbCr
        File.WriteAllBytes(szSeq, Encoding.ASCII.GetBytes(szText))

        Dim aszLines() As String = ConvertToText(New SourceConvert.cDevelop64Converter, szSeq)

        ' EQU on the first line becomes the origin "*=" and its label is dropped. A missing space
        ' after the mnemonic is added, text after the operand becomes a ";" comment, the zero-page
        ' $FB is widened to $00FB, and a label with EQU becomes "=".
        Assert.Equal({"*=  $C000",
                      "          LDA #$0A ;SET",
                      "          STA $00FB ;PTR",
                      "LOOP      INX ",
                      "BORDER    = $D020",
                      "; A COMMENT"}, aszLines)
    End Sub

    <Fact>
    Public Sub Develop64TxtBecomesAsm()
        Dim szTxt As String = TempFile(".txt")
        ' WriteAllLines ends each line with a newline, and each code line has a single "*" marker.
        ' The lowercase source comes out uppercase, and these lines are padded differently from
        ' the SEQ output.
        File.WriteAllLines(szTxt, {"STRADR EQU $C000", " lda#$0a set*", "loop inx*", "; a comment"})

        Dim aszLines() As String = ConvertToText(New SourceConvert.cDevelop64Converter, szTxt)

        Assert.Equal({"*=  $C000",
                      "          LDA #$0A  ;SET",
                      "LOOP           INX  ",
                      "; A COMMENT"}, aszLines)
    End Sub

    <Fact>
    Public Sub Develop64ByteDataAndText()
        ' BYT with an apostrophe is text, and control bytes inside it become BYTE lines; BYT with
        ' a dollar is a run of hex digits, two to a byte.
        Dim szSeq As String = TempFile(".seq")
        File.WriteAllBytes(szSeq, Encoding.ASCII.GetBytes("MSG BYT'HI" & Chr(5) & "X**" & vbCr & "TAB BYT$0102**" & vbCr))

        Dim aszLines() As String = ConvertToText(New SourceConvert.cDevelop64Converter, szSeq)

        ' The control byte 5 splits the text in two: TEXT "HI", then BYTE $05, then TEXT "X".
        Assert.Equal({"MSG       TEXT ""HI""",
                      "          BYTE $05",
                      "          TEXT ""X""",
                      "TAB       BYTE $01,$02"}, aszLines)
    End Sub

    <Fact>
    Public Sub GenesisPrgBecomesAsm()
        Dim szPrg As String = WriteGenesisPrg(
            New Object() {": ORG $C000"},
            New Object() {":START LDA #$0F"},
            New Object() {":MASK ", &HAF, " #$0F"},
            New Object() {":BORDER EQU $D020"},
            New Object() {":TABLE BYT $01,$02"},
            New Object() {":PTR WOR START"})

        Dim aszLines() As String = ConvertToText(New SourceConvert.cGenesisConverter, szPrg)

        ' The leading colon is removed and each label is padded to eight columns. The output ends
        ' with a line of eight spaces and then an empty line.
        Assert.Equal({"        *=$C000",
                      "START   LDA #$0F",
                      "MASK    AND #$0F",
                      "BORDER  = $D020",
                      "TABLE   BYTE  $01,$02",
                      "PTR     WORD  START",
                      "        ", ""}, aszLines)
    End Sub

    <Fact>
    Public Sub ListsTheKeywordsUnderPrefixCE()
        ' BASIC 7 writes POT, XOR and their kin as $CE and a second byte.
        Dim szPrg As String = WriteGenesisPrg(New Object() {":A ", &HCE, &H2, "(1)"}, New Object() {":B ", &HCE, &H8})

        Dim aszLines() As String = ConvertToText(New SourceConvert.cGenesisConverter, szPrg)

        ' The pair $CE $02 becomes POT and the pair $CE $08 becomes XOR.
        Assert.Equal({"A       POT(1)", "B       XOR", "        ", ""}, aszLines)
    End Sub

    <Fact>
    Public Sub PreviewShowsTheConversionWithoutWritingAFile()
        Dim szTxt As String = TempFile(".txt")
        File.WriteAllLines(szTxt, {"STRADR EQU $C000"})
        Dim szShown As String = Nothing

        ' The preview is modal: a timer reads and closes it from inside its message loop.
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     For Each frm As Form In Application.OpenForms
                                         If TypeOf frm Is SourceConvert.dlgPreview Then
                                             ' Stopping the timer first keeps a later tick from
                                             ' looking for the preview again.
                                             tmr.Stop()
                                             szShown = CType(frm, SourceConvert.dlgPreview).txtPreview.Text
                                             frm.Close()
                                             Exit For
                                         End If
                                     Next
                                 End Sub
            tmr.Start()
            ' An empty destination makes Convert show the preview instead of writing a file, and
            ' it still returns True.
            Assert.True(New SourceConvert.cDevelop64Converter().Convert(szTxt, ""))
        End Using

        ' Each converted line in the preview ends with Environment.NewLine.
        Assert.Equal("*=  $C000" & Environment.NewLine, szShown)
    End Sub

    <Fact>
    Public Sub PathsAndFormatComeBackOnTheNextStart()
        Dim szSource As String = TempFile(".prg")
        Dim szDest As String = TempFile(".asm")
        Dim frm As New SourceConvert.frmMain
        frm.Show()
        frm.cboSourceType.SelectedIndex = 1
        frm.txtSource.Text = szSource
        frm.txtDestination.Text = szDest
        ' Closing the form must store the format index and both paths in the settings, because the
        ' next form reads them back.
        frm.Close()

        ' Reload reads the stored settings back, as a new start does.
        SourceConvert.My.MySettings.Default.Reload()
        Dim frmNext As New SourceConvert.frmMain
        frmNext.Show()
        Try
            Assert.Equal(1, frmNext.cboSourceType.SelectedIndex)
            Assert.Equal(szSource, frmNext.txtSource.Text)
            Assert.Equal(szDest, frmNext.txtDestination.Text)
        Finally
            frmNext.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Develop64ByteDataKeepsItsComments()
        ' Words after a space, or after a semicolon, are a comment, for hex bytes and for text.
        Dim szSeq As String = TempFile(".seq")
        File.WriteAllBytes(szSeq, Encoding.ASCII.GetBytes("TAB BYT$0102 TABLE**" & vbCr & "MSG BYT'HI;GREETING**" & vbCr))

        Dim aszLines() As String = ConvertToText(New SourceConvert.cDevelop64Converter, szSeq)

        ' The comment follows the data after one space and a semicolon, for both BYTE and TEXT.
        Assert.Equal({"TAB       BYTE $01,$02 ;TABLE",
                      "MSG       TEXT ""HI"" ;GREETING"}, aszLines)
    End Sub

End Class
