Namespace RALMETECFinance
    ''' <summary>
    ''' Public class in RALMETECFinance that declares no fields or methods.
    ''' </summary>
    Public Class DeliveryNoteList
    End Class
End Namespace
