''' <summary>
''' Pairs a tile number with an x and y position, all set by the constructor and publicly writable.
''' </summary>
Public Class pTile
    Public m_xPos As Integer
    Public m_yPos As Integer
    Public m_nTile As Integer

    Public Sub New(xPos As Integer, yPos As Integer, nTile As Integer)
        m_xPos = xPos
        m_yPos = yPos
        m_nTile = nTile
    End Sub
End Class
