Partial Class OSACWAnalyzer
    Inherits System.Windows.Forms.Form

End Class
