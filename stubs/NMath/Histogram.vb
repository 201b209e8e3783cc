' Stand-in for the numeric library's Histogram and Interval: a small replacement written from the program's callers.
' Sorts the data into numBins equal-width bins spanning its smallest to largest value.
Imports CenterSpace.NMath.Core

Namespace CenterSpace.NMath.Core

    ' The range one histogram bin covers.
    Public Class Interval

        Private ReadOnly lower As Double
        Private ReadOnly upper As Double

        Public Sub New(ByVal min As Double, ByVal max As Double)
            lower = min
            upper = max
        End Sub

        Public ReadOnly Property Min As Double
            Get
                Return lower
            End Get
        End Property

        Public ReadOnly Property Max As Double
            Get
                Return upper
            End Get
        End Property

    End Class

End Namespace

Namespace CenterSpace.NMath.Stats

    Public Class Histogram

        Private ReadOnly binRanges As Interval()
        Private ReadOnly binCounts As Integer()

        Public Sub New(ByVal numBins As Integer, ByVal data As DoubleVector)
            Dim h As New MathNet.Numerics.Statistics.Histogram(data.ToArray(), numBins)
            binRanges = New Interval(h.BucketCount - 1) {}
            binCounts = New Integer(h.BucketCount - 1) {}
            For i As Integer = 0 To h.BucketCount - 1
                binRanges(i) = New Interval(h(i).LowerBound, h(i).UpperBound)
                binCounts(i) = CInt(h(i).Count)
            Next
        End Sub

        Public ReadOnly Property NumBins As Integer
            Get
                Return binCounts.Length
            End Get
        End Property

        Public ReadOnly Property Bins As Interval()
            Get
                Return binRanges
            End Get
        End Property

        Public ReadOnly Property Counts As Integer()
            Get
                Return binCounts
            End Get
        End Property

    End Class

End Namespace
