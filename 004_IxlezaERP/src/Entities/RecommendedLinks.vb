' Holds a list of recommended links, each with a display name, a URL and an IsTargetBlank flag,
' filled only through the constructor.
Namespace Entities
Public Class RecommendedLinks

   Public Property Items As New List(Of RecommendedLinkItem)

End Class
Public Class RecommendedLinkItem

   Public Property Name As String
   Public Property URL As String
   Public Property IsTargetBlank As Boolean

   Public Sub New(name As String, url As String, isTagetBlank As Boolean)
      Me.Name = name
      Me.URL = url
      Me.IsTargetBlank = isTagetBlank
   End Sub

End Class
End Namespace
