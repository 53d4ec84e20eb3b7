Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC; it holds no data of its own.
    ''' </summary>
    Public Class Provozovny
    End Class
End Namespace
