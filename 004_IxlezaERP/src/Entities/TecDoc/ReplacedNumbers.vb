' Holds a list of ReplacedNumberItem entries, each pairing an article ID with a number string; the
' list starts empty.
Namespace Entities.TecDoc
<Serializable()> Public Class ReplacedNumbers
    Public Property Items As New List(Of ReplacedNumberItem)
End Class

<Serializable()> Public Class ReplacedNumberItem
    Public Property ArticleID As Int64
    Public Property Number As String

    Public Sub New(articleID As Int64, number As String)
        Me.ArticleID = articleID
        Me.Number = number
    End Sub
End Class
End Namespace
