''' <summary>
''' One to-do note found in a source file, with its line.
''' </summary>
Public Class TODODetails
    Public szTODO As String
    Public szFile As String
    Public nLine As Integer

    Public Sub New(ByVal TODO As String, ByVal inFile As String, ByVal fileLine As Integer)
        szTODO = TODO
        szFile = inFile
        nLine = fileLine
    End Sub

End Class
