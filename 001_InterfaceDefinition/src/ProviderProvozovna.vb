''' <summary>
''' Class with no members, marked Serializable for the framework's serializers.
''' </summary>
<Serializable>
Public Class ProviderProvozovna
End Class
