' Stand-in for the chart library's chart control: a small replacement written from the program's callers.
' A Windows Forms control that keeps the view the code builds and paints it plainly: the graph area,
' axis titles, bars, series polylines and points, constant lines and cursors, scaled to their axes.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.SeriesXY
Imports Arction.LightningChartUltimate.Titles
Imports Arction.LightningChartUltimate.Views.ViewXY

Namespace Arction.LightningChartUltimate

    Public Class LightningChartUltimate
        Inherits Control

        Private updateDepth As Integer

        ''' <summary>Raised instead of throwing when painting fails and ThrowChartExceptions is False.</summary>
        Public Event ChartError(sender As Object, e As EventArgs)

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            ViewXY = New ViewXY(Me)
        End Sub

        Public ReadOnly Property ViewXY As ViewXY
        Public Property Title As New TitleStyle
        Public Property Background As New Fill With {.Color = Color.DimGray}
        Public Property MouseInteraction As Boolean = True
        Public Property ThrowChartExceptions As Boolean
        Public Property RaiseEventsAfterDraw As Boolean

        ''' <summary>Holds back repainting until the matching EndUpdate.</summary>
        Public Sub BeginUpdate()
            updateDepth += 1
        End Sub

        Public Sub EndUpdate()
            If updateDepth > 0 Then updateDepth -= 1
            Repaint()
        End Sub

        ''' <summary>
        ''' Asked on the chart's own thread: the program updates its charts from its worker threads
        ''' too, and Mono's WinForms does not bear a repaint asked from another thread.
        ''' </summary>
        Friend Sub Repaint()
            If updateDepth > 0 Then Return
            If InvokeRequired Then BeginInvoke(New MethodInvoker(AddressOf Invalidate)) Else Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Try
                PaintView(e.Graphics)
            Catch ex As Exception
                If ThrowChartExceptions Then Throw
                RaiseEvent ChartError(Me, EventArgs.Empty)
            End Try
        End Sub

        Private Sub PaintView(g As Graphics)
            g.Clear(Background.Color)
            Dim m As Padding = ViewXY.Margins
            Dim area As New Rectangle(m.Left, m.Top, Width - m.Left - m.Right, Height - m.Top - m.Bottom)
            If area.Width < 2 OrElse area.Height < 2 Then Return
            Using b As New SolidBrush(ViewXY.GraphBackground.Color)
                g.FillRectangle(b, area)
            End Using
            Using p As New Pen(ViewXY.XAxis.AxisColor)
                g.DrawRectangle(p, area)
            End Using
            PaintAxisTitles(g, area)

            g.SetClip(area)
            Dim x0 As Single = area.Left, x1 As Single = area.Right
            Dim xAxis As AxisX = ViewXY.XAxis
            For Each s As BarSeries In ViewXY.BarSeries
                If s.Visible AndAlso s.YAxis IsNot Nothing Then PaintBars(g, s, area)
            Next
            For Each s As PointLineSeries In ViewXY.PointLineSeries
                If s.Visible AndAlso s.YAxis IsNot Nothing Then PaintSeries(g, s, area)
            Next
            For Each c As ConstantLine In ViewXY.ConstantLines
                If Not c.Visible OrElse c.YAxis Is Nothing Then Continue For
                Dim y As Single = c.YAxis.ToPixel(c.Value, area.Bottom, area.Top)
                If Single.IsNaN(y) Then Continue For
                Using p As New Pen(c.LineStyle.Color, c.LineStyle.Width)
                    g.DrawLine(p, x0, y, x1, y)
                End Using
            Next
            For Each c As LineSeriesCursor In ViewXY.LineSeriesCursors
                If Not c.Visible Then Continue For
                Dim x As Single = xAxis.ToPixel(c.ValueAtXAxis, x0, x1)
                If Single.IsNaN(x) Then Continue For
                Using p As New Pen(c.Color, c.Width)
                    g.DrawLine(p, x, area.Top, x, area.Bottom)
                End Using
            Next
            g.ResetClip()
        End Sub

        ''' <summary>The X title under the graph area, and each visible Y axis' title turned upright to its left.</summary>
        Private Sub PaintAxisTitles(g As Graphics, area As Rectangle)
            Dim t As TitleStyle = ViewXY.XAxis.Title
            If t.Visible AndAlso t.Text <> "" Then
                Dim size As SizeF = g.MeasureString(t.Text, Font)
                Using b As New SolidBrush(t.Color)
                    g.DrawString(t.Text, Font, b, area.Left + (area.Width - size.Width) / 2, area.Bottom + t.DistanceToAxis - size.Height / 2)
                End Using
            End If
            Dim shift As Single = 0
            For Each a As AxisY In ViewXY.YAxes
                t = a.Title
                If Not a.Visible OrElse Not t.Visible OrElse t.Text = "" Then Continue For
                Dim size As SizeF = g.MeasureString(t.Text, Font)
                Dim state As GraphicsState = g.Save()
                g.TranslateTransform(area.Left - t.DistanceToAxis - shift, area.Top + area.Height / 2.0F)
                g.RotateTransform(-90)
                Using b As New SolidBrush(t.Color)
                    g.DrawString(t.Text, Font, b, -size.Width / 2, -size.Height / 2)
                End Using
                g.Restore(state)
                shift += size.Height
            Next
        End Sub

        ''' <summary>The series as polylines (broken at values that cannot be placed) and, if shown, its points as squares.</summary>
        Private Sub PaintSeries(g As Graphics, s As PointLineSeries, area As Rectangle)
            Dim xs As Double() = s.X, ys As Double() = s.Y
            Dim n As Integer = Math.Min(xs.Length, ys.Length)
            Dim run As New List(Of PointF)
            Using p As New Pen(s.LineStyle.Color, s.LineStyle.Width), b As New SolidBrush(s.PointStyle.Color1)
                For i As Integer = 0 To n
                    Dim x As Single = Single.NaN, y As Single = Single.NaN
                    If i < n Then
                        x = ViewXY.XAxis.ToPixel(xs(i), area.Left, area.Right)
                        y = s.YAxis.ToPixel(ys(i), area.Bottom, area.Top)
                    End If
                    If Single.IsNaN(x) OrElse Single.IsNaN(y) Then
                        If s.LineVisible AndAlso run.Count >= 2 Then g.DrawLines(p, run.ToArray())
                        run.Clear()
                        Continue For
                    End If
                    run.Add(New PointF(x, y))
                    If s.PointsVisible Then
                        Dim w As Integer = s.PointStyle.Width, h As Integer = s.PointStyle.Height
                        g.FillRectangle(b, x - w / 2.0F, y - h / 2.0F, w, h)
                    End If
                Next
            End Using
        End Sub

        ''' <summary>Each bar as a rectangle BarWidth pixels wide, from zero (or the axis end nearer zero) to its value.</summary>
        Private Sub PaintBars(g As Graphics, s As BarSeries, area As Rectangle)
            Dim a As AxisY = s.YAxis
            Dim baseValue As Double = Math.Max(Math.Min(a.Minimum, a.Maximum), Math.Min(0, Math.Max(a.Minimum, a.Maximum)))
            Dim y0 As Single = a.ToPixel(baseValue, area.Bottom, area.Top)
            If Single.IsNaN(y0) Then Return
            Using b As New SolidBrush(s.Fill.Color), p As New Pen(s.BorderColor)
                For Each bar As BarSeries.Bar In s.Bars
                    Dim x As Single = ViewXY.XAxis.ToPixel(bar.X, area.Left, area.Right)
                    Dim y As Single = a.ToPixel(bar.Y, area.Bottom, area.Top)
                    If Single.IsNaN(x) OrElse Single.IsNaN(y) Then Continue For
                    Dim r As New RectangleF(x - s.BarWidth / 2.0F, Math.Min(y, y0), s.BarWidth, Math.Abs(y - y0))
                    g.FillRectangle(b, r)
                    g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
                Next
            End Using
        End Sub
    End Class

    ''' <summary>A piece of a view (axis, series, marker line, cursor) that repaints its chart when it changes.</summary>
    Public MustInherit Class ChartPart
        Friend View As ViewXY

        Protected Sub Changed()
            If View IsNot Nothing Then View.Changed()
        End Sub
    End Class

    ''' <summary>A list of view parts; adding a part makes it belong to the list's view, and any change repaints.</summary>
    Public Class PartList(Of T As ChartPart)
        Inherits Collection(Of T)

        Private ReadOnly owner As ViewXY

        Friend Sub New(owner As ViewXY)
            Me.owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.View = owner
            MyBase.InsertItem(index, item)
            owner.Changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            item.View = owner
            MyBase.SetItem(index, item)
            owner.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            owner.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            owner.Changed()
        End Sub
    End Class

End Namespace
