Namespace RALMETECBasket
    ''' <summary>
    ''' The ERP's basket content under the web shop's name.
    ''' </summary>
    <Serializable>
    Public Class BasketContent
        Inherits Ixleza.ERP.Entities.BasketContent
    End Class
End Namespace
