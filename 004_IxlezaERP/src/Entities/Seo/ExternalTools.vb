' Collects one settings object per external service into a serializable container; each property
' is created by its As New initializer, so callers can set nested values on a new instance without
' creating them first.
Namespace Entities.Seo
    <Serializable()> Public Class ExternalTools
        Public Property WebMasterTools() As New WebMasterTools
        Public Property GoogleTagManager() As New GoogleTagManager
        Public Property GoogleAnalytics() As New GoogleAnalytics
        Public Property Heureka() As New Heureka
        Public Property GoogleAds() As New GoogleAds
        Public Property Facebook() As New Facebook
        Public Property Seznam() As New Seznam
        Public Property Zbozi() As New Zbozi
        Public Property Ceneo() As New Ceneo
    End Class
End Namespace
