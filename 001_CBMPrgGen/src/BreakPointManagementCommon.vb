Public Structure tPrgScreenCode
    Public sScreenCode As String
    Public nCode As Byte
    Public nCount As Integer
End Structure

''' <summary>
''' All is 1, so the default value 0 is not a member.
''' </summary>
Public Enum lineGeneration
    All = 1
    Range
    Points ' Eg, 40,80,160,240 which is 4 different runs of 40, in a 160 wide screen
End Enum

Public Enum MacroTab
    tabPresets
    tabUser
End Enum
