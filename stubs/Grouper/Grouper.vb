' Stands in for CodeVendor.Controls.Grouper, the rounded, titled group box of frmStartPage. Written
' for this project because the library can't be had here. It draws from the properties that
' frmStartPage.Designer.vb sets: an optional shadow, a rounded body filled with a gradient and edged
' with the border, and the title (with its image) in a box of its own on the top edge.
Imports System.Drawing.Drawing2D

Namespace CodeVendor.Controls

    Public Class Grouper
        Inherits Panel

        ''' <summary>
        ''' The direction of the body's gradient from BackgroundColor to BackgroundGradientColor.
        ''' </summary>
        Public Enum GroupBoxGradientMode
            None
            Horizontal
            Vertical
            ForwardDiagonal
            BackwardDiagonal
        End Enum

        Private m_clrBackground As Color = Color.White
        Private m_clrBackgroundGradient As Color = Color.White
        Private m_nGradientMode As GroupBoxGradientMode = GroupBoxGradientMode.None
        Private m_clrBorder As Color = Color.Black
        Private m_fBorderThickness As Single = 1.0!
        Private m_clrGroupBox As Color = Color.White
        Private m_bPaintGroupBox As Boolean
        Private m_imgGroup As Image
        Private m_szGroupTitle As String = ""
        Private m_nRoundCorners As Integer
        Private m_clrShadow As Color = Color.DarkGray
        Private m_bShadowControl As Boolean
        Private m_nShadowThickness As Integer

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Property BackgroundColor As Color
            Get
                Return m_clrBackground
            End Get
            Set(ByVal value As Color)
                m_clrBackground = value
                Invalidate()
            End Set
        End Property

        Public Property BackgroundGradientColor As Color
            Get
                Return m_clrBackgroundGradient
            End Get
            Set(ByVal value As Color)
                m_clrBackgroundGradient = value
                Invalidate()
            End Set
        End Property

        Public Property BackgroundGradientMode As GroupBoxGradientMode
            Get
                Return m_nGradientMode
            End Get
            Set(ByVal value As GroupBoxGradientMode)
                m_nGradientMode = value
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

        Public Property BorderThickness As Single
            Get
                Return m_fBorderThickness
            End Get
            Set(ByVal value As Single)
                m_fBorderThickness = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The fill of the title box when PaintGroupBox is set.
        ''' </summary>
        Public Property CustomGroupBoxColor As Color
            Get
                Return m_clrGroupBox
            End Get
            Set(ByVal value As Color)
                m_clrGroupBox = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Fills the title box with CustomGroupBoxColor; otherwise it takes the body's BackgroundColor.
        ''' </summary>
        Public Property PaintGroupBox As Boolean
            Get
                Return m_bPaintGroupBox
            End Get
            Set(ByVal value As Boolean)
                m_bPaintGroupBox = value
                Invalidate()
            End Set
        End Property

        Public Property GroupImage As Image
            Get
                Return m_imgGroup
            End Get
            Set(ByVal value As Image)
                m_imgGroup = value
                Invalidate()
            End Set
        End Property

        Public Property GroupTitle As String
            Get
                Return m_szGroupTitle
            End Get
            Set(ByVal value As String)
                m_szGroupTitle = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The radius of the corners in pixels; 0 draws square corners.
        ''' </summary>
        Public Property RoundCorners As Integer
            Get
                Return m_nRoundCorners
            End Get
            Set(ByVal value As Integer)
                m_nRoundCorners = value
                Invalidate()
            End Set
        End Property

        Public Property ShadowColor As Color
            Get
                Return m_clrShadow
            End Get
            Set(ByVal value As Color)
                m_clrShadow = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Draws a shadow ShadowThickness pixels below and to the right of the box.
        ''' </summary>
        Public Property ShadowControl As Boolean
            Get
                Return m_bShadowControl
            End Get
            Set(ByVal value As Boolean)
                m_bShadowControl = value
                Invalidate()
            End Set
        End Property

        Public Property ShadowThickness As Integer
            Get
                Return m_nShadowThickness
            End Get
            Set(ByVal value As Integer)
                m_nShadowThickness = value
                Invalidate()
            End Set
        End Property

        Private Shared Function RoundRect(ByVal r As RectangleF, ByVal nRadius As Integer) As GraphicsPath
            Dim path As New GraphicsPath
            Dim d As Single = Math.Min(nRadius * 2, Math.Min(r.Width, r.Height))
            If d <= 0 Then
                path.AddRectangle(r)
                Return path
            End If
            path.AddArc(r.Left, r.Top, d, d, 180, 90)
            path.AddArc(r.Right - d, r.Top, d, d, 270, 90)
            path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
            path.AddArc(r.Left, r.Bottom - d, d, d, 90, 90)
            path.CloseFigure()
            Return path
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias

            Dim nShadow As Integer = If(m_bShadowControl, m_nShadowThickness, 0)
            Dim fInset As Single = m_fBorderThickness / 2
            Dim szTitle As SizeF = If(m_szGroupTitle = "", SizeF.Empty, g.MeasureString(m_szGroupTitle, Font))
            Dim nImage As Integer = If(m_imgGroup Is Nothing, 0, 16)
            Dim bTitleBox As Boolean = szTitle.Width > 0 OrElse nImage > 0
            Dim fTitleHeight As Single = If(bTitleBox, Math.Max(szTitle.Height, nImage) + 6, 0)

            ' The body starts half way down the title box, so that the box sits on its top edge.
            Dim rBody As New RectangleF(fInset, fInset + fTitleHeight / 2,
                                        Width - nShadow - m_fBorderThickness - 1, Height - nShadow - fTitleHeight / 2 - m_fBorderThickness - 1)
            If rBody.Width <= 0 OrElse rBody.Height <= 0 Then Return

            If nShadow > 0 Then
                Dim rShadow As RectangleF = rBody
                rShadow.Offset(nShadow, nShadow)
                Using pathShadow As GraphicsPath = RoundRect(rShadow, m_nRoundCorners), br As New SolidBrush(m_clrShadow)
                    g.FillPath(br, pathShadow)
                End Using
            End If

            Using pathBody As GraphicsPath = RoundRect(rBody, m_nRoundCorners), pen As New Pen(m_clrBorder, m_fBorderThickness)
                If m_nGradientMode = GroupBoxGradientMode.None Then
                    Using br As New SolidBrush(m_clrBackground)
                        g.FillPath(br, pathBody)
                    End Using
                Else
                    Using br As New LinearGradientBrush(rBody, m_clrBackground, m_clrBackgroundGradient, CType(m_nGradientMode - 1, LinearGradientMode))
                        g.FillPath(br, pathBody)
                    End Using
                End If
                g.DrawPath(pen, pathBody)

                If bTitleBox Then
                    Dim rTitle As New RectangleF(rBody.Left + 10, fInset, nImage + If(nImage > 0 AndAlso szTitle.Width > 0, 4, 0) + szTitle.Width + 12, fTitleHeight)
                    Using pathTitle As GraphicsPath = RoundRect(rTitle, m_nRoundCorners),
                          br As New SolidBrush(If(m_bPaintGroupBox, m_clrGroupBox, m_clrBackground)),
                          brText As New SolidBrush(ForeColor)
                        g.FillPath(br, pathTitle)
                        g.DrawPath(pen, pathTitle)
                        If nImage > 0 Then g.DrawImage(m_imgGroup, rTitle.Left + 6, rTitle.Top + (rTitle.Height - nImage) / 2, nImage, nImage)
                        g.DrawString(m_szGroupTitle, Font, brText, rTitle.Left + 6 + nImage + If(nImage > 0, 4, 0), rTitle.Top + (rTitle.Height - szTitle.Height) / 2)
                    End Using
                End If
            End Using
        End Sub

    End Class

End Namespace
