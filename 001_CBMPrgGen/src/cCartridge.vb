''' <summary>
''' Builds a cartridge image in m_byBuffer from project settings. GenerateHeader writes the 64-byte
''' file header, and GenerateCHIP writes one CHIP packet at offset 64 followed by the program bytes
''' handed to the constructor. Multi-byte fields are stored high byte first.
''' </summary>
Public Class cCartridge
    Private Const BASE = 0
    Private Const CHIPBASE = 64

    ''' <summary>
    ''' The cartridge type is read from settings once, when the object is created.
    ''' </summary>
    Private m_Type As AssemblerConstants.Cartridge = CType(My.Settings.cfgCrtCartType, AssemblerConstants.Cartridge)
    Public m_byBuffer(65536) As Byte
    Private m_prgBuffer(65536) As Byte

    Public Sub New(byPrgBuffer() As Byte)
        ' Keeps the caller's array itself, so later changes to it show up in GenerateCHIP.
        m_prgBuffer = byPrgBuffer
        Dim i = 0
        ' Fills offsets 0 through 64 with spaces, so name bytes not written stay blank; offset 64
        ' is later overwritten by the chip signature.
        For i = 0 To CHIPBASE
            m_byBuffer(i) = &H20
        Next
    End Sub

    Public Sub GenerateHeader()

        Dim i As Integer = 0
        For i = 0 To (frmMain.m_project.CrtSignature.Length - 1)
            m_byBuffer(i) = Asc(frmMain.m_project.CrtSignature(i))

        Next

        ' The header length is a hex string padded to 8 digits and split into four bytes, e.g.
        ' "40" becomes 00 00 00 40.
        Dim s = frmMain.m_project.CrtHeaderLength.PadLeft(8, "0")
        m_byBuffer(BASE + &H10) = Convert.ToInt32(Mid(s, 1, 2), 16)
        m_byBuffer(BASE + &H11) = Convert.ToInt32(Mid(s, 3, 2), 16)
        m_byBuffer(BASE + &H12) = Convert.ToInt32(Mid(s, 5, 2), 16)
        m_byBuffer(BASE + &H13) = Convert.ToInt32(Mid(s, 7, 2), 16)

        m_byBuffer(BASE + &H14) = Convert.ToInt32(frmMain.m_project.CrtVersionHigh)
        m_byBuffer(BASE + &H15) = Convert.ToInt32(frmMain.m_project.CrtVersionLow)

        ' The type is written as a 16-bit value, high byte first.
        m_byBuffer(BASE + &H16) = CInt(m_Type) >> 8
        m_byBuffer(BASE + &H17) = CInt(m_Type) And &HFF

        If frmMain.m_project.CrtEXROMActive Then
            m_byBuffer(BASE + &H18) = 1
        Else
            m_byBuffer(BASE + &H18) = 0

        End If

        If frmMain.m_project.CrtGAMEActive Then
            m_byBuffer(BASE + &H19) = 1
        Else
            m_byBuffer(BASE + &H19) = 0
        End If

        m_byBuffer(BASE + &H1A) = 0
        m_byBuffer(BASE + &H1B) = 0
        m_byBuffer(BASE + &H1C) = 0
        m_byBuffer(BASE + &H1D) = 0
        m_byBuffer(BASE + &H1E) = 0
        m_byBuffer(BASE + &H1F) = 0

        ' The name starts at &H20 and is not capped, so a long name runs into bytes after the
        ' header.
        For i = 0 To (frmMain.m_project.CrtName.Length - 1)
            m_byBuffer(BASE + &H20 + i) = Asc(frmMain.m_project.CrtName(i))
        Next
    End Sub
    Public Sub GenerateCHIP(ByVal nStartAddress As Integer, ByVal nFilesize As Integer)

        'Signature
        'CHIP
        Dim i = 0
        For i = 0 To frmMain.m_project.CrtROMSig.Length - 1
            m_byBuffer(CHIPBASE + i) = Asc(frmMain.m_project.CrtROMSig(i))
        Next
        'Total Packet length
        m_byBuffer(CHIPBASE + &H4) = ((nFilesize + 16) >> 24) And &HFF 'High byte
        m_byBuffer(CHIPBASE + &H5) = ((nFilesize + 16) >> 16) And &HFF
        m_byBuffer(CHIPBASE + &H6) = ((nFilesize + 16) >> 8) And &HFF
        m_byBuffer(CHIPBASE + &H7) = (nFilesize + 16) And &HFF
        'Chip Type
        m_byBuffer(CHIPBASE + &H8) = frmMain.m_project.CrtChipType >> 8
        m_byBuffer(CHIPBASE + &H9) = frmMain.m_project.CrtChipType And &HFF
        'Bank
        m_byBuffer(CHIPBASE + &HA) = &H0 'High Byte
        ' The bank number is always 0.
        m_byBuffer(CHIPBASE + &HB) = &H0

        'Starting Load address
        m_byBuffer(CHIPBASE + &HC) = (nStartAddress >> 8)
        m_byBuffer(CHIPBASE + &HD) = (nStartAddress And &HFF)

        'Image size
        m_byBuffer(CHIPBASE + &HE) = (nFilesize >> 8) And &HFF 'High Byte
        m_byBuffer(CHIPBASE + &HF) = nFilesize And &HFF

        ' Program bytes start at offset 80, right after the chip header.
        For i = 0 To (nFilesize - 1)
            m_byBuffer(CHIPBASE + &H10 + i) = m_prgBuffer(i)
        Next
        Return
    End Sub

End Class
