Namespace ClassesWS
    ''' <summary>
    ''' Empty public class in the ClassesWS namespace; it declares no fields or methods.
    ''' </summary>
    Public Class wsProductInfoRespons
    End Class
End Namespace
