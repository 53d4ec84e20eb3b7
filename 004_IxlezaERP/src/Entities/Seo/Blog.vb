' Bundles three blog sub-objects, each created with the instance, never starting as Nothing.
Namespace Entities.Seo
    <Serializable()> Public Class Blog
        Public Property Home() As New Home
        Public Property Category() As New Category
        Public Property Post() As New Post
    End Class
End Namespace
