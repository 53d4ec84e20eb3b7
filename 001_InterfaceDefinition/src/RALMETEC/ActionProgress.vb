Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in the RALMETEC namespace, with no members.
    ''' </summary>
    Public Class ActionProgress
    End Class
End Namespace
