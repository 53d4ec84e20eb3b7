' Holds one CMS article as a plain data object: identity, title, HTML body, annotation, meta
' fields, dates, menu placement, author and permalink. Three constructors fill progressively more
' of these properties. Any property a constructor does not take keeps its type default (0, Nothing
' or Date.MinValue) until it is set directly through its public setter.
Imports Ixleza.ERP.Ecommerce.CMS

Namespace Entities
''' <summary>
''' Individual article item
''' </summary>
Public Class Article
   ''' <summary>
   ''' Article ID
   ''' </summary>
   Public Property Id As Integer
   ''' <summary>
   ''' Title of article
   ''' </summary>
   Public Property ContentTitle As String
   ''' <summary>
   ''' HTML content
   ''' </summary>
   Public Property HTMLContent As String
   ''' <summary>
   ''' Meta title
   ''' </summary>
   Public Property MetaTitle As String
   ''' <summary>
   ''' Annotation text content
   ''' </summary>
   Public Property AnotationContent As String
   ''' <summary>
   ''' Meta description
   ''' </summary>
   Public Property MetaDescription As String

   Public Property CreationDate As Date

   ''' <summary>
   ''' Of the constructors, only the thirteen-argument one assigns FromDate and ToDate, so objects
   ''' built by the other two hold Date.MinValue here unless set afterwards.
   ''' </summary>
   Public Property FromDate As Date
   Public Property ToDate As Date
   ''' <summary>
   ''' Menu Type ID
   ''' </summary>
   Public Property MenuType As CmsMenuCategory
   ''' <summary>
   ''' Menu Category ID
   ''' </summary>
   Public Property MenuCategoryId As Integer
   ''' <summary>
   ''' Author ID
   ''' </summary>
   Public Property AuthorId As Integer
   Public Property Permalink As String

   ''' <summary>
   ''' Sets only title and body; Id stays 0 and every other property keeps its default.
   ''' </summary>
   Public Sub New(contentTitle As String, htmlContent As String)
      Me.ContentTitle = contentTitle
      Me.HTMLContent = htmlContent
   End Sub
   ''' <summary>
   ''' Fills the stored fields except FromDate, ToDate, MenuType and AuthorId, which remain at their
   ''' defaults.
   ''' </summary>
   Public Sub New(id As Integer, contentTitle As String, htmlContent As String, metaTitle As String, anotationContent As String, metaDescription As String, creationDate As Date, menuCategoryId As Integer, permalink As String)
      Me.Id = id
      Me.ContentTitle = contentTitle
      Me.HTMLContent = htmlContent
      Me.MetaTitle = metaTitle
      Me.AnotationContent = anotationContent
      Me.MetaDescription = metaDescription
      Me.CreationDate = creationDate
      Me.MenuCategoryId = menuCategoryId
      Me.Permalink = permalink
   End Sub
   ''' <summary>
   ''' Assigns every property the class declares.
   ''' </summary>
   Public Sub New(id As Integer, contentTitle As String, htmlContent As String, metaTitle As String, anotationContent As String, metaDescription As String, creationDate As Date, fromDate As Date, toDate As Date, menuType As CmsMenuCategory, menuCategoryId As Integer, authorId As Integer, permalink As String)
      Me.Id = id
      Me.ContentTitle = contentTitle
      Me.HTMLContent = htmlContent
      Me.MetaTitle = metaTitle
      Me.AnotationContent = anotationContent
      Me.MetaDescription = metaDescription
      Me.CreationDate = creationDate

      Me.FromDate = fromDate
      Me.ToDate = toDate
      Me.MenuType = menuType
      Me.MenuCategoryId = menuCategoryId
      Me.AuthorId = authorId
      Me.Permalink = permalink
   End Sub
End Class
End Namespace
