' Holds one parsed diff hunk: PatchLines stores a start, a second number and a type tag, plus its
' body as an ordered Collection of PatchLine action and text pairs that AddLine appends to.
Imports System
Imports Microsoft
Imports System.Collections.ObjectModel

''' <summary>
''' One body line of a hunk; Action is its leading character, such as "+", "-", " " or "\", or empty
''' for a blank line, and Line is the text after it.
''' </summary>
Public Class PatchLine
    Private _Action As String
    Public Property Action() As String
        Get
            Return _Action
        End Get
        Set(value As String)
            _Action = value
        End Set
    End Property

    Private _Line As String
    Public Property Line() As String
        Get
            Return _Line
        End Get
        Set(value As String)
            _Line = value
        End Set
    End Property


    Public Sub New(Action As String, Line As String)
        _Action = Action
        _Line = Line
    End Sub
End Class

Public Class PatchLines
    Private _Lines As New Collection(Of PatchLine)
    Public ReadOnly Property Lines() As Collection(Of PatchLine)
        Get
            Return _Lines
        End Get
    End Property

    Private _StartLine As Integer
    Public Property StartLine() As Integer
        Get
            Return _StartLine
        End Get
        Set(value As Integer)
            _StartLine = value
        End Set
    End Property

    ''' <summary>
    ''' PatchDetails fills this with the new-side line count from the hunk header, or with the start
    ''' again when the header gives no count.
    ''' </summary>
    Private _EndLine As Integer
    Public Property EndLine() As Integer
        Get
            Return _EndLine
        End Get
        Set(value As Integer)
            _EndLine = value
        End Set
    End Property

    Private _Type As String
    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(value As String)
            _Type = value
        End Set
    End Property

    Public Sub New(StartLine As Integer, EndLine As Integer, Type As String)
        Me.StartLine = StartLine
        Me.EndLine = EndLine
        Me.Type = Type

    End Sub

    ''' <summary>
    ''' Lines keep call order, so the body is replayed in the order the diff listed it.
    ''' </summary>
    Public Sub AddLine(Action As String, Line As String)
        _Lines.Add(New PatchLine(Action, Line))


    End Sub


End Class
