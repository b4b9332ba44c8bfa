Imports System.Drawing.Drawing2D

Public Class RoundedTextBox
    Inherits PatientCard
    ''' <summary>
    ''' The inner TextBox holds and edits the text. This control only draws the rounded border
    ''' around it.
    ''' </summary>
    Private WithEvents txtBox As New TextBox
    Private _borderColor As Color = Color.Gray
    Private _borderRadius As Integer = 15
    Private _borderSize As Integer = 2

    Public Sub New()
        Me.Size = New Size(200, 35)
        txtBox.BorderStyle = BorderStyle.None
        ' The box sits 10 pixels in from the left and 7 down. Its width is taken once from the
        ' 200-pixel size, giving 180 and a 10-pixel margin on each side.
        txtBox.Location = New Point(10, 7)
        txtBox.Width = Me.Width - 20
        txtBox.Font = Me.Font
        Me.Controls.Add(txtBox)
    End Sub

    Public Property BorderColor As Color
        Get
            Return _borderColor
        End Get
        Set(value As Color)
            _borderColor = value
            Invalidate()
        End Set
    End Property

    Public Property BorderRadius As Integer
        Get
            Return _borderRadius
        End Get
        Set(value As Integer)
            ' Negative radii clamp to 0, which GetRoundedPath draws as a square-cornered
            ' rectangle.
            _borderRadius = Math.Max(0, value)
            Invalidate()
        End Set
    End Property

    Public Property BorderSize As Integer
        Get
            Return _borderSize
        End Get
        Set(value As Integer)
            ' Sizes below 1 are raised to 1, so the border pen always has some width.
            _borderSize = Math.Max(1, value)
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)

        ' Width - 1 and Height - 1 keep the right and bottom edges of the path on pixels inside
        ' the control.
        Dim rect As Rectangle = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        Using path As GraphicsPath = GetRoundedPath(rect, _borderRadius)

            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Using pen As New Pen(_borderColor, _borderSize)
                e.Graphics.DrawPath(pen, path)
            End Using
        End Using
    End Sub

    Private Function GetRoundedPath(rect As Rectangle, radius As Integer) As GraphicsPath
        Dim path As New GraphicsPath()
        ' Here radius is a true radius and the arc box is twice it. BorderRadius 15 gives 30 by 30
        ' corner boxes, and at the default 35-pixel height the bottom arcs start at y = 34 - 30 =
        ' 4.
        Dim diameter As Integer = radius * 2

        If diameter <= 0 Then
            path.AddRectangle(rect)
            Return path
        End If

        path.StartFigure()
        path.AddArc(rect.X, rect.Y, diameter, diameter, 180, 90)
        path.AddArc(rect.Right - diameter, rect.Y, diameter, diameter, 270, 90)
        path.AddArc(rect.Right - diameter, rect.Bottom - diameter, diameter, diameter, 0, 90)
        path.AddArc(rect.X, rect.Bottom - diameter, diameter, diameter, 90, 90)
        path.CloseFigure()

        Return path
    End Function
End Class
