' Groups tiles in a Collection alongside a tile count and per-tile width and height.
Option Strict On

Public Class cTileSet
    Public m_nTiles As Integer
    Public m_oTiles As New Collection
    Public m_nTileSizeX As Integer
    Public m_nTileSizeY As Integer

    Public Sub New(ByVal nTileSizeX As Integer, ByVal nTileSizeY As Integer)
    End Sub

End Class
