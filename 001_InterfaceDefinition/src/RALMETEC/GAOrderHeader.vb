Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in the RALMETEC namespace; no fields or methods.
    ''' </summary>
    Public Class GAOrderHeader
    End Class
End Namespace
