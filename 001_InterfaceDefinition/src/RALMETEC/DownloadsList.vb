Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in the RALMETEC namespace, with no members.
    ''' </summary>
    Public Class DownloadsList
    End Class
End Namespace
