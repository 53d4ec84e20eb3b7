Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC, with no fields or methods.
    ''' </summary>
    Public Class MenuItemsList
    End Class
End Namespace
