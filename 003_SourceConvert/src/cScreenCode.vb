' Holds one screen code with its text, byte value, an optional bitmap and a flag for showing it in
' a grid; string comparisons here ignore case.
Option Compare Text

Public Class cScreenCode
    Public m_szScreenCode As String
    Public m_byCode As Byte
    Public m_bmImage As Bitmap
    Public m_bShowInGrid As Boolean

    Public Sub New(ByVal szCode As String, ByVal nCode As Byte, Optional ByVal bmBitmap As Bitmap = Nothing, Optional ByVal bShowInGrid As Boolean = True)
        m_szScreenCode = szCode
        m_byCode = nCode
        m_bShowInGrid = bShowInGrid
        If bmBitmap Is Nothing Then
            m_bmImage = Nothing
        Else
            m_bmImage = bmBitmap
        End If
    End Sub
End Class
