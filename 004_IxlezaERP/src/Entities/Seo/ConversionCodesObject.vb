Namespace Entities.Seo

    ''' <summary>
    ''' Obsahuje konverzne kody vsetkych udalosti ktore sa vyuzivaju v GTM 
    ''' </summary>
    <Serializable> _
    Public Class ConversionCodesObject

#Region "Properties"

        ''' <summary>
        ''' Obsahuje konverzny kod eventu add to cart
        ''' </summary>
        ''' <remarks></remarks>
        Public Property AddToCart As String

        ''' <summary>
        ''' Obsahuje konverzny kod eventu remove from cart
        ''' </summary>
        ''' <remarks></remarks>
        Public Property RemoveFromCart As String

        ''' <summary>
        ''' Obsahuje konverzny kod eventu increment cart quantity
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IncrementInCart As String

        ''' <summary>
        ''' Obsahuje konverzny kod eventu decrement cart quantity
        ''' </summary>
        ''' <remarks></remarks>
        Public Property DecrementInCart As String
#End Region

    End Class

End Namespace
