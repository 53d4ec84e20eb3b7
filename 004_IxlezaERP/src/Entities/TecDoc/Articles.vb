' Wraps a list of article items and derives from it either a generic-article list or a subset
' filtered by generic IDs.
Namespace Entities.TecDoc
Public Class Articles

    Public Property Items As List(Of ArticleItem)
    ''' <summary>
    ''' Rebuilt on every read with one entry per article, so repeated GenericIDs remain; UniqueIDs
    ''' collapses them.
    ''' </summary>
    Public ReadOnly Property GenericArticles As GenericArticles
        Get
            Dim aResult As New GenericArticles()
            For Each Item In Items
                aResult.Items.Add(New GenericArticleItem(Item.GenericID, Item.Name, Item.BrandName, Item.BrandID))
            Next
            Return aResult
        End Get
    End Property

    ''' <summary>
    ''' Keeps articles whose GenericID is in the list, in their original order, and shares the same
    ''' item objects; an empty list gives no items.
    ''' </summary>
    Public Function GetFiltratedArticlesByGenericArticleIDs(ByVal genericArticles As List(Of Long)) As Articles
        Dim aResult = New Articles()
        For Each Item In Items
            If genericArticles.Exists(Function(x) x = Item.GenericID) Then
                aResult.Items.Add(Item)
            End If
        Next
        Return aResult
    End Function

    Public Sub New()
        Items = New List(Of ArticleItem)
    End Sub

End Class
End Namespace
