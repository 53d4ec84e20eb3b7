Namespace Entities
    ''' <summary>
    ''' Has no members; an instance of it holds no product data at all.
    ''' </summary>
    Public Class LicensePlateProductItem
    End Class
End Namespace
