Namespace RALMETEC
    ''' <summary>
    ''' Class whose only content is a nested enum, WebCatalogItemSourceType, with _NA = -1.
    ''' </summary>
    Public Class WebCatalogItem
        Public Enum WebCatalogItemSourceType
            _NA = -1
        End Enum
    End Class
End Namespace
