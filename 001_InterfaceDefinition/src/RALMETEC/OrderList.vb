Namespace RALMETEC
    ''' <summary>
    ''' Public class in RALMETEC with no fields, properties or methods.
    ''' </summary>
    Public Class OrderList
    End Class
End Namespace
