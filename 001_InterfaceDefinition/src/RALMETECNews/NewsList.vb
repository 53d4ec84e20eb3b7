Namespace RALMETECNews
    ''' <summary>
    ''' Public class in RALMETECNews that declares no members at all.
    ''' </summary>
    Public Class NewsList
    End Class
End Namespace
