Imports System.Drawing.Drawing2D

Public Class RoundedShadowPanel
    Inherits Panel

    ''' <summary>
    ''' The shadow color's own alpha of 100 is never drawn as is, because DrawShadow replaces it
    ''' ring by ring.
    ''' </summary>
    Private _borderRadius As Integer = 15
    Private _shadowSize As Integer = 5
    Private _shadowColor As Color = Color.FromArgb(100, 0, 0, 0)
    Private _borderColor As Color = Color.LightGray
    Private _borderWidth As Integer = 1

    ''' <summary>
    ''' Every setter below calls Invalidate, so the panel repaints with the new value at once.
    ''' </summary>
    Public Property BorderRadius As Integer
        Get
            Return _borderRadius
        End Get
        Set(value As Integer)
            _borderRadius = value
            Invalidate()
        End Set
    End Property

    Public Property ShadowSize As Integer
        Get
            Return _shadowSize
        End Get
        Set(value As Integer)
            _shadowSize = value
            Invalidate()
        End Set
    End Property

    Public Property ShadowColor As Color
        Get
            Return _shadowColor
        End Get
        Set(value As Color)
            _shadowColor = value
            Invalidate()
        End Set
    End Property

    Public Property BorderColor As Color
        Get
            Return _borderColor
        End Get
        Set(value As Color)
            _borderColor = value
            Invalidate()
        End Set
    End Property

    Public Property BorderWidth As Integer
        Get
            Return _borderWidth
        End Get
        Set(value As Integer)
            _borderWidth = value
            Invalidate()
        End Set
    End Property

    Public Sub New()
        ' Double buffering paints the stacked shadow rings, fill and border off-screen before
        ' showing them, so the layers don't flicker one by one.
        DoubleBuffered = True
        BackColor = Color.White
        ForeColor = Color.Black
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The body is inset by ShadowSize on each side to leave room for the shadow. A 200 by 100
        ' panel with ShadowSize 5 gets a body at (5,5) sized 190 by 90.
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' Zone intérieure (panel réel) réduite de la taille de l'ombre
        Dim innerRect As Rectangle = New Rectangle(
            ShadowSize,
            ShadowSize,
            Width - 2 * ShadowSize,
            Height - 2 * ShadowSize
        )

        ' Dessine l'ombre
        DrawShadow(e.Graphics, innerRect)

        ' Panel à l'intérieur
        Using path = GetRoundedRectPath(innerRect, BorderRadius)
            ' The shadow is drawn first and the body is filled over it, so only the rings outside
            ' innerRect stay visible.
            Using brush As New SolidBrush(BackColor)
                e.Graphics.FillPath(brush, path)
            End Using

            ' Bordure
            If BorderWidth > 0 Then
                ' The border follows the same path as the fill. A BorderWidth of 0 or less skips
                ' it.
                Using pen As New Pen(BorderColor, BorderWidth)
                    e.Graphics.DrawPath(pen, path)
                End Using
            End If
        End Using
    End Sub

    Private Sub DrawShadow(g As Graphics, innerRect As Rectangle)
        ' Rings go from the widest, grown by ShadowSize, down to the one grown by 1. A ShadowSize
        ' of 0 or less runs no ring, so the division by ShadowSize below never sees zero.
        For i As Integer = ShadowSize To 1 Step -1
            ' Alpha falls by 80 \ ShadowSize per step inward. With ShadowSize 5, rings i = 5, 4,
            ' 3, 2, 1 get 80, 64, 48, 32 and 16. Above 80 the integer step is 0, so every ring
            ' gets 80.
            Dim alpha As Integer = 80 - (ShadowSize - i) * (80 \ ShadowSize)
            If alpha < 0 Then alpha = 0

            ' FromArgb(alpha, ShadowColor) keeps the RGB of ShadowColor but uses the computed
            ' alpha.
            Using shadowBrush As New SolidBrush(Color.FromArgb(alpha, ShadowColor))

                ' Toujours calquer la forme intérieure exacte pour l'ombre
                Dim baseRect As New Rectangle(
                    ShadowSize - i,
                    ShadowSize - i,
                    innerRect.Width + 2 * i,
                    innerRect.Height + 2 * i
                )

                ' Each ring is the body grown by i on every side with radius BorderRadius + i, so
                ' the ring corners stay concentric with the body's.
                Using shadowPath = GetRoundedRectPath(baseRect, BorderRadius + i)
                    g.FillPath(shadowBrush, shadowPath)
                End Using
            End Using
        Next
    End Sub

    Private Function GetRoundedRectPath(rect As Rectangle, radius As Integer) As GraphicsPath
        Dim path As New GraphicsPath()

        ' The radius is capped at half of the narrower side, so 60 on a 190 by 90 rect becomes 45.
        If radius > rect.Width \ 2 Then radius = rect.Width \ 2
        If radius > rect.Height \ 2 Then radius = rect.Height \ 2

        ' A zero or negative radius falls back to a plain rectangle.
        If radius <= 0 Then
            path.AddRectangle(rect)
            Return path
        End If

        ' Each arc sits in a radius by radius box, so the corner curve spans radius / 2 pixels.
        ' CloseAllFigures then joins the arc ends with straight edges.
        path.AddArc(rect.X, rect.Y, radius, radius, 180, 90) ' haut gauche
        path.AddArc(rect.X + rect.Width - radius, rect.Y, radius, radius, 270, 90) ' haut droit
        path.AddArc(rect.X + rect.Width - radius, rect.Y + rect.Height - radius, radius, radius, 0, 90) ' bas droit
        path.AddArc(rect.X, rect.Y + rect.Height - radius, radius, radius, 90, 90) ' bas gauche

        path.CloseAllFigures()
        Return path
    End Function

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' The body, ring and border geometry all come from Width and Height, so a resize must
        ' repaint.
        Invalidate()
    End Sub

End Class
