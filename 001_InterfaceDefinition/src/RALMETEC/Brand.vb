Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in the RALMETEC namespace; no fields or methods.
    ''' </summary>
    Public Class Brand
    End Class
End Namespace
