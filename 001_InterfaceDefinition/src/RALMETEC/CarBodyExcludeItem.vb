Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC, with no fields or methods.
    ''' </summary>
    Public Class CarBodyExcludeItem
    End Class
End Namespace
