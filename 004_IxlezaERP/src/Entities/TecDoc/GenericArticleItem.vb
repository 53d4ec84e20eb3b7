' Plain record of a generic article ID with its name and brand, built by Articles.GenericArticles
' from each article item.
Namespace Entities.TecDoc
Public Class GenericArticleItem
    Public Property ID As Long
    Public Property Name As String
    Public Property BrandName As String
    Public Property BrandID As Long

    Public Sub New(ByVal id As Long, ByVal name As String, ByVal brandName As String, ByVal brandID As Long)
        Me.ID = id
        Me.Name = name
        Me.BrandName = brandName
        Me.BrandID = brandID
    End Sub

End Class
End Namespace
