' Stand-in for the numeric library's StatsFunctions: a small replacement written from the program's callers.
' Largest and smallest value, mean and (sample, n - 1) standard deviation of a set of numbers.
Imports CenterSpace.NMath.Core
Imports MathNet.Numerics.Statistics

Namespace CenterSpace.NMath.Stats

    Public NotInheritable Class StatsFunctions

        Private Sub New()
        End Sub

        ' The largest value itself (not its index).
        Public Shared Function MaxValue(ByVal values As Double()) As Double
            Return ArrayStatistics.Maximum(values)
        End Function

        Public Shared Function MaxValue(ByVal v As DoubleVector) As Double
            Return MaxValue(v.ToArray())
        End Function

        ' The smallest value itself (not its index).
        Public Shared Function MinValue(ByVal values As Double()) As Double
            Return ArrayStatistics.Minimum(values)
        End Function

        Public Shared Function MinValue(ByVal v As DoubleVector) As Double
            Return MinValue(v.ToArray())
        End Function

        Public Shared Function Mean(ByVal values As Double()) As Double
            Return ArrayStatistics.Mean(values)
        End Function

        Public Shared Function Mean(ByVal v As DoubleVector) As Double
            Return Mean(v.ToArray())
        End Function

        ' Sample standard deviation (divides by n - 1).
        Public Shared Function StandardDeviation(ByVal values As Double()) As Double
            Return ArrayStatistics.StandardDeviation(values)
        End Function

        Public Shared Function StandardDeviation(ByVal v As DoubleVector) As Double
            Return StandardDeviation(v.ToArray())
        End Function

    End Class

End Namespace
