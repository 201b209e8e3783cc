' Stand-in for the numeric library's DoubleVector: a small replacement written from the program's callers.
' A vector of doubles that owns a copy of its values, with the element-wise arithmetic the program uses.
Namespace CenterSpace.NMath.Core

    Public Class DoubleVector

        Private ReadOnly data As Double()

        ' An empty vector.
        Public Sub New()
            data = New Double() {}
        End Sub

        ' Copies the values, so later changes to the caller's array do not reach the vector.
        Public Sub New(ByVal values As Double())
            data = CType(values.Clone(), Double())
        End Sub

        ' n zeros.
        Public Sub New(ByVal n As Integer)
            data = New Double(n - 1) {}
        End Sub

        ' n values start, start + step, start + 2 * step, ... (the program's time axes).
        Public Sub New(ByVal n As Integer, ByVal start As Double, ByVal [step] As Double)
            data = New Double(n - 1) {}
            For i As Integer = 0 To n - 1
                data(i) = start + i * [step]
            Next
        End Sub

        Public ReadOnly Property Length As Integer
            Get
                Return data.Length
            End Get
        End Property

        Default Public Property Item(ByVal index As Integer) As Double
            Get
                Return data(index)
            End Get
            Set(ByVal value As Double)
                data(index) = value
            End Set
        End Property

        ' A new array holding a copy of the values.
        Public Function ToArray() As Double()
            Return CType(data.Clone(), Double())
        End Function

        ' A new vector: this vector's values followed by those of other.
        Public Function Append(ByVal other As DoubleVector) As DoubleVector
            Dim result As New DoubleVector(data.Length + other.data.Length)
            data.CopyTo(result.data, 0)
            other.data.CopyTo(result.data, data.Length)
            Return result
        End Function

        Public Shared Function Add(ByVal a As DoubleVector, ByVal b As DoubleVector) As DoubleVector
            Return Combine(a, b, Function(x, y) x + y)
        End Function

        Public Shared Function Add(ByVal a As DoubleVector, ByVal s As Double) As DoubleVector
            Return Map(a, Function(x) x + s)
        End Function

        Public Shared Function Subtract(ByVal a As DoubleVector, ByVal b As DoubleVector) As DoubleVector
            Return Combine(a, b, Function(x, y) x - y)
        End Function

        Public Shared Function Subtract(ByVal a As DoubleVector, ByVal s As Double) As DoubleVector
            Return Map(a, Function(x) x - s)
        End Function

        Public Shared Function Multiply(ByVal a As DoubleVector, ByVal b As DoubleVector) As DoubleVector
            Return Combine(a, b, Function(x, y) x * y)
        End Function

        Public Shared Function Multiply(ByVal a As DoubleVector, ByVal s As Double) As DoubleVector
            Return Map(a, Function(x) x * s)
        End Function

        Public Shared Function Divide(ByVal a As DoubleVector, ByVal b As DoubleVector) As DoubleVector
            Return Combine(a, b, Function(x, y) x / y)
        End Function

        Public Shared Function Divide(ByVal a As DoubleVector, ByVal s As Double) As DoubleVector
            Return Map(a, Function(x) x / s)
        End Function

        Public Shared Operator -(ByVal a As DoubleVector, ByVal b As DoubleVector) As DoubleVector
            Return Subtract(a, b)
        End Operator

        Public Shared Operator -(ByVal a As DoubleVector, ByVal s As Double) As DoubleVector
            Return Subtract(a, s)
        End Operator

        Public Shared Operator *(ByVal a As DoubleVector, ByVal s As Double) As DoubleVector
            Return Multiply(a, s)
        End Operator

        Public Shared Operator /(ByVal a As DoubleVector, ByVal s As Double) As DoubleVector
            Return Divide(a, s)
        End Operator

        ' Applies f to every element; used by the functions that work element by element.
        Friend Shared Function Map(ByVal a As DoubleVector, ByVal f As Func(Of Double, Double)) As DoubleVector
            Dim result As New DoubleVector(a.data.Length)
            For i As Integer = 0 To a.data.Length - 1
                result.data(i) = f(a.data(i))
            Next
            Return result
        End Function

        ' Element-wise on two vectors of the same length.
        Private Shared Function Combine(ByVal a As DoubleVector, ByVal b As DoubleVector, ByVal f As Func(Of Double, Double, Double)) As DoubleVector
            If a.data.Length <> b.data.Length Then
                Throw New ArgumentException("Vectors differ in length: " & a.data.Length & " and " & b.data.Length & ".")
            End If
            Dim result As New DoubleVector(a.data.Length)
            For i As Integer = 0 To a.data.Length - 1
                result.data(i) = f(a.data(i), b.data(i))
            Next
            Return result
        End Function

    End Class

End Namespace
