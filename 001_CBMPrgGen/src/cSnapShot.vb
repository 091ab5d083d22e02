Imports System.IO
Imports System.Text

''' <summary>
''' Reads a VICE snapshot file (.vsf): a header naming the machine, then modules, each a 16-byte
''' name, two version bytes and a 4-byte little-endian size that counts its 22-byte header. The
''' debugger takes the RAM and ROM of a C64, C128 or VIC 20 from it.
''' </summary>
Public Class cSnapShot

    Private Const SNAPSHOT_MAGIC As String = "VICE Snapshot File" & ChrW(26)
    Private Const VERSION_MAGIC As String = "VICE Version" & ChrW(26)
    Private Const MODULE_HEADER_SIZE As Integer = 22

    Private m_byFile() As Byte
    Private m_szMachine As String = ""
    ''' <summary>
    ''' Module name to the offset and length of its data.
    ''' </summary>
    Private m_dModules As New Dictionary(Of String, KeyValuePair(Of Integer, Integer))

    ''' <summary>
    ''' Reads the file and lists its modules. False when it is missing, longer than nMaxLength, or
    ''' not a snapshot.
    ''' </summary>
    Public Function Load(ByVal szFile As String, ByVal nMaxLength As Long) As Boolean
        Try
            If Not File.Exists(szFile) OrElse New FileInfo(szFile).Length > nMaxLength Then Return False
            m_byFile = File.ReadAllBytes(szFile)
            If m_byFile.Length < SNAPSHOT_MAGIC.Length + 18 OrElse ReadText(0, SNAPSHOT_MAGIC.Length) <> SNAPSHOT_MAGIC Then Return False

            ' magic, major and minor version, then the machine name in 16 bytes
            Dim nPos As Integer = SNAPSHOT_MAGIC.Length + 2
            m_szMachine = ReadText(nPos, 16)
            nPos += 16
            ' Newer files carry the emulator's version (4 bytes) and revision (4 bytes) next.
            If nPos + VERSION_MAGIC.Length <= m_byFile.Length AndAlso ReadText(nPos, VERSION_MAGIC.Length) = VERSION_MAGIC Then
                nPos += VERSION_MAGIC.Length + 8
            End If

            m_dModules.Clear()
            Do While nPos + MODULE_HEADER_SIZE <= m_byFile.Length
                Dim szName As String = ReadText(nPos, 16)
                Dim nSize As Integer = BitConverter.ToInt32(m_byFile, nPos + 18)
                If nSize < MODULE_HEADER_SIZE OrElse nPos + nSize > m_byFile.Length Then Exit Do
                If Not m_dModules.ContainsKey(szName) Then
                    m_dModules.Add(szName, New KeyValuePair(Of Integer, Integer)(nPos + MODULE_HEADER_SIZE, nSize - MODULE_HEADER_SIZE))
                End If
                nPos += nSize
            Loop
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The machine the snapshot was taken of, e.g. "C64SC" or "VIC20".
    ''' </summary>
    Public Function GetMachineName() As String
        Return m_szMachine
    End Function

    ''' <summary>
    ''' The 64K of C64 RAM (after the processor port and cartridge line bytes of C64MEM).
    ''' </summary>
    Public Function GetC64RAMBlock(ByRef byBuffer() As Byte) As Integer
        Return CopyModule("C64MEM", 4, byBuffer)
    End Function

    ''' <summary>
    ''' KERNAL, BASIC and character ROM, one after the other (after C64ROM's configuration byte);
    ''' -1 when the snapshot holds no ROM.
    ''' </summary>
    Public Function GetC64ROMBlock(ByRef byBuffer() As Byte, ByVal eROM As Constants.ROMType) As Integer
        Return CopyModule("C64ROM", 1, byBuffer)
    End Function

    Public Function GetC128RAMBlock(ByRef byBuffer() As Byte) As Integer
        Return CopyModule("C128MEM", 4, byBuffer)
    End Function

    Public Function GetC128ROMBlock(ByRef byBuffer() As Byte, ByVal eROM As Constants.ROMType) As Integer
        Return CopyModule("C128ROM", 1, byBuffer)
    End Function

    ''' <summary>
    ''' The VIC 20's RAM blocks in the order VIC20MEM holds them; byExpansion is its first byte,
    ''' one bit for each expansion block present.
    ''' </summary>
    Public Function GetVIC20RAMBlock(ByRef byBuffer() As Byte, ByRef byExpansion As Byte) As Integer
        If Not m_dModules.ContainsKey("VIC20MEM") Then Return -1
        byExpansion = m_byFile(m_dModules("VIC20MEM").Key)
        Return CopyModule("VIC20MEM", 1, byBuffer)
    End Function

    Public Function GetVICROMBlock(ByRef byBuffer() As Byte, ByVal byExpansion As Byte) As Integer
        Return CopyModule("VIC20ROM", 1, byBuffer)
    End Function

    ''' <summary>
    ''' Copies a module's data, less its first nSkip bytes, to the start of byBuffer (as much as
    ''' fits). Returns the bytes copied, or -1 when the module is not in the snapshot.
    ''' </summary>
    Private Function CopyModule(ByVal szName As String, ByVal nSkip As Integer, ByRef byBuffer() As Byte) As Integer
        If Not m_dModules.ContainsKey(szName) Then Return -1
        Dim kvp As KeyValuePair(Of Integer, Integer) = m_dModules(szName)
        Dim nCount As Integer = Math.Max(0, Math.Min(kvp.Value - nSkip, byBuffer.Length))
        Array.Copy(m_byFile, kvp.Key + nSkip, byBuffer, 0, nCount)
        Return nCount
    End Function

    Private Function ReadText(ByVal nPos As Integer, ByVal nLength As Integer) As String
        Return Encoding.ASCII.GetString(m_byFile, nPos, nLength).TrimEnd(ChrW(0))
    End Function

End Class
