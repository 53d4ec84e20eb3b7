Namespace RALMETEC
    ''' <summary>
    ''' Public class in RALMETEC that declares no fields or methods.
    ''' </summary>
    Public Class Advert
    End Class
End Namespace
