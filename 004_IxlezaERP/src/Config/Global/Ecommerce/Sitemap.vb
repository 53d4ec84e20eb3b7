' Exposes the whole sitemap configuration as one XML string, read and written under a single
' setting code.
Namespace Config.Global.Ecommerce


Public Class Sitemap
        Inherits Config.Configuration(Of Sitemap)

    Public Property AllXMLConfigurations() As String
        Get
            Return Me.GetValueXML(610000042)
        End Get
        Set(value As String)
            Me.SetValueXML(610000042, value)
        End Set
    End Property

End Class

End Namespace
