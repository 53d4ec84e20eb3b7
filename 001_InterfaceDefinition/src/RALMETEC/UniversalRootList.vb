Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in the RALMETEC namespace, with no members.
    ''' </summary>
    Public Class UniversalRootList
    End Class
End Namespace
