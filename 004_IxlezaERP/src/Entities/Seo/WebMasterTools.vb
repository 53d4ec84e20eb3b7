' Holds one string per search engine named by its properties, each Nothing until set.
Namespace Entities.Seo
    <Serializable()> Public Class WebMasterTools
        Public Property Google As String
        Public Property Yandex As String
        Public Property Seznam As String
        Public Property Bing As String

        Public Sub New()

        End Sub
    End Class
End Namespace
