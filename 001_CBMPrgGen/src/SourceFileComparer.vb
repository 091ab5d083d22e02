' Orders SourceFile objects by their FileName strings, using culture-sensitive String.CompareTo.
Imports System.Xml.Serialization
Imports System

Public Class SourceFileComparer
    Implements IComparer(Of SourceFile)

    Public Function Compare(ByVal p1 As SourceFile, ByVal p2 As SourceFile) As Integer

        Return p1.FileName.CompareTo(p2.FileName)

    End Function

    ''' <summary>
    ''' Only this method implements IComparer, so sorts given this comparer call it.
    ''' </summary>
    Overloads Function Compare1(ByVal x As SourceFile, ByVal y As SourceFile) As Integer Implements System.Collections.Generic.IComparer(Of SourceFile).Compare
        Return x.FileName.CompareTo(y.FileName)
    End Function
End Class 'SourceFileComparer
