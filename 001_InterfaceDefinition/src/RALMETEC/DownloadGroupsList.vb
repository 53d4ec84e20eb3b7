Namespace RALMETEC
    ''' <summary>
    ''' Public class in RALMETEC with no fields, properties or methods.
    ''' </summary>
    Public Class DownloadGroupsList
    End Class
End Namespace
