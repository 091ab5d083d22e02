''' <summary>
''' Parses unified-diff text into one PatchLines per "@@" hunk, in input order, exposed by
''' PlusDetails. The constructor drops CRs, splits on LF and skips lines outside hunks. From a
''' header such as "@@ -10,3 +12,4 @@" it takes new start 12 and count 4 for the PatchLines, and old
''' count 3, a missing count meaning 1. Body lines are stored as their first character (the action)
''' plus the remainder; "-" spends only the old count, "+" only the new, "\" neither, and anything
''' else both. A hunk ends at the text's end, at a line containing "@@", or once both counts are
''' used up, unless the line starts with "\".
''' </summary>
Public Class PatchDetails

    Private _CollectionOfPatchPlusDetails As New List(Of PatchLines)
    Public ReadOnly Property PlusDetails() As List(Of PatchLines)
        Get
            Return _CollectionOfPatchPlusDetails
        End Get
    End Property

    Public Sub New(PatchDetails As String) ' this is all files that are patched (could be just a single patch though)


        ' CRs are dropped as GitWorkingFile drops them, so the lines of a CRLF file compare equal.
        Dim mLines As String() = Replace(PatchDetails, vbCr, "").Split(vbLf)
        Dim x As Integer = 0
        Dim EndLoop As Boolean = False
        While x < mLines.Length
            If InStr(mLines(x), "@@") > 0 Then
                Dim TempPatchLines As PatchLines
                Dim b As Integer = InStr(mLines(x), "@@") + 2
                Dim c As Integer = InStrRev(mLines(x), "@@") - 3
                Dim s As String = Trim(Mid(mLines(x), b, c)).Split(" ")(1).Replace("+", "")
                Dim o As String = Trim(Mid(mLines(x), b, c)).Split(" ")(0)
                Dim OldCount As Integer = If(o.Contains(","), CInt(o.Split(",")(1)), 1)
                Dim NewCount As Integer = If(s.Contains(","), CInt(s.Split(",")(1)), 1)
                EndLoop = False
                If s.Contains(",") Then
                    TempPatchLines = New PatchLines(s.Split(",")(0), s.Split(",")(1), "+")
                Else
                    ' With no count, the block holds one line.
                    TempPatchLines = New PatchLines(s, s, "+")
                    EndLoop = False
                End If
                x = x + 1
                While EndLoop = False
                    If x >= mLines.Length OrElse (OldCount <= 0 AndAlso NewCount <= 0 AndAlso Left(mLines(x), 1) <> "\") OrElse InStr(mLines(x), "@@") > 0 Then
                        EndLoop = True
                    Else
                        Dim Action As String = Left(mLines(x), 1)
                        Dim Line As String = ""
                        If Len(mLines(x)) = 0 Then
                            Line = ""
                        Else
                            Line = Right(mLines(x), Len(mLines(x)) - 1)
                        End If
                        TempPatchLines.AddLine(Action, Line)
                        If Action <> "+" AndAlso Action <> "\" Then OldCount -= 1
                        If Action <> "-" AndAlso Action <> "\" Then NewCount -= 1
                        x = x + 1
                        If x >= mLines.Length Then
                            EndLoop = True
                        End If
                    End If
                End While
                _CollectionOfPatchPlusDetails.Add(TempPatchLines)
            Else
                x = x + 1
            End If
        End While
    End Sub

End Class
