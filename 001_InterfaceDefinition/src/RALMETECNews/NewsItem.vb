Namespace RALMETECNews
    ''' <summary>
    ''' Empty public class in RALMETECNews, with no fields or methods.
    ''' </summary>
    Public Class NewsItem
    End Class
End Namespace
