Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in the RALMETEC namespace, with no members.
    ''' </summary>
    Public Class CatalogItemTailGroups2
    End Class
End Namespace
