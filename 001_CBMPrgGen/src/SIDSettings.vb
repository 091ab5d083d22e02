''' <summary>
''' The register values of one SID voice as the SID tool last wrote them, with the note and octave
''' they came from.
''' </summary>
Public Class SIDVoiceSettings
    Public byFreqLo As Byte
    Public byFreqHi As Byte
    Public byPulseLo As Byte
    Public byPulseHi As Byte
    ' Waveform (noise 128, pulse 64, saw 32, triangle 16), ring 4, sync 2, gate 1.
    Public byControl As Byte
    Public byAD As Byte
    Public bySR As Byte
    Public byOctave As Byte
    Public szNote As String = ""
End Class

''' <summary>
''' The settings of the SID tool: the three voices (Voices(1) to Voices(3)) and the filter
''' registers: cut-off low and high, resonance and routing, mode and volume.
''' </summary>
Public Class SIDSettings
    Public Voices(3) As SIDVoiceSettings
    Public byFilterLo As Byte
    Public byFilterHi As Byte
    Public byResonance As Byte
    Public byModeVolume As Byte

    Public Sub New()
        For nVoice As Integer = 1 To 3
            Voices(nVoice) = New SIDVoiceSettings
        Next
    End Sub
End Class
