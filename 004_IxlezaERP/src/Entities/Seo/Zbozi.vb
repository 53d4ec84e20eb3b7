' Serializable Zbozi settings holding ConversionID and HiddenKeyID, both as strings.
Namespace Entities.Seo
<Serializable>
Public Class Zbozi
    Public Property ConversionID As String
    Public Property HiddenKeyID As String
End Class
End Namespace
