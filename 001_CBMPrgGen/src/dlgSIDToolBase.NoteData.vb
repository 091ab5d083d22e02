' Looks up a fixed integer for a note name in a given octave, splits it into a high byte and a low
' byte, and shows all three numbers in the text box for one of three voices. Octave and note
' choose an entry from a nested lookup table. The result is always written as "NNNNN HHH LLL", or
' not at all when the voice number is not 1, 2 or 3. No state is kept between calls, and the
' result goes only to the text boxes.
Partial Public Class dlgSIDToolBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes an octave from 0 to 7, a note name from "C" to "B" using sharps only ("C#", not "Db"),
    ''' and a voice from 1 to 3. Values outside these sets are not rejected. They simply fall
    ''' through the Select Case blocks.
    ''' </summary>
    Public Sub GetNoteData(ByVal nOctave As Integer, ByVal szNote As String, ByVal nVoice As Integer)
        ' Starting at zero means an unknown octave or note name produces 0, so the box shows
        ' "00000 000 000" rather than raising an error.
        Dim nFreq As Integer = 0
        Dim nFreqHi As Byte
        Dim nFreqLo As Byte

        ' Within each octave the entries rise with pitch. Each entry is about twice the same note
        ' one octave lower, for example C goes 268, 536, 1072, 2145.
        Select Case nOctave

            Case 0
                Select Case szNote
                    Case "C" : nFreq = 268
                    Case "C#" : nFreq = 284
                    Case "D" : nFreq = 301
                    Case "D#" : nFreq = 318
                    Case "E" : nFreq = 337
                    Case "F" : nFreq = 358
                    Case "F#" : nFreq = 379
                    Case "G" : nFreq = 401
                    Case "G#" : nFreq = 425
                    Case "A" : nFreq = 451
                    Case "A#" : nFreq = 477
                    Case "B" : nFreq = 506
                End Select

            Case 1
                Select Case szNote
                    Case "C" : nFreq = 536
                    Case "C#" : nFreq = 568
                    Case "D" : nFreq = 602
                    Case "D#" : nFreq = 637
                    Case "E" : nFreq = 675
                    Case "F" : nFreq = 716
                    Case "F#" : nFreq = 758
                    Case "G" : nFreq = 803
                    Case "G#" : nFreq = 851
                    Case "A" : nFreq = 902
                    Case "A#" : nFreq = 955
                    Case "B" : nFreq = 1012
                End Select

            Case 2
                Select Case szNote
                    Case "C" : nFreq = 1072
                    Case "C#" : nFreq = 1136
                    Case "D" : nFreq = 1204
                    Case "D#" : nFreq = 1275
                    Case "E" : nFreq = 1351
                    Case "F" : nFreq = 1432
                    Case "F#" : nFreq = 1517
                    Case "G" : nFreq = 1607
                    Case "G#" : nFreq = 1703
                    Case "A" : nFreq = 1804
                    Case "A#" : nFreq = 1911
                    Case "B" : nFreq = 2025
                End Select
            Case 3
                Select Case szNote
                    Case "C" : nFreq = 2145
                    Case "C#" : nFreq = 2273
                    Case "D" : nFreq = 2408
                    Case "D#" : nFreq = 2551
                    Case "E" : nFreq = 2703
                    Case "F" : nFreq = 2864
                    Case "F#" : nFreq = 3034
                    Case "G" : nFreq = 3215
                    Case "G#" : nFreq = 3406
                    Case "A" : nFreq = 3608
                    Case "A#" : nFreq = 3823
                    Case "B" : nFreq = 4050
                End Select
            Case 4
                Select Case szNote
                    Case "C" : nFreq = 4291
                    Case "C#" : nFreq = 4547
                    Case "D" : nFreq = 4817
                    Case "D#" : nFreq = 5103
                    Case "E" : nFreq = 5407
                    Case "F" : nFreq = 5728
                    Case "F#" : nFreq = 6069
                    Case "G" : nFreq = 6430
                    Case "G#" : nFreq = 6812
                    Case "A" : nFreq = 7217
                    Case "A#" : nFreq = 7647
                    Case "B" : nFreq = 8101
                End Select
            Case 5
                Select Case szNote
                    Case "C" : nFreq = 8583
                    Case "C#" : nFreq = 9094
                    Case "D" : nFreq = 9634
                    Case "D#" : nFreq = 10207
                    Case "E" : nFreq = 10814
                    Case "F" : nFreq = 11457
                    Case "F#" : nFreq = 12139
                    Case "G" : nFreq = 12860
                    Case "G#" : nFreq = 13625
                    Case "A" : nFreq = 14435
                    Case "A#" : nFreq = 15294
                    Case "B" : nFreq = 16203
                End Select
            Case 6
                Select Case szNote
                    Case "C" : nFreq = 17167
                    Case "C#" : nFreq = 18188
                    Case "D" : nFreq = 19269
                    Case "D#" : nFreq = 20415
                    Case "E" : nFreq = 21629
                    Case "F" : nFreq = 22915
                    Case "F#" : nFreq = 24278
                    Case "G" : nFreq = 25721
                    Case "G#" : nFreq = 27251
                    Case "A" : nFreq = 28871
                    Case "A#" : nFreq = 30588
                    Case "B" : nFreq = 32407
                End Select
            ' The largest entry, 64814 for octave 7 "B", is below 65536. Every value therefore
            ' fits in two bytes, and the high byte never goes past 253.
            Case 7
                Select Case szNote
                    Case "C" : nFreq = 34334
                    Case "C#" : nFreq = 36376
                    Case "D" : nFreq = 38539
                    Case "D#" : nFreq = 40830
                    Case "E" : nFreq = 43258
                    Case "F" : nFreq = 45830
                    Case "F#" : nFreq = 48556
                    Case "G" : nFreq = 51443
                    Case "G#" : nFreq = 54502
                    Case "A" : nFreq = 57743
                    Case "A#" : nFreq = 61176
                    Case "B" : nFreq = 64814
                End Select
        End Select
        ' The / operator gives a Double, and Int drops the fraction, so this is the value divided
        ' by 256 and rounded down. For example, octave 2 "A" gives 1804 / 256 = 7.05, so the high
        ' byte is 7.
        nFreqHi = CByte(Int(nFreq / 256))
        ' Masking with &HFF keeps only the lowest eight bits. For 1804 that is 1804 - 7 * 256 =
        ' 12, so the low byte is 12.
        nFreqLo = CByte(nFreq And &HFF)
        ' Only voices 1, 2 and 3 have a text box. Any other voice number computes the bytes but
        ' shows nothing.
        Select Case nVoice

            Case 1
                ' The format "00000" zero-pads the full value to five digits. In " 000" the
                ' leading space is a literal separator and the three zeros pad each byte. Octave 2
                ' "A" on voice 1 therefore shows "01804 007 012".
                txtV1NoteInfo.Text = Format(nFreq, "00000") & Format(nFreqHi, " 000") & Format(nFreqLo, " 000")

            Case 2
                txtV2NoteInfo.Text = Format(nFreq, "00000") & Format(nFreqHi, " 000") & Format(nFreqLo, " 000")

            Case 3
                txtV3NoteInfo.Text = Format(nFreq, "00000") & Format(nFreqHi, " 000") & Format(nFreqLo, " 000")

        End Select

    End Sub

End Class
