Namespace RALMETEC
    ''' <summary>
    ''' Public class in RALMETEC that declares no members at all.
    ''' </summary>
    Public Class BrandPreferenceConfiguration
    End Class
End Namespace
