''' <summary>
''' Names a screen to export and its rows. When both the start and end rows differ from 99, the
''' inclusive range is listed and m_bAll is cleared; otherwise m_bAll stays True.
''' </summary>
Public Class cScreenExport
    Public m_nScreenNumber As Integer
    Public m_lRows As New List(Of Byte)
    Public m_bAll As Boolean = True
    Sub New(nScreenNo As Integer, Optional nStartRow As Integer = 99, Optional nEndRow As Integer = 99)
        If nStartRow <> 99 And nEndRow <> 99 Then
            For i = nStartRow To nEndRow
                m_lRows.Add(CByte(i))
            Next
            m_bAll = False
        End If
        m_nScreenNumber = nScreenNo
    End Sub
End Class
