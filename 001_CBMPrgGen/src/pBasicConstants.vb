''' <summary>
''' Holds numeric type codes for pBASIC variables and plain field-only records for variables,
''' keywords, labels, FOR/NEXT loops, sprite data and printed strings. Loop values are kept as
''' strings. The type codes start at 1, so 0 matches none of them.
''' </summary>
Module PBasicConstants

    Public Const PB_VAR_TYPE_INT = 1
    Public Const PB_VAR_TYPE_BYTE = 2
    Public Const PB_VAR_TYPE_STRING = 3

End Module

Namespace pBASIC
Public Structure tVariable
    Public szVariable As String
    Public szScope As String
    Public szCodeVar As String
    Public byType As Byte
End Structure
Public Structure tKeyword
    Public szKeyword As String
End Structure
Public Structure tLabel
    Public szLabel As String
    Public nLine As Integer
End Structure
Public Structure tForNext
    Public szVariable As String
    Public szLoopLabel As String
    Public szScope As String
    Public szStartValue As String
    Public szEndValue As String
    Public szStepValue As String
End Structure
Public Structure tSpriteData
    Public byBank As Byte
    Public byData As Byte
End Structure
Public Structure tPrint
    Public szLabel As String
    Public szString As String
End Structure
End Namespace
