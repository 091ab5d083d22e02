''' <summary>
''' Orders cPrg objects ascending by m_nStartAddress; Compare1 implements IComparer(Of
''' cPrg).Compare, and Compare gives the same result when called directly.
''' </summary>
Public Class prgComparer
    Implements IComparer(Of cPrg)

    Public Function Compare(p1 As cPrg, p2 As cPrg) As Integer
        Return p1.m_nStartAddress.CompareTo(p2.m_nStartAddress)
    End Function

    Public Function Compare1(x As cPrg, y As cPrg) As Integer Implements IComparer(Of cPrg).Compare
        Return x.m_nStartAddress.CompareTo(y.m_nStartAddress)
    End Function
End Class
