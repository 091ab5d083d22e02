' Maps a keyboard key, given as an octave number and a note name, to an integer from a fixed table
' of eight octaves by twelve notes. Nothing is computed. The outer Select Case picks the octave,
' and an inner Select Case picks one of the twelve sharp-spelled note names. The chosen value goes
' straight back to the caller. The method reads and writes no fields of the partial dialog class,
' so it needs no call order.
Imports LibGit2Sharp
Imports g = CBMPrgGen.General
Imports Ge = CBMPrgGen.GenEnums
Imports CBMPrgGen.SIDSharp

Partial Public Class dlgSIDToolBase
    Inherits Form

    ''' <summary>
    ''' Returns the table entry when the octave is 0 through 7 and the note is C, C#, D, D#, E, F,
    ''' F#, G, G#, A, A# or B. Any other input returns 0. Flat spellings such as "Db" are not
    ''' recognised, so callers must pass sharp names.
    ''' </summary>
    Public Function GetNoteDataForKeyboard(nOctave As Integer, szNote As String) As Integer
        ' The value stays 0 when no case matches. No table entry is 0, so a result of 0 can only
        ' mean the octave or note was not recognised.
        Dim nFrequency As Integer = 0

        ' A negative octave or one above 7 matches no Case, so the inner note lookup is skipped
        ' and the result stays 0.
        Select Case nOctave
            Case 0

                Select Case szNote
                    ' Within an octave, each semitone step multiplies the value by about 1.06. For
                    ' example, C is 268 and C# is 284, and 284 / 268 ≈ 1.060.
                    Case "C" : nFrequency = 268
                    Case "C#" : nFrequency = 284
                    Case "D" : nFrequency = 301
                    Case "D#" : nFrequency = 318
                    Case "E" : nFrequency = 337
                    Case "F" : nFrequency = 358
                    Case "F#" : nFrequency = 379
                    Case "G" : nFrequency = 401
                    Case "G#" : nFrequency = 425
                    Case "A" : nFrequency = 451
                    Case "A#" : nFrequency = 477
                    Case "B" : nFrequency = 506
                End Select

            Case 1

                Select Case szNote
                    ' Each entry is about twice the same note one octave lower. For example, C is
                    ' 268 in octave 0 and 536 here.
                    Case "C" : nFrequency = 536
                    Case "C#" : nFrequency = 568
                    Case "D" : nFrequency = 602
                    Case "D#" : nFrequency = 637
                    Case "E" : nFrequency = 675
                    Case "F" : nFrequency = 716
                    Case "F#" : nFrequency = 758
                    Case "G" : nFrequency = 803
                    Case "G#" : nFrequency = 851
                    Case "A" : nFrequency = 902
                    Case "A#" : nFrequency = 955
                    Case "B" : nFrequency = 1012
                End Select

            Case 2

                Select Case szNote
                    ' The doubling is not always exact because each entry is rounded to an
                    ' integer. For example, B is 1012 in octave 1 but 2025 here rather than 2024,
                    ' so entries should not be regenerated by doubling the row above.
                    Case "C" : nFrequency = 1072
                    Case "C#" : nFrequency = 1136
                    Case "D" : nFrequency = 1204
                    Case "D#" : nFrequency = 1275
                    Case "E" : nFrequency = 1351
                    Case "F" : nFrequency = 1432
                    Case "F#" : nFrequency = 1517
                    Case "G" : nFrequency = 1607
                    Case "G#" : nFrequency = 1703
                    Case "A" : nFrequency = 1804
                    Case "A#" : nFrequency = 1911
                    Case "B" : nFrequency = 2025
                End Select

            Case 3

                Select Case szNote
                    Case "C" : nFrequency = 2145
                    Case "C#" : nFrequency = 2273
                    Case "D" : nFrequency = 2408
                    Case "D#" : nFrequency = 2551
                    Case "E" : nFrequency = 2703
                    Case "F" : nFrequency = 2864
                    Case "F#" : nFrequency = 3034
                    Case "G" : nFrequency = 3215
                    Case "G#" : nFrequency = 3406
                    Case "A" : nFrequency = 3608
                    Case "A#" : nFrequency = 3823
                    Case "B" : nFrequency = 4050
                End Select

            Case 4

                Select Case szNote
                    Case "C" : nFrequency = 4291
                    Case "C#" : nFrequency = 4547
                    Case "D" : nFrequency = 4817
                    Case "D#" : nFrequency = 5103
                    Case "E" : nFrequency = 5407
                    Case "F" : nFrequency = 5728
                    Case "F#" : nFrequency = 6069
                    Case "G" : nFrequency = 6430
                    Case "G#" : nFrequency = 6812
                    Case "A" : nFrequency = 7217
                    Case "A#" : nFrequency = 7647
                    Case "B" : nFrequency = 8101
                End Select

            Case 5

                Select Case szNote
                    Case "C" : nFrequency = 8583
                    Case "C#" : nFrequency = 9094
                    Case "D" : nFrequency = 9634
                    Case "D#" : nFrequency = 10207
                    Case "E" : nFrequency = 10814
                    Case "F" : nFrequency = 11457
                    Case "F#" : nFrequency = 12139
                    Case "G" : nFrequency = 12860
                    Case "G#" : nFrequency = 13625
                    Case "A" : nFrequency = 14435
                    Case "A#" : nFrequency = 15294
                    Case "B" : nFrequency = 16203
                End Select

            Case 6

                Select Case szNote
                    Case "C" : nFrequency = 17167
                    Case "C#" : nFrequency = 18188
                    Case "D" : nFrequency = 19269
                    Case "D#" : nFrequency = 20415
                    Case "E" : nFrequency = 21629
                    Case "F" : nFrequency = 22915
                    Case "F#" : nFrequency = 24278
                    Case "G" : nFrequency = 25721
                    Case "G#" : nFrequency = 27251
                    Case "A" : nFrequency = 28871
                    Case "A#" : nFrequency = 30588
                    Case "B" : nFrequency = 32407
                End Select

            Case 7

                Select Case szNote
                    Case "C" : nFrequency = 34334
                    Case "C#" : nFrequency = 36376
                    Case "D" : nFrequency = 38539
                    Case "D#" : nFrequency = 40830
                    Case "E" : nFrequency = 43258
                    Case "F" : nFrequency = 45830
                    Case "F#" : nFrequency = 48556
                    Case "G" : nFrequency = 51443
                    Case "G#" : nFrequency = 54502
                    Case "A" : nFrequency = 57743
                    Case "A#" : nFrequency = 61176
                    ' The largest entry is 64814, for B in octave 7. It is below 65536, so every
                    ' result fits in an unsigned 16-bit value. A further octave built by doubling
                    ' would pass that limit.
                    Case "B" : nFrequency = 64814
                End Select

        End Select

        ' Either the matched table entry or the initial 0 is returned. There is no exception for
        ' bad input.
        Return nFrequency
    End Function

End Class
