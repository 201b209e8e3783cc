Namespace NineRays.Win.Widgets
    Public Class ShapeLed
        Inherits System.Windows.Forms.Control
    End Class
    Public Class AdvancedSlider
        Inherits System.Windows.Forms.Control
        Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Class
End Namespace
