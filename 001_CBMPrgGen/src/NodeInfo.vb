''' <summary>
''' Holds a node's name, an expanded flag and its own Collection.
''' </summary>
Public Class NodeInfo
    Public szNodeName As String
    Public bExpanded As Boolean
    Public bChildExpansion As New Collection()

    Public Sub New()
        szNodeName = ""
    End Sub
End Class
