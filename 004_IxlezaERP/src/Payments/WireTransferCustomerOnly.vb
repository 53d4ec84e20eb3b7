' Empty marker attribute; Payment looks for it on PaymentMethods enum fields.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Culture.Translation
Imports Ixleza.ElvaLia.SQLClient

Namespace Payments
    Friend Class WireTransferCustomerOnly
        Inherits Attribute
    End Class


End Namespace
