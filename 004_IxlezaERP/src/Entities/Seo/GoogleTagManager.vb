' Serializable tag manager settings: ID, default affiliation and two on/off switches.
Namespace Entities.Seo
<Serializable>
Public Class GoogleTagManager
    Public Property ID As String
    Public Property IsDataLayerEnabled As Boolean
    Public Property DefaultAffiliation As String
    Public Property IsProductVolumeFromIdentifierAEnabled As Boolean
End Class
End Namespace
