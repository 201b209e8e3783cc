' Stand-in for the widget library's shared types (shape kinds, bevel, slider orientation and
' element positions): a small replacement written from the program's callers.
Imports System.Drawing
Imports System.Windows.Forms

Namespace NineRays.Win.Widgets

    ''' <summary>Shapes a ShapeLed is drawn as.</summary>
    Public Enum ShapeKinds
        Circle
        Square
        ArrowRight
        ArrowLeft
        Arrow_Right
        Arrow_Left
        Arrow_Up
        Arrow_Down
        RightArrowHead
        LeftArrowHead
        UpArrowHead
        DownArrowHead
        DiagonallyUp
        DiagonallyDown
        CircleRight
        CircleLeft
        Letter_A
    End Enum

    ''' <summary>Border drawn around a widget.</summary>
    Public Enum BevelStyle
        None
        StandardKeyKap
        Gray
        Raised
        Overridden
    End Enum

    Public Enum Orientation
        Horizontal
        Vertical
    End Enum

    ''' <summary>Where a slider's ticks and labels go.</summary>
    Public Enum SliderElementsPosition
        [Default]
        Left
    End Enum

    Friend Module Painting
        ''' <summary>
        ''' Asks for the widget's repaint on its own thread: the program sets the widgets from its worker
        ''' threads too, and Mono's WinForms does not bear a repaint asked from another thread.
        ''' </summary>
        Friend Sub Repaint(ByVal widget As Control)
            If widget.InvokeRequired Then widget.BeginInvoke(New MethodInvoker(AddressOf widget.Invalidate)) Else widget.Invalidate()
        End Sub
    End Module

    ''' <summary>A widget's border settings; changing them repaints the widget.</summary>
    Public Class Bevel
        Private ReadOnly owner As Control
        Private styleValue As BevelStyle = BevelStyle.None

        Friend Sub New(ByVal owner As Control)
            Me.owner = owner
        End Sub

        Public Property Style() As BevelStyle
            Get
                Return styleValue
            End Get
            Set(ByVal value As BevelStyle)
                styleValue = value
                Repaint(owner)
            End Set
        End Property

        ''' <summary>Draws the border inside bounds and returns the area left inside it.</summary>
        Friend Function Paint(ByVal g As Graphics, ByVal bounds As Rectangle) As Rectangle
            Select Case styleValue
                Case BevelStyle.Raised, BevelStyle.StandardKeyKap
                    ControlPaint.DrawBorder3D(g, bounds, Border3DStyle.Raised)
                    bounds.Inflate(-2, -2)
                Case BevelStyle.Gray
                    g.DrawRectangle(Pens.Gray, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1)
                    bounds.Inflate(-1, -1)
            End Select
            Return bounds
        End Function
    End Class

End Namespace
