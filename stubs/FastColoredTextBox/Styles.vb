' Stand-in written for this project for the outside FastColoredTextBox editor control, which is
' not served here. It holds only the members that CBMPrgGen calls, written from those callers.

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' A look that Range.SetStyle puts on characters. The editor draws the background of every
    ''' run of characters that holds the style, then the text in the first TextStyle they hold.
    ''' </summary>
    Public MustInherit Class Style
        Friend m_oBackBrush As Brush

        Friend Sub DrawBackground(ByVal g As Graphics, ByVal rcRun As Rectangle)
            If m_oBackBrush IsNot Nothing Then g.FillRectangle(m_oBackBrush, rcRun)
        End Sub
    End Class

    ''' <summary>
    ''' Colours the text (fore brush), its background and its font style. A brush left Nothing
    ''' keeps the editor's own colour.
    ''' </summary>
    Public Class TextStyle
        Inherits Style

        Friend m_oForeBrush As Brush
        Friend m_eFontStyle As FontStyle

        Public Sub New(ByVal oForeBrush As Brush, ByVal oBackgroundBrush As Brush, ByVal eFontStyle As FontStyle)
            m_oForeBrush = oForeBrush
            m_oBackBrush = oBackgroundBrush
            m_eFontStyle = eFontStyle
        End Sub
    End Class

    ''' <summary>
    ''' Marks characters with a background only, leaving the text colour to the other styles.
    ''' </summary>
    Public Class MarkerStyle
        Inherits Style

        Public Sub New(ByVal oBackgroundBrush As Brush)
            m_oBackBrush = oBackgroundBrush
        End Sub
    End Class

    ''' <summary>
    ''' The colours of the editor's own marks in the gutter: the box drawn beside a line that
    ''' holds a folding start marker.
    ''' </summary>
    <Serializable>
    Public Class ServiceColors
        Friend m_cMarkerFore As Color = Color.Silver
        Friend m_cMarkerBack As Color = Color.White
        Friend m_cMarkerBorder As Color = Color.Silver
    End Class

    ''' <summary>
    ''' How WordWrap breaks a line longer than PreferredLineWidth: after the last space that
    ''' fits, or at the width itself.
    ''' </summary>
    Public Enum WordWrapMode
        WordWrapPreferredWidth
        CharWrapPreferredWidth
    End Enum

End Namespace
