Namespace RALMETEC
    ''' <summary>
    ''' The ERP's delivery times to the customer under the web shop's name.
    ''' </summary>
    <Serializable>
    Public Class DeliveryTimes2CustomerList
        Inherits Ixleza.ERP.Entities.DeliveryTimesToCustomer
    End Class
End Namespace
