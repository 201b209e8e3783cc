Namespace VisaComLib
    Public Interface ResourceManager
    End Interface
    Public Interface FormattedIO488
    End Interface
    Public Class ResourceManagerClass
        Implements ResourceManager
    End Class
    Public Class FormattedIO488Class
        Implements FormattedIO488
    End Class
End Namespace
