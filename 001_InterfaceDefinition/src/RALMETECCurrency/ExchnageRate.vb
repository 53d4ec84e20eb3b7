Namespace RALMETECCurrency
    ''' <summary>
    ''' Empty class marked Serializable, so framework serializers accept its instances.
    ''' </summary>
    <Serializable>
    Public Class ExchnageRate
    End Class
End Namespace
