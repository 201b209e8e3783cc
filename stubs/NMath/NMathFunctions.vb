' Stand-in for the numeric library's NMathFunctions: a small replacement written from the program's callers.
' Absolute value and base-10 logarithm (of a number or element by element), and the median.
' NMathFunctions is a namespace holding a module, so that NMathFunctions.Abs(x) works and a file that
' imports both NMathFunctions and System.Math still gets System.Math's Abs for a bare Abs(n): module
' members of an imported namespace are looked up after the members of an imported type, whereas two
' imported classes that both have Abs make every bare Abs ambiguous.
Imports MathNet.Numerics.Statistics

Namespace CenterSpace.NMath.Core.NMathFunctions

    Public Module VectorFunctions

        Public Function Abs(ByVal x As Double) As Double
            Return Math.Abs(x)
        End Function

        Public Function Abs(ByVal v As DoubleVector) As DoubleVector
            Return DoubleVector.Map(v, Function(x) Math.Abs(x))
        End Function

        Public Function Log10(ByVal x As Double) As Double
            Return Math.Log10(x)
        End Function

        Public Function Log10(ByVal v As DoubleVector) As DoubleVector
            Return DoubleVector.Map(v, Function(x) Math.Log10(x))
        End Function

        ' The middle value; with an even count, the mean of the two middle values.
        Public Function Median(ByVal values As Double()) As Double
            Return Statistics.Median(values)
        End Function

        Public Function Median(ByVal v As DoubleVector) As Double
            Return Statistics.Median(v.ToArray())
        End Function

    End Module

End Namespace
