' Carries per-language SEO and social-sharing texts for one page, each held in a SortedList keyed
' by Languages, plus plain image URLs and two values used for GTM. The lists are created only by
' the six-argument constructor; otherwise they stay Nothing until a caller assigns them.
Imports Ixleza.ElvaLia.Culture

Namespace Entities.Seo

    <Serializable> _
    Public Class SeoObject

        Public Property Title As SortedList(Of Languages, String)

        Public Property Description As SortedList(Of Languages, String)

        Public Property ContentTitle As SortedList(Of Languages, String)

        Public Property ContentTitleTecDoc As SortedList(Of Languages, String)

        Public Property Perex As SortedList(Of Languages, String)

        Public Property ThumbURL As String

        Public Property ImgTitle As SortedList(Of Languages, String)

        Public Property FBTitle As SortedList(Of Languages, String)

        Public Property FBDescription As SortedList(Of Languages, String)

        Public Property FBThumbURL As String

        Public Property GTMProductCategory As String

        Public Property GTMDeliveryTimeHoursToDelivery As Integer

        ''' <summary>
        ''' Leaves every list Nothing and the delivery hours at zero, so callers must create a list
        ''' before adding to it.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Fills only Title, Description, FBTitle and FBDescription, each with one entry under
        ''' Languages.End; the other lists remain Nothing.
        ''' </summary>
        Public Sub New(title As String, description As String, thumbURL As String, fbTitle As String, fbDescription As String, fbThumbURL As String)
            Me.Title = New SortedList(Of Languages, String)
            Me.Title.Add(Languages.End, title)

            Me.Description = New SortedList(Of Languages, String)
            Me.Description.Add(Languages.End, description)

            Me.FBTitle = New SortedList(Of Languages, String)
            Me.FBTitle.Add(Languages.End, fbTitle)

            Me.FBDescription = New SortedList(Of Languages, String)
            Me.FBDescription.Add(Languages.End, fbDescription)

            Me.ThumbURL = thumbURL

            Me.FBThumbURL = fbThumbURL
        End Sub

    End Class

End Namespace
