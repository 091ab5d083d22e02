''' <summary>
''' Keeps a linear history of committed objects in a 1-based Collection, with a cursor on the
''' current entry. Commit drops every entry after the cursor before appending, so a new commit
''' discards redo history. Undo and Redo move the cursor one step, stop at either end, and return
''' the entry there.
''' </summary>
Public Class UndoRedo
    Private m_cObjectList As New Collection
    Private m_nCurrentObjectIndex As Integer = 1

    Public Sub Clear()
        Me.m_cObjectList.Clear()
        Me.m_nCurrentObjectIndex = 1
    End Sub

    Public ReadOnly Property Count()
        Get
            Return (Me.m_cObjectList.Count)
        End Get
    End Property

    Public ReadOnly Property Index()
        Get
            Return (Me.m_nCurrentObjectIndex)
        End Get
    End Property

    Public ReadOnly Property CanUndo() As Boolean
        Get
            Return (Me.m_nCurrentObjectIndex > 1)
        End Get
    End Property

    Public ReadOnly Property CanRedo() As Boolean
        Get
            Return (Me.m_nCurrentObjectIndex < Me.m_cObjectList.Count)
        End Get
    End Property

    Public Sub Commit(ByVal obj As Object)
        ' Removes each entry above the cursor by always deleting position cursor+1 as later items
        ' shift down: with 5 entries and cursor 3, item 4 is removed twice, then the add leaves 4
        ' entries with cursor 4.
        For i As Integer = 1 To (Me.m_cObjectList.Count - Me.m_nCurrentObjectIndex)
            Me.m_cObjectList.Remove(Me.m_nCurrentObjectIndex + 1)
        Next
        Me.m_cObjectList.Add(obj)
        Me.m_nCurrentObjectIndex = Me.m_cObjectList.Count
    End Sub

    Public Function Undo()
            If Me.m_nCurrentObjectIndex <> 1 Then
                Me.m_nCurrentObjectIndex -= 1
            End If
            ' On the first entry the cursor stays put, so Undo returns that same entry again.
            Return (Me.m_cObjectList(Me.m_nCurrentObjectIndex))
    End Function

    Public Function Redo()
            If Me.m_nCurrentObjectIndex <> Me.m_cObjectList.Count Then
                Me.m_nCurrentObjectIndex += 1
            End If
            Return (Me.m_cObjectList(Me.m_nCurrentObjectIndex))
    End Function

End Class
