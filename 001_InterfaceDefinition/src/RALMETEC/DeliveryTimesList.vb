Namespace RALMETEC
    ''' <summary>
    ''' Empty class marked Serializable, so framework serializers accept its instances.
    ''' </summary>
    <Serializable>
    Public Class DeliveryTimesList
    End Class
End Namespace
