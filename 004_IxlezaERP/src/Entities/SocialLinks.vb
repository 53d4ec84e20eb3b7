' Holds a list of social or service links, each pairing a URL with a value from the Types enum.
' The enum members carry fixed numbers from 1 to 7.
Namespace Entities
Public Class SocialLinks

   Public Property Items As New List(Of SocialLinkItem)

   Public Enum Types
      Facebook = 1
      Twitter = 2
      Youtube = 3
      Instagram = 4
      GooglePlus = 5
      GoPay = 6
      Opineo = 7
   End Enum
End Class
Public Class SocialLinkItem
   Public Property Type As SocialLinks.Types
   Public Property URL As String

   Public Sub New(type As SocialLinks.Types, url As String)
      Me.Type = type
      Me.URL = url
   End Sub

End Class
End Namespace
