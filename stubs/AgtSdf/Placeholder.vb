Namespace AgtSdf5xLib
    Public Class SdfFile
    End Class
    Public Class SdfFileHdr
    End Class
    Public Class SdfMeasHdr
    End Class
    Public Class SdfDataHdr
    End Class
    Public Class SdfVectHdr
    End Class
    Public Class SdfChanHdr
    End Class
    Public Class SdfFileIO
    End Class
End Namespace
