' Holds a grid of integer character codes plus a position, with per-cell access, deep copying,
' clearing, wrap-around shifts in four directions and an 8 by 8 scratchpad saved to application
' settings. Clear and the shifts loop over the stored width and height, which only the size and
' copy constructors set.
Option Strict On

Public Class cTile
    Public m_byXPos As Byte
    Public m_byYPos As Byte
    Public m_byCharCodes(1, 1) As Integer   ' width/height, charcode
    Dim m_byXSize As Byte
    Dim m_byYSize As Byte

    Public ReadOnly Property GetXSize() As Integer
        Get
            Return m_byCharCodes.GetUpperBound(0)
        End Get
    End Property

    Public ReadOnly Property GetYSize() As Integer
        Get
            Return m_byCharCodes.GetUpperBound(1)
        End Get
    End Property

    Public Sub New(ByVal byXPos As Byte, ByVal byYPos As Byte, ByVal byCharCode As Byte)
        m_byXPos = byXPos
        m_byYPos = byYPos
        m_byCharCodes(1, 1) = byCharCode
    End Sub

    Public Sub New(ByRef oTile As cTile)
        m_byXPos = oTile.m_byXPos
        m_byYPos = oTile.m_byYPos
        m_byXSize = oTile.m_byXSize
        m_byYSize = oTile.m_byYSize
        ' The grid array is shared with the source tile, not duplicated; Copy replaces it with a
        ' clone.
        m_byCharCodes = oTile.m_byCharCodes
    End Sub
    Public Sub New(ByVal byXSize As Byte, ByVal byYSize As Byte)
        m_byXSize = byXSize
        m_byYSize = byYSize
        ' ReDim takes upper bounds, so this gives byXSize columns by byYSize rows, each starting
        ' at -1 as after Clear.
        ReDim m_byCharCodes(byXSize - 1, byYSize - 1)
        For x As Integer = 0 To byXSize - 1
            For y As Integer = 0 To byYSize - 1
                m_byCharCodes(x, y) = -1
            Next
        Next
    End Sub

    Public Sub SetCode(ByVal byXPos As Byte, ByVal byYPos As Byte, ByVal byCharCode As Integer)
        m_byCharCodes(byXPos, byYPos) = byCharCode
    End Sub

    Public Function GetCode(ByVal byXPos As Byte, ByVal byYPos As Byte) As Integer
        Return m_byCharCodes(byXPos, byYPos)
    End Function

    Public Function Copy() As cTile
        Dim oTile As New cTile(Me)
        ' Cloning the Integer array gives the copy its own cells, so SetCode or shifts on it leave
        ' this tile unchanged.
        oTile.m_byCharCodes = CType(m_byCharCodes.Clone, Integer(,))
        Copy = oTile
    End Function

    Public Sub Clear()
        For x As Integer = 0 To m_byXSize - 1
            For y As Integer = 0 To m_byYSize - 1
                m_byCharCodes(x, y) = -1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rotates each row left with wrap-around, saving the first cell before it is overwritten:
    ''' 1,2,3 becomes 2,3,1.
    ''' </summary>
    Public Sub ShiftLeft()
        Dim nTemp As Integer
        For y As Integer = 0 To m_byYSize - 1
            nTemp = m_byCharCodes(0, y)
            For x As Integer = 1 To m_byXSize - 1
                m_byCharCodes(x - 1, y) = m_byCharCodes(x, y)
            Next
            m_byCharCodes(m_byXSize - 1, y) = nTemp
        Next
    End Sub

    ''' <summary>
    ''' The inner loop runs right to left so each cell is read before being overwritten: 1,2,3
    ''' becomes 3,1,2.
    ''' </summary>
    Public Sub ShiftRight()
        Dim nTemp As Integer
        For y As Integer = 0 To m_byYSize - 1
            nTemp = m_byCharCodes(m_byXSize - 1, y)
            For x As Integer = m_byXSize - 1 To 1 Step -1
                m_byCharCodes(x, y) = m_byCharCodes(x - 1, y)
            Next
            m_byCharCodes(0, y) = nTemp
        Next
    End Sub

    ''' <summary>
    ''' Rotates rows downward: the bottom row is buffered, every other row moves down one, then the
    ''' buffered row becomes the top row.
    ''' </summary>
    Public Sub ShiftDown()
        Dim anTemp(1) As Integer
        ReDim anTemp(m_byXSize)

        For x As Integer = 0 To m_byXSize - 1
            anTemp(x) = m_byCharCodes(x, m_byYSize - 1)
        Next
        For y As Integer = m_byYSize - 1 To 1 Step -1
            For x As Integer = 0 To m_byXSize - 1
                m_byCharCodes(x, y) = m_byCharCodes(x, y - 1)
            Next
        Next
        For x As Integer = 0 To m_byXSize - 1
            m_byCharCodes(x, 0) = anTemp(x)
        Next
    End Sub

    Public Sub ShiftUp()
        Dim anTemp(1) As Integer
        ReDim anTemp(m_byXSize)

        For x As Integer = 0 To m_byXSize - 1
            anTemp(x) = m_byCharCodes(x, 0)
        Next
        For y As Integer = 0 To m_byYSize - 2
            For x As Integer = 0 To m_byXSize - 1
                m_byCharCodes(x, y) = m_byCharCodes(x, y + 1)
            Next
        Next
        For x As Integer = 0 To m_byXSize - 1
            m_byCharCodes(x, m_byYSize - 1) = anTemp(x)
        Next
    End Sub

    Public Sub LoadScratchpad()
        ' Exits when nothing is saved; otherwise expects eight entries of eight comma-separated
        ' integers and a grid of at least 8 by 8, else indexing or conversion throws.
        If My.Settings.cfgScratchPad.Count = 0 Then Exit Sub
        Dim sValues() As String
        For y As Integer = 0 To 7
            sValues = My.Settings.cfgScratchPad.Item(y).Split(CChar(","))
            For x As Integer = 0 To 7
                m_byCharCodes(x, y) = Convert.ToInt32(sValues(x))
            Next
        Next
    End Sub

    Public Sub SaveScratchpad()
        ' Replaces any earlier scratchpad with eight row strings such as
        ' "-1,-1,-1,-1,-1,-1,-1,-1", matching the layout LoadScratchpad parses, then saves
        ' settings so they persist.
        My.Settings.cfgScratchPad.Clear()
        Dim sTemp As String = ""
        For y As Integer = 0 To 7
            sTemp = ""
            For x As Integer = 0 To 7
                sTemp &= m_byCharCodes(x, y).ToString
                If x <> 7 Then sTemp &= ","
            Next
            My.Settings.cfgScratchPad.Add(sTemp)
        Next
        My.Settings.Save()
    End Sub
End Class
