' Stand-in for the widget library's AdvancedSlider: an Integer slider (Value kept between Minimum
' and Maximum) drawn as a track with a thumb at Value's position, set by code or by the mouse,
' raising ValueChanged whenever Value changes. A small replacement written from the program's
' callers. Labels, LabelsPosition, TicksPosition and TicksLenght are kept as set but not drawn.
Imports System.Drawing
Imports System.Windows.Forms

Namespace NineRays.Win.Widgets

    Public Class AdvancedSlider
        Inherits Control

        Private valueField As Integer
        Private minimumField As Integer
        Private maximumField As Integer = 100
        Private orientationField As Orientation = Orientation.Horizontal
        Private barColor As Color = Color.Gainsboro
        Private thumbColor As Color = Color.White
        Private barIndentField As Integer = 15
        Private indicatorWidthField As Integer = 2
        Private sliderSizeField As New Size(30, 30)
        Private ReadOnly bevelValue As Bevel

        Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw, True)
            bevelValue = New Bevel(Me)
        End Sub

        Public Property Value() As Integer
            Get
                Return valueField
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(minimumField, Math.Min(maximumField, value))
                If value = valueField Then Return
                valueField = value
                Repaint(Me)
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Raising Minimum above Maximum raises Maximum with it; Value is pulled inside.</summary>
        Public Property Minimum() As Integer
            Get
                Return minimumField
            End Get
            Set(ByVal value As Integer)
                minimumField = value
                If maximumField < value Then maximumField = value
                Repaint(Me)
                Me.Value = valueField
            End Set
        End Property

        ''' <summary>Lowering Maximum below Minimum lowers Minimum with it; Value is pulled inside.</summary>
        Public Property Maximum() As Integer
            Get
                Return maximumField
            End Get
            Set(ByVal value As Integer)
                maximumField = value
                If minimumField > value Then minimumField = value
                Repaint(Me)
                Me.Value = valueField
            End Set
        End Property

        ''' <summary>Horizontal runs Minimum to Maximum left to right; Vertical runs them bottom to top.</summary>
        Public Property Orientation() As Orientation
            Get
                Return orientationField
            End Get
            Set(ByVal value As Orientation)
                orientationField = value
                Repaint(Me)
            End Set
        End Property

        ''' <summary>Colour of the track.</summary>
        Public Property ActiveBarColor() As Color
            Get
                Return barColor
            End Get
            Set(ByVal value As Color)
                barColor = value
                Repaint(Me)
            End Set
        End Property

        ''' <summary>Colour of the thumb.</summary>
        Public Property InactiveLedColor() As Color
            Get
                Return thumbColor
            End Get
            Set(ByVal value As Color)
                thumbColor = value
                Repaint(Me)
            End Set
        End Property

        ''' <summary>Distance in pixels from each end of the control to the ends of the thumb's travel.</summary>
        Public Property BarIndent() As Integer
            Get
                Return barIndentField
            End Get
            Set(ByVal value As Integer)
                barIndentField = value
                Repaint(Me)
            End Set
        End Property

        ''' <summary>Width of the line across the thumb that marks Value.</summary>
        Public Property IndicatorWidth() As Integer
            Get
                Return indicatorWidthField
            End Get
            Set(ByVal value As Integer)
                indicatorWidthField = value
                Repaint(Me)
            End Set
        End Property

        ''' <summary>Thumb size, Width along the track and Height across it (cut to the control).</summary>
        Public Property SliderSize() As Size
            Get
                Return sliderSizeField
            End Get
            Set(ByVal value As Size)
                sliderSizeField = value
                Repaint(Me)
            End Set
        End Property

        Public ReadOnly Property Bevel() As Bevel
            Get
                Return bevelValue
            End Get
        End Property

        Public Property Labels() As String()
        Public Property LabelsPosition() As SliderElementsPosition
        Public Property TicksPosition() As SliderElementsPosition
        Public Property TicksLenght() As Integer

        Private ReadOnly Property Vertical() As Boolean
            Get
                Return orientationField = Orientation.Vertical
            End Get
        End Property

        ''' <summary>Length of the control along the track.</summary>
        Private ReadOnly Property TrackLength() As Integer
            Get
                Return If(Vertical, ClientSize.Height, ClientSize.Width)
            End Get
        End Property

        ''' <summary>Pixel offset along the track of a value, counted from the Minimum end.</summary>
        Private Function OffsetOf(ByVal v As Integer) As Double
            Dim travel As Integer = Math.Max(0, TrackLength - 2 * barIndentField)
            If maximumField = minimumField Then Return barIndentField
            Return barIndentField + travel * CDbl(v - minimumField) / (maximumField - minimumField)
        End Function

        Private Sub SetValueFromMouse(ByVal location As Point)
            Dim offset As Integer = If(Vertical, ClientSize.Height - location.Y, location.X)
            Dim travel As Integer = TrackLength - 2 * barIndentField
            If travel <= 0 Then Return
            Dim fraction As Double = Math.Max(0.0, Math.Min(1.0, CDbl(offset - barIndentField) / travel))
            Me.Value = CInt(Math.Round(minimumField + fraction * (maximumField - minimumField)))
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left Then SetValueFromMouse(e.Location)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If e.Button = MouseButtons.Left Then SetValueFromMouse(e.Location)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            bevelValue.Paint(g, ClientRectangle)
            Dim across As Integer = If(Vertical, ClientSize.Width, ClientSize.Height)
            Dim length As Integer = TrackLength
            Dim barThickness As Integer = Math.Max(2, across \ 5)
            Dim thumbAlong As Integer = Math.Max(4, Math.Min(sliderSizeField.Width, length \ 4))
            Dim thumbAcross As Integer = Math.Min(sliderSizeField.Height, across)
            Dim centre As Integer = CInt(OffsetOf(valueField))

            ' Rectangles worked out along/across the track, then turned for a vertical slider.
            Dim bar As New Rectangle(barIndentField, (across - barThickness) \ 2, Math.Max(0, length - 2 * barIndentField), barThickness)
            Dim thumb As New Rectangle(centre - thumbAlong \ 2, (across - thumbAcross) \ 2, thumbAlong, thumbAcross)
            Dim mark As New Rectangle(centre - indicatorWidthField \ 2, thumb.Y, indicatorWidthField, thumbAcross)
            If Vertical Then
                bar = Turn(bar, length)
                thumb = Turn(thumb, length)
                mark = Turn(mark, length)
            End If

            Using barBrush As New SolidBrush(barColor), thumbBrush As New SolidBrush(thumbColor)
                g.FillRectangle(barBrush, bar)
                g.FillRectangle(thumbBrush, thumb)
            End Using
            g.DrawRectangle(Pens.DimGray, thumb.X, thumb.Y, thumb.Width - 1, thumb.Height - 1)
            If indicatorWidthField > 0 Then g.FillRectangle(Brushes.Black, mark)
        End Sub

        ''' <summary>Maps a rectangle given along/across the track onto a vertical control, Minimum at the bottom.</summary>
        Private Shared Function Turn(ByVal r As Rectangle, ByVal length As Integer) As Rectangle
            Return New Rectangle(r.Y, length - r.X - r.Width, r.Height, r.Width)
        End Function
    End Class

End Namespace
