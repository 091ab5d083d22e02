' Stands in for CustomScrollBar.ScrollBarEx, the vertical scroll bar of frmDebugger's listing.
' Written for this project because the library can't be had here. A painted bar: arrows at both
' ends, the track and the thumb, edged with BorderColor. Pressing a part sets its public flag
' (topArrowClicked, topBarClicked, thumbClicked, bottomBarClicked, bottomArrowClicked), moves Value
' and raises Scroll; holding an arrow or the track repeats. The thumb and the track reach Maximum
' itself, which the debugger takes as the end of memory.
Namespace CustomScrollBar

    Public Class ScrollBarEx
        Inherits Control

        Public topArrowClicked As Boolean
        Public topBarClicked As Boolean
        Public thumbClicked As Boolean
        Public bottomBarClicked As Boolean
        Public bottomArrowClicked As Boolean

        Public Event Scroll As ScrollEventHandler

        Private Const MINIMUM As Integer = 0
        Private Const SMALL_CHANGE As Integer = 1
        Private Const LARGE_CHANGE As Integer = 10
        Private Const THUMB_HEIGHT As Integer = 16

        ' The debugger sets no Maximum of its own and scrolls over the 64K address space.
        Private m_nMaximum As Integer = 65535
        Private m_nValue As Integer
        Private m_clrBorder As Color = SystemColors.ControlDark
        ' Thumb drag: the mouse's distance from the thumb's top when it was pressed.
        Private m_nDragOffset As Integer
        Private ReadOnly m_tmrRepeat As New Timer

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.Selectable, False)
            AddHandler m_tmrRepeat.Tick, AddressOf Repeat_Tick
        End Sub

        ''' <summary>
        ''' Kept between 0 and Maximum.
        ''' </summary>
        Public Property Value As Integer
            Get
                Return m_nValue
            End Get
            Set(ByVal value As Integer)
                m_nValue = Math.Max(MINIMUM, Math.Min(m_nMaximum, value))
                Invalidate()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return m_nMaximum
            End Get
            Set(ByVal value As Integer)
                m_nMaximum = value
                If m_nValue > m_nMaximum Then m_nValue = m_nMaximum
                Invalidate()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return m_clrBorder
            End Get
            Set(ByVal value As Color)
                m_clrBorder = value
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property ArrowHeight As Integer
            Get
                Return Math.Min(Width, Height \ 3)
            End Get
        End Property

        Private ReadOnly Property TrackHeight As Integer
            Get
                Return Math.Max(0, Height - 2 * ArrowHeight - THUMB_HEIGHT)
            End Get
        End Property

        Private ReadOnly Property ThumbTop As Integer
            Get
                If m_nMaximum <= MINIMUM Then Return ArrowHeight
                Return ArrowHeight + CInt(CLng(TrackHeight) * (m_nValue - MINIMUM) \ (m_nMaximum - MINIMUM))
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim nArrow As Integer = ArrowHeight
            g.Clear(SystemColors.ControlLight)

            Dim rTop As New Rectangle(0, 0, Width - 1, nArrow - 1)
            Dim rBottom As New Rectangle(0, Height - nArrow, Width - 1, nArrow - 1)
            Dim rThumb As New Rectangle(1, ThumbTop, Width - 3, THUMB_HEIGHT)
            g.FillRectangle(SystemBrushes.Control, rTop)
            g.FillRectangle(SystemBrushes.Control, rBottom)
            g.FillRectangle(If(thumbClicked, SystemBrushes.ControlDark, SystemBrushes.ControlDarkDark), rThumb)

            Dim nMid As Integer = Width \ 2
            Dim nSize As Integer = Math.Max(2, Math.Min(Width, nArrow) \ 4)
            g.FillPolygon(SystemBrushes.ControlText, New Point() {
                New Point(nMid - nSize, rTop.Bottom \ 2 + nSize \ 2), New Point(nMid + nSize, rTop.Bottom \ 2 + nSize \ 2), New Point(nMid, rTop.Bottom \ 2 - nSize \ 2 - 1)})
            Dim nBottomMid As Integer = rBottom.Top + rBottom.Height \ 2
            g.FillPolygon(SystemBrushes.ControlText, New Point() {
                New Point(nMid - nSize, nBottomMid - nSize \ 2), New Point(nMid + nSize, nBottomMid - nSize \ 2), New Point(nMid, nBottomMid + nSize \ 2 + 1)})

            Using pen As New Pen(m_clrBorder)
                g.DrawRectangle(pen, rTop)
                g.DrawRectangle(pen, rBottom)
                g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1)
            End Using
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return

            topArrowClicked = False
            topBarClicked = False
            thumbClicked = False
            bottomBarClicked = False
            bottomArrowClicked = False

            Dim nThumbTop As Integer = ThumbTop
            If e.Y < ArrowHeight Then
                topArrowClicked = True
            ElseIf e.Y >= Height - ArrowHeight Then
                bottomArrowClicked = True
            ElseIf e.Y < nThumbTop Then
                topBarClicked = True
            ElseIf e.Y >= nThumbTop + THUMB_HEIGHT Then
                bottomBarClicked = True
            Else
                thumbClicked = True
                m_nDragOffset = e.Y - nThumbTop
                Invalidate()
                Return
            End If

            StepOnce()
            m_tmrRepeat.Interval = 400
            m_tmrRepeat.Start()
        End Sub

        ''' <summary>
        ''' One step of the pressed arrow or track part.
        ''' </summary>
        Private Sub StepOnce()
            Dim nOld As Integer = m_nValue
            Dim nType As ScrollEventType
            If topArrowClicked Then
                nType = ScrollEventType.SmallDecrement
                Value = m_nValue - SMALL_CHANGE
            ElseIf topBarClicked Then
                nType = ScrollEventType.LargeDecrement
                Value = m_nValue - LARGE_CHANGE
            ElseIf bottomBarClicked Then
                nType = ScrollEventType.LargeIncrement
                Value = m_nValue + LARGE_CHANGE
            Else
                nType = ScrollEventType.SmallIncrement
                Value = m_nValue + SMALL_CHANGE
            End If
            RaiseEvent Scroll(Me, New ScrollEventArgs(nType, nOld, m_nValue, ScrollOrientation.VerticalScroll))
        End Sub

        Private Sub Repeat_Tick(ByVal sender As Object, ByVal e As EventArgs)
            m_tmrRepeat.Interval = 50
            ' The track repeats only until the thumb reaches the mouse.
            Dim nMouse As Integer = PointToClient(MousePosition).Y
            If topBarClicked AndAlso nMouse >= ThumbTop Then Return
            If bottomBarClicked AndAlso nMouse < ThumbTop + THUMB_HEIGHT Then Return
            StepOnce()
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not thumbClicked OrElse e.Button <> MouseButtons.Left OrElse TrackHeight = 0 Then Return
            Dim nOld As Integer = m_nValue
            Dim nPos As Integer = Math.Max(0, Math.Min(TrackHeight, e.Y - m_nDragOffset - ArrowHeight))
            Value = MINIMUM + CInt(CLng(nPos) * (m_nMaximum - MINIMUM) \ TrackHeight)
            If m_nValue <> nOld Then
                RaiseEvent Scroll(Me, New ScrollEventArgs(ScrollEventType.ThumbTrack, nOld, m_nValue, ScrollOrientation.VerticalScroll))
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_tmrRepeat.Stop()
            If thumbClicked Then
                RaiseEvent Scroll(Me, New ScrollEventArgs(ScrollEventType.ThumbPosition, m_nValue, m_nValue, ScrollOrientation.VerticalScroll))
            End If
            topArrowClicked = False
            topBarClicked = False
            thumbClicked = False
            bottomBarClicked = False
            bottomArrowClicked = False
            Invalidate()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_tmrRepeat.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
