Namespace ClassesWS
    ''' <summary>
    ''' Empty public class in the ClassesWS namespace, with no members of its own.
    ''' </summary>
    Public Class wsProductInfoRequest
    End Class
End Namespace
