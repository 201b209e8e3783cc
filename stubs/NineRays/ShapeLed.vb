' Stand-in for the widget library's ShapeLed: an LED-like indicator or button drawn as a circle,
' square, arrow, arrowhead or letter, filled in ActiveLedColor when Checked and InactiveLedColor
' when not. A small replacement written from the program's callers; Click comes from Control.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace NineRays.Win.Widgets

    Public Class ShapeLed
        Inherits Control

        Private checkedValue As Boolean
        Private activeColor As Color = Color.Lime
        Private inactiveColor As Color = Color.DarkGreen
        Private shapeValue As ShapeKinds = ShapeKinds.Circle
        Private ReadOnly bevelValue As Bevel

        ' Shapes drawn pointing right in a square from -1 to 1; other directions are rotations.
        Private Shared ReadOnly ArrowPoints As PointF() = {New PointF(-1, -0.3F), New PointF(0.1F, -0.3F),
            New PointF(0.1F, -0.8F), New PointF(1, 0), New PointF(0.1F, 0.8F), New PointF(0.1F, 0.3F),
            New PointF(-1, 0.3F)}
        Private Shared ReadOnly HeadPoints As PointF() = {New PointF(-1, -1), New PointF(1, 0), New PointF(-1, 1)}

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw, True)
            bevelValue = New Bevel(Me)
        End Sub

        Public Property Checked() As Boolean
            Get
                Return checkedValue
            End Get
            Set(ByVal value As Boolean)
                checkedValue = value
                Repaint(Me)
            End Set
        End Property

        Public Property ActiveLedColor() As Color
            Get
                Return activeColor
            End Get
            Set(ByVal value As Color)
                activeColor = value
                Repaint(Me)
            End Set
        End Property

        Public Property InactiveLedColor() As Color
            Get
                Return inactiveColor
            End Get
            Set(ByVal value As Color)
                inactiveColor = value
                Repaint(Me)
            End Set
        End Property

        Public Property Shape() As ShapeKinds
            Get
                Return shapeValue
            End Get
            Set(ByVal value As ShapeKinds)
                shapeValue = value
                Repaint(Me)
            End Set
        End Property

        Public ReadOnly Property Bevel() As Bevel
            Get
                Return bevelValue
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim r As Rectangle = bevelValue.Paint(g, ClientRectangle)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim ledColor As Color = If(checkedValue, activeColor, inactiveColor)
            Using brush As New SolidBrush(ledColor)
                Select Case shapeValue
                    Case ShapeKinds.Circle
                        g.FillEllipse(brush, r)
                    Case ShapeKinds.Square
                        g.FillRectangle(brush, r)
                    Case ShapeKinds.ArrowRight, ShapeKinds.Arrow_Right
                        g.FillPolygon(brush, Place(ArrowPoints, 0, 1, r))
                    Case ShapeKinds.ArrowLeft, ShapeKinds.Arrow_Left
                        g.FillPolygon(brush, Place(ArrowPoints, 180, 1, r))
                    Case ShapeKinds.Arrow_Up
                        g.FillPolygon(brush, Place(ArrowPoints, -90, 1, r))
                    Case ShapeKinds.Arrow_Down
                        g.FillPolygon(brush, Place(ArrowPoints, 90, 1, r))
                    Case ShapeKinds.DiagonallyUp
                        g.FillPolygon(brush, Place(ArrowPoints, -45, 0.7F, r))
                    Case ShapeKinds.DiagonallyDown
                        g.FillPolygon(brush, Place(ArrowPoints, 45, 0.7F, r))
                    Case ShapeKinds.RightArrowHead
                        g.FillPolygon(brush, Place(HeadPoints, 0, 1, r))
                    Case ShapeKinds.LeftArrowHead
                        g.FillPolygon(brush, Place(HeadPoints, 180, 1, r))
                    Case ShapeKinds.UpArrowHead
                        g.FillPolygon(brush, Place(HeadPoints, -90, 1, r))
                    Case ShapeKinds.DownArrowHead
                        g.FillPolygon(brush, Place(HeadPoints, 90, 1, r))
                    Case ShapeKinds.CircleRight, ShapeKinds.CircleLeft
                        ' A round button with an arrowhead in a colour that stands out from the fill.
                        Dim side As Integer = Math.Min(r.Width, r.Height)
                        Dim circle As New Rectangle(r.X + (r.Width - side) \ 2, r.Y + (r.Height - side) \ 2, side, side)
                        g.FillEllipse(brush, circle)
                        circle.Inflate(-side \ 4, -side \ 4)
                        Dim mark As Brush = If(ledColor.GetBrightness() < 0.5F, Brushes.White, Brushes.Black)
                        Dim angle As Single = If(shapeValue = ShapeKinds.CircleRight, 0, 180)
                        g.FillPolygon(mark, Place(HeadPoints, angle, 1, circle))
                    Case ShapeKinds.Letter_A
                        Using format As New StringFormat()
                            format.Alignment = StringAlignment.Center
                            format.LineAlignment = StringAlignment.Center
                            Using letterFont As New Font(Font.FontFamily, Math.Max(1.0F, r.Height * 0.8F), FontStyle.Bold, GraphicsUnit.Pixel)
                                g.DrawString("A", letterFont, brush, New RectangleF(r.X, r.Y, r.Width, r.Height), format)
                            End Using
                        End Using
                End Select
            End Using
        End Sub

        ''' <summary>Turns unit-square points by angle degrees, shrinks them by scale and fits them into r.</summary>
        Private Shared Function Place(ByVal points As PointF(), ByVal angle As Single, ByVal scale As Single,
                                      ByVal r As Rectangle) As PointF()
            Dim radians As Double = angle * Math.PI / 180
            Dim cos As Double = Math.Cos(radians)
            Dim sin As Double = Math.Sin(radians)
            Dim result(points.Length - 1) As PointF
            For i As Integer = 0 To points.Length - 1
                Dim x As Double = (points(i).X * cos - points(i).Y * sin) * scale
                Dim y As Double = (points(i).X * sin + points(i).Y * cos) * scale
                result(i) = New PointF(CSng(r.X + (x + 1) * r.Width / 2), CSng(r.Y + (y + 1) * r.Height / 2))
            Next
            Return result
        End Function
    End Class

End Namespace
