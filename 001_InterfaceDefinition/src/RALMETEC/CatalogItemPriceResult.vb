Namespace RALMETEC
    ''' <summary>
    ''' The ERP's prices of several catalogue items under the web shop's name.
    ''' </summary>
    <Serializable>
    Public Class CatalogItemPriceResult
        Inherits Ixleza.ERP.Prices.Product.TemporaryCatalogItemPriceResult

        Public Sub New(CurrencyDigits As Integer)
            MyBase.New(CurrencyDigits)
        End Sub
    End Class
End Namespace
