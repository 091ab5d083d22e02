' Stands in for MathParserNet.Parser, the expression evaluator that the assembler's func/funcw
' directives and dlgFunction use with a variable x. Written for this project because the library
' can't be had here. It hands the work on to NCalc (package NCalcSync): built-in functions such as
' sin, cos, sqrt, abs and pow in any case, and ^ raises to a power as the function dialog's users
' write it (NCalc itself writes that **). A badly formed expression or an unknown name throws.
Namespace MathParserNet

    Public Class Parser

        Public Enum RoundingMethods
            ''' <summary>Math.Round: halves go to the even neighbour.</summary>
            Round
            ''' <summary>Halves go away from zero: 2.5 gives 3, -2.5 gives -3.</summary>
            RoundToNearesHalfInt0Away
        End Enum

        Private ReadOnly m_dicVariables As New Dictionary(Of String, Object)

        Public Sub AddVariable(ByVal szName As String, ByVal oValue As Object)
            m_dicVariables(szName) = oValue
        End Sub

        Public Sub RemoveVariable(ByVal szName As String)
            m_dicVariables.Remove(szName)
        End Sub

        Public Function SimplifyDouble(ByVal szExpression As String) As Double
            Dim expr As New NCalc.Expression(szExpression.Replace("^", "**"), NCalc.ExpressionOptions.IgnoreCaseAtBuiltInFunctions)
            For Each kv As KeyValuePair(Of String, Object) In m_dicVariables
                expr.Parameters(kv.Key) = kv.Value
            Next
            Return Convert.ToDouble(expr.Evaluate())
        End Function

        Public Function SimplifyInt(ByVal szExpression As String, ByVal nRounding As RoundingMethods) As Integer
            Dim dResult As Double = SimplifyDouble(szExpression)
            If nRounding = RoundingMethods.RoundToNearesHalfInt0Away Then
                Return CInt(Math.Round(dResult, MidpointRounding.AwayFromZero))
            End If
            Return CInt(Math.Round(dResult))
        End Function

    End Class

End Namespace
