''' <summary>
''' Empty class marked Serializable, so framework serializers accept its instances.
''' </summary>
<Serializable>
Public Class PrevodyDaniPartneru
End Class
