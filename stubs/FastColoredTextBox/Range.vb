' Stand-in written for this project for the outside FastColoredTextBox editor control, which is
' not served here. It holds only the members that CBMPrgGen calls, written from those callers.

Imports System.Text
Imports System.Text.RegularExpressions

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' A place in the text: character index and line index, both from 0.
    ''' </summary>
    Public Structure Place
        Public iChar As Integer
        Public iLine As Integer

        Public Shared ReadOnly Empty As Place = New Place(0, 0)

        Public Sub New(ByVal iChar As Integer, ByVal iLine As Integer)
            Me.iChar = iChar
            Me.iLine = iLine
        End Sub

        Friend Shared Function Compare(ByVal pA As Place, ByVal pB As Place) As Integer
            If pA.iLine <> pB.iLine Then Return pA.iLine.CompareTo(pB.iLine)
            Return pA.iChar.CompareTo(pB.iChar)
        End Function
    End Structure

    ''' <summary>
    ''' One line of the editor: its text and, for each character, the bits of the styles it holds.
    ''' </summary>
    Public Class Line
        Friend m_szText As String
        Friend m_lStyles As List(Of Integer)
        Friend m_szFoldStart As String
        Friend m_szFoldEnd As String
        Friend m_bBookmark As Boolean
        Friend m_bCollapsed As Boolean
        Friend m_bHidden As Boolean

        Friend Sub New(ByVal szText As String)
            m_szText = szText
            m_lStyles = New List(Of Integer)(New Integer(szText.Length - 1) {})
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return m_szText
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_szText.Length
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A stretch of the editor's text from Start to End. The editor's Selection is one: its Start
    ''' is the caret and its End the other end of the selection.
    ''' </summary>
    Public Class Range
        Private ReadOnly m_oTB As FastColoredTextBox
        Private m_pStart As Place
        Private m_pEnd As Place

        Public Sub New(ByVal tb As FastColoredTextBox)
            m_oTB = tb
        End Sub

        Public Sub New(ByVal tb As FastColoredTextBox, ByVal iStartChar As Integer, ByVal iStartLine As Integer, ByVal iEndChar As Integer, ByVal iEndLine As Integer)
            m_oTB = tb
            m_pStart = New Place(iStartChar, iStartLine)
            m_pEnd = New Place(iEndChar, iEndLine)
        End Sub

        ''' <summary>
        ''' Setting Start moves both ends there, so the range is empty at that place (for the
        ''' Selection: the caret moves there and nothing stays selected).
        ''' </summary>
        Public Property Start As Place
            Get
                Return m_pStart
            End Get
            Set(value As Place)
                SetPlaces(value, value)
            End Set
        End Property

        Public ReadOnly Property [End] As Place
            Get
                Return m_pEnd
            End Get
        End Property

        ''' <summary>The text of the range, its lines joined by CR LF.</summary>
        Public ReadOnly Property Text As String
            Get
                Return JoinLines(vbCrLf, Nothing)
            End Get
        End Property

        Public Sub SelectAll()
            SetPlaces(m_oTB.EndPlace, Place.Empty)
        End Sub

        Public Sub SetStyle(ByVal oStyle As Style)
            m_oTB.ChangeStyleBits(FromPlace, ToPlace, m_oTB.StyleBit(oStyle), True)
            m_oTB.Invalidate()
        End Sub

        Public Sub SetStyle(ByVal oStyle As Style, ByVal szRegexPattern As String)
            SetStyle(oStyle, szRegexPattern, RegexOptions.None)
        End Sub

        ''' <summary>
        ''' Puts the style on every match of the pattern in the range. The range's lines are
        ''' searched as one text joined by LF, so Multiline makes ^ and $ work per line.
        ''' </summary>
        Public Sub SetStyle(ByVal oStyle As Style, ByVal szRegexPattern As String, ByVal eOptions As RegexOptions)
            Dim nBit As Integer = m_oTB.StyleBit(oStyle)
            If nBit = 0 Then Return
            Dim anOffsets As New List(Of Integer)
            Dim szText As String = JoinLines(vbLf, anOffsets)
            For Each oMatch As Match In Regex.Matches(szText, szRegexPattern, eOptions)
                m_oTB.ChangeStyleBits(PlaceAt(oMatch.Index, anOffsets), PlaceAt(oMatch.Index + oMatch.Length, anOffsets), nBit, True)
            Next
            m_oTB.Invalidate()
        End Sub

        Public Sub ClearStyle(ByVal ParamArray aoStyles() As Style)
            Dim nMask As Integer = 0
            For Each oStyle As Style In aoStyles
                nMask = nMask Or m_oTB.StyleBit(oStyle)
            Next
            m_oTB.ChangeStyleBits(FromPlace, ToPlace, nMask, False)
            m_oTB.Invalidate()
        End Sub

        ''' <summary>
        ''' Marks each line of the range on which a pattern matches as the start or the end of a
        ''' foldable block. Both keep the start pattern as their marker, which pairs them.
        ''' </summary>
        Public Sub SetFoldingMarkers(ByVal szStartFoldingPattern As String, ByVal szFinishFoldingPattern As String)
            For i As Integer = FromPlace.iLine To ToPlace.iLine
                Dim oLine As Line = m_oTB(i)
                If Regex.IsMatch(oLine.m_szText, szStartFoldingPattern) Then oLine.m_szFoldStart = szStartFoldingPattern
                If Regex.IsMatch(oLine.m_szText, szFinishFoldingPattern) Then oLine.m_szFoldEnd = szStartFoldingPattern
            Next
            m_oTB.Invalidate()
        End Sub

        Public Sub ClearFoldingMarkers()
            For i As Integer = FromPlace.iLine To ToPlace.iLine
                m_oTB(i).m_szFoldStart = Nothing
                m_oTB(i).m_szFoldEnd = Nothing
            Next
            m_oTB.Invalidate()
        End Sub

        Friend Sub SetPlaces(ByVal pStart As Place, ByVal pEnd As Place)
            If m_oTB.Selection Is Me Then
                pStart = m_oTB.ClampPlace(pStart)
                pEnd = m_oTB.ClampPlace(pEnd)
            End If
            m_pStart = pStart
            m_pEnd = pEnd
            If m_oTB.Selection Is Me Then m_oTB.OnSelectionMoved()
        End Sub

        Friend ReadOnly Property FromPlace As Place
            Get
                Return If(Place.Compare(m_pStart, m_pEnd) <= 0, m_pStart, m_pEnd)
            End Get
        End Property

        Friend ReadOnly Property ToPlace As Place
            Get
                Return If(Place.Compare(m_pStart, m_pEnd) <= 0, m_pEnd, m_pStart)
            End Get
        End Property

        Friend ReadOnly Property IsEmpty As Boolean
            Get
                Return Place.Compare(m_pStart, m_pEnd) = 0
            End Get
        End Property

        ' The text of the range with szBreak between its lines; anOffsets receives where each
        ' line's part starts in it.
        Private Function JoinLines(ByVal szBreak As String, ByVal anOffsets As List(Of Integer)) As String
            Dim pFrom As Place = FromPlace
            Dim pTo As Place = ToPlace
            Dim sb As New StringBuilder
            For i As Integer = pFrom.iLine To pTo.iLine
                Dim szLine As String = m_oTB(i).m_szText
                Dim nA As Integer = If(i = pFrom.iLine, pFrom.iChar, 0)
                Dim nB As Integer = If(i = pTo.iLine, pTo.iChar, szLine.Length)
                If i > pFrom.iLine Then sb.Append(szBreak)
                If anOffsets IsNot Nothing Then anOffsets.Add(sb.Length)
                If nB > nA Then sb.Append(szLine, nA, nB - nA)
            Next
            Return sb.ToString()
        End Function

        ' The place of an index into the text JoinLines gave.
        Private Function PlaceAt(ByVal nIndex As Integer, ByVal anOffsets As List(Of Integer)) As Place
            Dim k As Integer = anOffsets.BinarySearch(nIndex)
            If k < 0 Then k = (Not k) - 1
            Return New Place(nIndex - anOffsets(k) + If(k = 0, FromPlace.iChar, 0), FromPlace.iLine + k)
        End Function
    End Class

    Public Class TextChangedEventArgs
        Inherits EventArgs

        Private ReadOnly m_oRange As Range

        Public Sub New(ByVal oRange As Range)
            m_oRange = oRange
        End Sub

        ''' <summary>The whole lines that the change touched.</summary>
        Public ReadOnly Property ChangedRange As Range
            Get
                Return m_oRange
            End Get
        End Property
    End Class

    Public Class PaintLineEventArgs
        Inherits PaintEventArgs

        Private ReadOnly m_nLine As Integer
        Private ReadOnly m_rcLine As Rectangle

        Friend Sub New(ByVal nLine As Integer, ByVal rcLine As Rectangle, ByVal g As Graphics, ByVal rcClip As Rectangle)
            MyBase.New(g, rcClip)
            m_nLine = nLine
            m_rcLine = rcLine
        End Sub

        Public ReadOnly Property LineIndex As Integer
            Get
                Return m_nLine
            End Get
        End Property

        ''' <summary>Where the line is drawn, in the editor's client coordinates.</summary>
        Public ReadOnly Property LineRect As Rectangle
            Get
                Return m_rcLine
            End Get
        End Property
    End Class

End Namespace
