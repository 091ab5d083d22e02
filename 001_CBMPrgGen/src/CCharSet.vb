' Holds a character set's glyphs in two equally sized arrays, along with colour and luminance
' settings and format flags; the constructor fills the set from the ROM character set that matches
' the current project's target machine.
Partial Public Class CCharSet

  ''' <summary>
  ''' VB array bounds are inclusive, so each array holds 521 entries, indices 0 to 520.
  ''' </summary>
  Public m_oChars(520) As CCharacter
  Public m_oOrigChars(520) As CCharacter

  Public m_CopyChar As CCharacter

  Public m_szLoadedFile As String

  Private m_bEdited As Boolean

  Public m_nBK1 As SPColours = SPColours.SPColourBlack
  Public m_nBK2 As SPColours = SPColours.SPColourYellow
  Public m_nMCol3 As SPColours = SPColours.SPColourCyan

  Public m_nBK1Luminance As Integer = 7
  Public m_nBK2Luminance As Integer = 7
  Public m_nMCol3Luminance As Integer = 7

  Public m_szFileVersion As String = "1"
  Public m_bReversed As Boolean = False
  Public m_bUppercase As Boolean = False
  Public m_bMulticolour As Boolean = False

  Public Sub New()

    ' The three VIC20 targets and the PETBV2 and PETBV4 targets each load their own ROM set; any
    ' other target falls back to the default set.
    Select Case frmMain.m_project.TargetMachineType
      Case targetMachine.VIC20, targetMachine.VIC20_3K, targetMachine.VIC20_8K
        LoadVICROMCharSet()
        Exit Select

      Case targetMachine.PETBV2, targetMachine.PETBV4
        LoadPETROMCharset()
        Exit Select

      Case Else
        LoadDefaultROMCharset()
        Exit Select
    End Select

    ' Reset after the load so a newly built set starts unedited.
    m_bEdited = False

    m_CopyChar = New CCharacter()

  End Sub

End Class
