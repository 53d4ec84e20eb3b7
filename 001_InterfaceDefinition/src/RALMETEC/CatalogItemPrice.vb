Namespace RALMETEC
    ''' <summary>
    ''' The ERP's catalogue item price under the web shop's name; -1 stands for no product.
    ''' </summary>
    <Serializable>
    Public Class CatalogItemPrice
        Inherits Ixleza.ERP.Prices.Product.TemporaryCatalogItemPrice

        Public Sub New(IDProdukt As Integer)
            MyBase.New(IDProdukt)
        End Sub
    End Class
End Namespace
