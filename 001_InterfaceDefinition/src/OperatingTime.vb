''' <summary>
''' Serializable class with no members; the attribute allows framework serialization of instances.
''' </summary>
<Serializable>
Public Class OperatingTime
End Class
