Namespace RALMETEC
    ''' <summary>
    ''' Public class in the RALMETEC namespace with no members declared.
    ''' </summary>
    Public Class ShippingPackageType
    End Class
End Namespace
