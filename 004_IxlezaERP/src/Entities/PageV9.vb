Namespace Entities
''' <summary>
''' Page item
''' </summary>
Public Class PageV9
   ''' <summary>
   ''' ID
   ''' </summary>
   Public Property ID As Integer
   ''' <summary>
   ''' Language ID
   ''' </summary>
   Public Property LanguageID As Integer
   ''' <summary>
   ''' Menu item ID
   ''' </summary>
   Public Property MenuItemID As Integer
   ''' <summary>
   ''' Author ID
   ''' </summary>
   Public Property AuthorID As Integer
   ''' <summary>
   ''' Content title
   ''' </summary>
   Public Property ContentTitle As String
   ''' <summary>
   ''' Permalink
   ''' </summary>
   Public Property Permalink As String
   ''' <summary>
   ''' HTML content
   ''' </summary>
   Public Property HTMLContent As String
   ''' <summary>
   ''' Anotation content
   ''' </summary>
   Public Property AnotationContent As String
   ''' <summary>
   ''' Meta title
   ''' </summary>
   Public Property MetaTitle As String
   ''' <summary>
   ''' Meta description
   ''' </summary>
   Public Property MetaDescription As String
   ''' <summary>
   ''' Creation time
   ''' </summary>
   Public Property CreationDate As Date
   ''' <summary>
   ''' From
   ''' </summary>
   Public Property FromDate As Date
   ''' <summary>
   ''' To
   ''' </summary>
   Public Property ToDate As Date

   ''' <summary>
   ''' Leaves every property at its default: strings are Nothing, integers 0 and dates
   ''' Date.MinValue.
   ''' </summary>
   Sub New()
   End Sub
   ''' <summary>
   ''' Sets every property, with arguments in the same order as the properties are declared.
   ''' </summary>
   Public Sub New(id As Integer, languageID As Integer, menuItemID As Integer, authorID As Integer, contentTitle As String, permalink As String, htmlContent As String, anotationContent As String, metaTitle As String, metaDescription As String, creationDate As Date, fromDate As Date, toDate As Date)
      Me.ID = id
      Me.LanguageID = languageID
      Me.MenuItemID = menuItemID
      Me.AuthorID = authorID
      Me.ContentTitle = contentTitle
      Me.Permalink = permalink
      Me.HTMLContent = htmlContent
      Me.AnotationContent = anotationContent
      Me.MetaTitle = metaTitle
      Me.MetaDescription = metaDescription
      Me.CreationDate = creationDate
      Me.FromDate = fromDate
      Me.ToDate = toDate
   End Sub

End Class
End Namespace
