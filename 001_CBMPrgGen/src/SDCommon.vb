''' <summary>
''' Choices for generating screen data: which screens, value width and data parts.
''' </summary>
Module SDCommon

    Public Enum GenOpts
        AllScreens
        Range
        List
    End Enum

End Module

Public Enum ValueType
    vtByte
    vtWord
End Enum

Public Enum ScreenDataGenOptions
    Both
    Chars
    Colours
End Enum
