''' <summary>
''' Public class whose only member is a constructor that does nothing.
''' </summary>
Public Class PatternNavigatorControl

    Public Sub New()
    End Sub

End Class
