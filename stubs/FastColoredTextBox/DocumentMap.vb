' Stand-in written for this project for the outside FastColoredTextBox editor control, which is
' not served here. It holds only the members that CBMPrgGen calls, written from those callers.

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' A small picture of the Target editor's text around the part in view, with a frame in
    ''' ForeColor round the lines the editor shows. A click or drag scrolls the editor there.
    ''' </summary>
    Public Class DocumentMap
        Inherits Control

        Private Const MAP_SCALE As Single = 0.3F
        Private m_oTarget As FastColoredTextBox

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Target As FastColoredTextBox
            Get
                Return m_oTarget
            End Get
            Set(value As FastColoredTextBox)
                If m_oTarget IsNot Nothing Then m_oTarget.m_lMaps.Remove(Me)
                m_oTarget = value
                If m_oTarget IsNot Nothing Then m_oTarget.m_lMaps.Add(Me)
                Invalidate()
            End Set
        End Property

        ' The first editor row the map shows: the editor's rows in view sit in the map's middle.
        Private Function FirstRow() As Integer
            Dim nMapRows As Integer = CInt(ClientSize.Height / (m_oTarget.CharHeight * MAP_SCALE))
            Return Math.Max(0, Math.Min(m_oTarget.FirstVisibleRow - (nMapRows - m_oTarget.VisibleRows) \ 2, m_oTarget.RowCount - nMapRows))
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_oTarget Is Nothing Then Return
            Dim nFirst As Integer = FirstRow()
            Dim nHeight As Integer = m_oTarget.CharHeight
            e.Graphics.ScaleTransform(MAP_SCALE, MAP_SCALE)
            Dim r As Integer = nFirst
            Do While r < m_oTarget.RowCount AndAlso (r - nFirst) * nHeight * MAP_SCALE < ClientSize.Height
                m_oTarget.DrawRowText(e.Graphics, r, 0, (r - nFirst) * nHeight)
                r += 1
            Loop
            Using oPen As New Pen(ForeColor, 1 / MAP_SCALE)
                e.Graphics.DrawRectangle(oPen, 0, (m_oTarget.FirstVisibleRow - nFirst) * nHeight, ClientSize.Width / MAP_SCALE - 2, m_oTarget.VisibleRows * nHeight)
            End Using
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left Then ScrollTarget(e.Y)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If e.Button = MouseButtons.Left Then ScrollTarget(e.Y)
        End Sub

        Private Sub ScrollTarget(ByVal nY As Integer)
            If m_oTarget Is Nothing Then Return
            Dim nRow As Integer = FirstRow() + CInt(nY / (m_oTarget.CharHeight * MAP_SCALE))
            m_oTarget.ScrollToRow(nRow - m_oTarget.VisibleRows \ 2)
        End Sub
    End Class

End Namespace
