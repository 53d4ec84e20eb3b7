Namespace RALMETECSetting
    ''' <summary>
    ''' Public class in the RALMETECSetting namespace with no members declared.
    ''' </summary>
    Public Class StockList
    End Class
End Namespace
