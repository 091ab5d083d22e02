' Stands in for pkaj.SidEmu and pkaj.SidWave, the SID sound chip emulator and its wave player that
' the SID tool (dlgSIDToolBase) drives. Written for this project because the library can't be had
' here. A sound chip is a device: this one holds the registers written and makes no sound.
Namespace pkaj

    Public Class SidEmu

        ' The SID decodes five address lines: registers 0-31, repeated through its page.
        Private ReadOnly m_byRegisters(31) As Byte

        Public Sub Write(ByVal nRegister As Integer, ByVal byValue As Byte)
            m_byRegisters(nRegister And &H1F) = byValue
        End Sub

    End Class

    ''' <summary>
    ''' The player that turns the chip's output into sound. The SID tool only declares one and
    ''' never calls it; with no audio here there is nothing for it to do.
    ''' </summary>
    Public Class SidWave
    End Class

End Namespace
