' Stand-in for the numeric library's NMathFunctions: a small replacement written from the program's callers.
' Absolute value and base-10 logarithm (of a number or element by element), and the median.
Imports MathNet.Numerics.Statistics

Namespace CenterSpace.NMath.Core

    Public NotInheritable Class NMathFunctions

        Private Sub New()
        End Sub

        Public Shared Function Abs(ByVal x As Double) As Double
            Return Math.Abs(x)
        End Function

        Public Shared Function Abs(ByVal v As DoubleVector) As DoubleVector
            Return DoubleVector.Map(v, Function(x) Math.Abs(x))
        End Function

        Public Shared Function Log10(ByVal x As Double) As Double
            Return Math.Log10(x)
        End Function

        Public Shared Function Log10(ByVal v As DoubleVector) As DoubleVector
            Return DoubleVector.Map(v, Function(x) Math.Log10(x))
        End Function

        ' The middle value; with an even count, the mean of the two middle values.
        Public Shared Function Median(ByVal values As Double()) As Double
            Return Statistics.Median(values)
        End Function

        Public Shared Function Median(ByVal v As DoubleVector) As Double
            Return Statistics.Median(v.ToArray())
        End Function

    End Class

End Namespace
