' Wraps a list of SearchHistoryItem entries that starts out empty.
Namespace Entities
Public Class SearchHistory
    Public Sub New()
        Items = New List(Of SearchHistoryItem)
    End Sub
    Property Items As List(Of SearchHistoryItem)
End Class
End Namespace
