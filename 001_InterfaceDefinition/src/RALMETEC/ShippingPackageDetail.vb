Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in the RALMETEC namespace, with no members.
    ''' </summary>
    Public Class ShippingPackageDetail
    End Class
End Namespace
