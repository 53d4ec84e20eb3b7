' Serializable result objects returned to Ajax callers. Most carry an IsValid flag with either a
' success text or an error text, plus optional HTML, links or a URL. The constructor decides which
' fields are set, so a success constructor sets IsValid to True and leaves ErrorText as Nothing.
' The paged product types instead report a rendered chunk, its filter markup and scripts, and
' whether it is the last page.
Namespace Entities
    <Serializable>
    Public Class AjaxResponse
        Public Property IsValid As Boolean
        Public Property ErrorText As String
        Public Property SuccessText As String
        Public Property HTMLContent As String
        Public Property NewUrl As String

        ''' <summary>
        ''' The parameterless form gives a failed response with every text left as Nothing, so any
        ''' message must be set through the properties afterwards.
        ''' </summary>
        Public Sub New()
            IsValid = False
        End Sub

        ''' <summary>
        ''' A single string always means success; this overload cannot express a failure.
        ''' </summary>
        Public Sub New(ByVal successText As String)
            IsValid = True
            Me.SuccessText = successText
        End Sub

        Public Sub New(ByVal isValid As Boolean, ByVal errorText As String)
            Me.IsValid = isValid
            Me.ErrorText = errorText
        End Sub

        ''' <summary>
        ''' Two strings always mean success text plus HTML; a failure with a message goes through
        ''' the Boolean overload, which keeps the flag as given.
        ''' </summary>
        Public Sub New(ByVal successText As String, ByVal htmlContent As String)
            IsValid = True
            Me.SuccessText = successText
            Me.HTMLContent = htmlContent
        End Sub
    End Class

    ''' <summary>
    ''' Unlike its neighbours, this type has no Serializable attribute and no HTML field; on success
    ''' it pairs a message with NewUrl.
    ''' </summary>
    Public Class RemoveLicensePlateResponse
        Public Property IsValid As Boolean
        Public Property ErrorText As String
        Public Property SuccessText As String
        Public Property NewUrl As String

        Public Sub New(ByVal successText As String, ByVal newUrl As String)
            IsValid = True
            Me.SuccessText = successText
            Me.NewUrl = newUrl
        End Sub

        Public Sub New(ByVal isValid As Boolean, ByVal errorText As String)
            Me.IsValid = isValid
            Me.ErrorText = errorText
        End Sub
    End Class


    ''' <summary>
    ''' Link and LinkText are parallel arrays stored as passed; only the four-argument constructor
    ''' sets them, and nothing checks that their lengths match.
    ''' </summary>
    <Serializable>
    Public Class AddToBasketResponse
        Public Property IsValid As Boolean
        Public Property ErrorText As String
        Public Property SuccessText As String
        Public Property Link As String()
        Public Property LinkText As String()
        Public Property HTMLContent As String

        Public Sub New(ByVal successText As String)
            IsValid = True
            Me.SuccessText = successText
        End Sub

        Public Sub New(ByVal isValid As Boolean, ByVal errorText As String)
            Me.IsValid = isValid
            Me.ErrorText = errorText
        End Sub

        ''' <summary>
        ''' This overload keeps the caller's flag, so HTML can accompany either outcome.
        ''' </summary>
        Public Sub New(ByVal isValid As Boolean, ByVal errorText As String, ByVal htmlContent As String)
            Me.IsValid = isValid
            Me.ErrorText = errorText
            Me.HTMLContent = htmlContent
        End Sub

        Public Sub New(ByVal successText As String, ByVal htmlContent As String)
            IsValid = True
            Me.SuccessText = successText
            Me.HTMLContent = htmlContent
        End Sub

        Public Sub New(ByVal successText As String, ByVal htmlContent As String, ByVal link As String(), ByVal linkText As String())
            IsValid = True
            Me.SuccessText = successText
            Me.HTMLContent = htmlContent
            Me.Link = link
            Me.LinkText = linkText
        End Sub
    End Class

    ''' <summary>
    ''' Only the flag and one of the two texts are ever set.
    ''' </summary>
    <Serializable>
    Public Class UpdateBasketResponse
        Public Property IsValid As Boolean
        Public Property ErrorText As String
        Public Property SuccessText As String

        Public Sub New(ByVal successText As String)
            IsValid = True
            Me.SuccessText = successText
        End Sub

        Public Sub New(ByVal isValid As Boolean, ByVal errorText As String)
            Me.IsValid = isValid
            Me.ErrorText = errorText
        End Sub
    End Class

    <Serializable>
    Public Class ChangeCustomerPasswordResponse
        Public Property IsValid As Boolean
        Public Property ErrorText As String
        Public Property SuccessText As String

        Public Sub New(ByVal successText As String)
            IsValid = True
            Me.SuccessText = successText
        End Sub

        Public Sub New(ByVal isValid As Boolean, ByVal errorText As String)
            Me.IsValid = False
            Me.ErrorText = errorText
        End Sub
    End Class

    ''' <summary>
    ''' Both constructors return HTML content alongside the message.
    ''' </summary>
    <Serializable>
    Public Class AddFavoriteResponse
        Public Property IsValid As Boolean
        Public Property ErrorText As String
        Public Property SuccessText As String
        Public Property HTMLContent As String

        Public Sub New(ByVal successText As String, ByVal htmlContent As String)
            IsValid = True
            Me.SuccessText = successText
            Me.HTMLContent = htmlContent
        End Sub

        Public Sub New(ByVal isValid As Boolean, ByVal errorText As String, ByVal htmlContent As String)
            Me.IsValid = False
            Me.ErrorText = errorText
            Me.HTMLContent = htmlContent
        End Sub
    End Class

    ''' <summary>
    ''' Same fields and constructor shapes as AddFavoriteResponse.
    ''' </summary>
    <Serializable>
    Public Class RemoveFavoriteResponse
        Public Property IsValid As Boolean
        Public Property ErrorText As String
        Public Property SuccessText As String
        Public Property HTMLContent As String

        Public Sub New(ByVal successText As String, ByVal htmlContent As String)
            IsValid = True
            Me.SuccessText = successText
            Me.HTMLContent = htmlContent
        End Sub

        Public Sub New(ByVal isValid As Boolean, ByVal errorText As String, ByVal htmlContent As String)
            Me.IsValid = False
            Me.ErrorText = errorText
            Me.HTMLContent = htmlContent
        End Sub
    End Class

    ''' <summary>
    ''' Returns one rendered chunk of products; IsLastPage marks the final chunk.
    ''' </summary>
    <Serializable>
    Public Class GetTecDocProductsResponse
        Public Property HTMLContent As String
        Public Property IsLastPage As Boolean

        Public Sub New(ByVal htmlContent As String, ByVal isLastPage As Boolean)
            Me.HTMLContent = htmlContent
            Me.IsLastPage = isLastPage
        End Sub
    End Class
    ''' <summary>
    ''' The constructor takes the HTML, the filter HTML, the scripts and then the flag. The three
    ''' string parameters can be swapped without a compiler error, so argument order must match
    ''' exactly. The two paged types below use the same order.
    ''' </summary>
    <Serializable>
    Public Class GetSearchByNumberProductsPerPage
        Public Property FilterHTMLContent As String
        Public Property HTMLContent As String
        Public Property Scripts As String
        Public Property IsLastPage As Boolean

        Public Sub New(ByVal htmlContent As String, ByVal filterHtmlContent As String, ByVal scripts As String, ByVal isLastPage As Boolean)
            Me.HTMLContent = htmlContent
            Me.FilterHTMLContent = filterHtmlContent
            Me.IsLastPage = isLastPage
            Me.Scripts = scripts
        End Sub
    End Class

    ''' <summary>
    ''' Same fields and constructor argument order as GetSearchByNumberProductsPerPage.
    ''' </summary>
    <Serializable>
    Public Class GetTecDocProductsPerPageResponse
        Public Property FilterHTMLContent As String
        Public Property HTMLContent As String
        Public Property IsLastPage As Boolean
        Public Property Scripts As String

        Public Sub New(ByVal htmlContent As String, ByVal filterHtmlContent As String, ByVal scripts As String, ByVal isLastPage As Boolean)
            Me.FilterHTMLContent = filterHtmlContent
            Me.HTMLContent = htmlContent
            Me.IsLastPage = isLastPage
            Me.Scripts = scripts
        End Sub
    End Class

    ''' <summary>
    ''' Same shape again, so the three paged types can be filled by identical calls.
    ''' </summary>
    <Serializable>
    Public Class GetUniversalPartsProductsPerPage
        Public Property FilterHTMLContent As String
        Public Property HTMLContent As String
        Public Property IsLastPage As Boolean
        Public Property Scripts As String

        Public Sub New(ByVal htmlContent As String, ByVal filterHtmlContent As String, ByVal scripts As String, ByVal isLastPage As Boolean)
            Me.FilterHTMLContent = filterHtmlContent
            Me.HTMLContent = htmlContent
            Me.IsLastPage = isLastPage
            Me.Scripts = scripts
        End Sub
    End Class

    ''' <summary>
    ''' A two-field paged result like GetTecDocProductsResponse, with no filter markup or scripts.
    ''' </summary>
    <Serializable>
    Public Class GetProductDetailApplicationsPerPageResponse
        Public Property HTMLContent As String
        Public Property IsLastPage As Boolean

        Public Sub New(ByVal htmlContent As String, ByVal isLastPage As Boolean)
            Me.HTMLContent = htmlContent
            Me.IsLastPage = isLastPage
        End Sub
    End Class
End Namespace
