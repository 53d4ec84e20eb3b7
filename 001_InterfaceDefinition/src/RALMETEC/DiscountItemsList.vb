Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC, with no fields or methods.
    ''' </summary>
    Public Class DiscountItemsList
    End Class
End Namespace
