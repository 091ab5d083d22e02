''' <summary>
''' Keeps an ordered list of points and lets callers build, edit, move and hit-test it. GetPoint,
''' SetPoint, DeletePoint and both mouse tests use 1-based indexes, while the indexed AddPoint
''' inserts at a 0-based list position. The LastPoint property is stored separately from the list,
''' whereas GetLastPoint reads the list's final element.
''' </summary>
Public Class cPath
    Private m_points As New List(Of Point)
    Private m_lastPoint As Point
    Public m_nWidth As Integer


#Region "Properties"
    Public Property LastPoint() As Point
        Get
            Return m_lastPoint
        End Get
        Set(ByVal value As Point)
            m_lastPoint = value
        End Set
    End Property
#End Region

    Sub Copy(ByRef oPath As cPath)
        oPath.Clear()
        For Each point In m_points
            oPath.AddPoint(point)
        Next
    End Sub
    Function GetPoints() As List(Of Point)
        Return m_points
    End Function
    Function GetLastPoint() As Point
        Return m_points(m_points.Count - 1)
    End Function

    Function PointCount()
        Return m_points.Count
    End Function

    Sub AddPoint(ByVal point As Point)
        m_points.Add(point)
    End Sub
    Sub AddPoint(nIndex As Integer, ByVal point As Point)
        m_points.Insert(nIndex, point)
    End Sub

    ''' <summary>
    ''' Parses text of the form "x,y", so "12,34" becomes Point(12,34); any fields after the second
    ''' are ignored.
    ''' </summary>
    Sub AddPoint(ByVal point As String)
        Dim xy = point.Split(","c)
        m_points.Add(New Point(Convert.ToInt32(xy(0)), Convert.ToInt32(xy(1))))
    End Sub


    Function DeletePoint(ByVal nPointIndex As Integer) As Boolean
        Dim last As Boolean = False

        ' Checked before removal: with 5 points, index 5 removes element 4 and returns True.
        If nPointIndex = m_points.Count Then
            last = True
        End If
        m_points.RemoveAt(nPointIndex - 1)

        Return last
    End Function

    Function GetPoint(ByVal nPointIndex As Integer) As Point
        Return m_points(nPointIndex - 1)
    End Function
    Function GetFirstPoint() As Point
        Return m_points(0)
    End Function

    Sub SetPoint(ByVal nPointIndex As Integer, ByVal point As Point)
        m_points(nPointIndex - 1) = point
    End Sub

    Sub Translate(ByVal dX As Integer, ByVal dY As Integer)
        Dim new_points As New List(Of Point)
        For Each point In m_points
            new_points.Add(New Point(point.X + dX, point.Y + dY))
        Next
        ' A new list replaces the old one, so a list obtained earlier from GetPoints keeps the old
        ' coordinates.
        m_points = new_points
    End Sub

    Function MouseOnPoint(ByVal locationX As Integer, ByVal locationY As Integer, ByRef nPointIndex As Integer)
        Dim count As Integer = 1
        For Each point In m_points
            ' The hit box is ±3 pixels on each axis, so a point at (10,10) matches mouse positions
            ' from 7 to 13, and the first match in list order wins.
            If locationX >= point.X - 3 And locationY >= point.Y - 3 And locationX <= point.X + 3 And locationY <= point.Y + 3 Then
                nPointIndex = count
                Return True
            End If
            count += 1
        Next
        Return False
    End Function

    Function GetPointOnMouse(ByVal locationX As Integer, ByVal locationY As Integer) As Integer
        Dim count As Integer = 1
        For Each point In m_points
            If locationX >= point.X - 3 And locationY >= point.Y - 3 And locationX <= point.X + 3 And locationY <= point.Y + 3 Then
                Return count
            End If
            count += 1
        Next
        ' -1 means no point lies under the mouse.
        Return -1
    End Function

    Sub Clear()
        m_points.Clear()
    End Sub

End Class
