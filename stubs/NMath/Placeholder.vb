Namespace CenterSpace.NMath.Core
    Public Class DoubleVector
    End Class
End Namespace
Namespace CenterSpace.NMath.Stats
    Public Class StatsFunctions
    End Class
End Namespace
