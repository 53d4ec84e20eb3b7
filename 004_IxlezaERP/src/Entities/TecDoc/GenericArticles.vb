' List of generic article items whose UniqueIDs collapses repeated IDs into one entry each.
Namespace Entities.TecDoc
Public Class GenericArticles

    Public Property Items As New List(Of GenericArticleItem)
    Public ReadOnly Property UniqueIDs As List(Of Long)
        Get
            Return (From x In Items Select x.ID).Distinct().ToList()
        End Get
    End Property


End Class
End Namespace
