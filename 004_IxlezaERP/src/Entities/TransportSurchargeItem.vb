Namespace Entities
    ''' <summary>
    ''' A single surcharge linked to a service through ServiceID. The net and gross prices are
    ''' passed in separately, and neither is derived from the other.
    ''' </summary>
    Public Class TransportSurchargeItem
        ''' <summary>
        ''' ID příplatku
        ''' </summary>
        ''' <returns>Integer</returns>
        Public Property ID As Integer
        ''' <summary>
        ''' ID služby
        ''' </summary>
        ''' <returns>Integer</returns>
        Public Property ServiceID As Integer
        ''' <summary>
        ''' Název
        ''' </summary>
        ''' <returns>String</returns>
        Public Property Name As String
        ''' <summary>
        ''' Cena v měně bez DPH
        ''' </summary>
        ''' <returns>Double</returns>
        Public Property PriceInCurrency As Double
        ''' <summary>
        ''' Cena v měně s DPH
        ''' </summary>
        ''' <returns>Double</returns>
        Public Property PriceInCurrencyWithVAT As Double

        ''' <summary>
        ''' The caller must pass a consistent pair. For example, 100 net at 21 % VAT is passed as
        ''' 100 and 121.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal serviceID As Integer, ByVal name As String, ByVal priceInCurrency As Double, ByVal priceInCurrencyWithVAT As Double)
            Me.ID = id
            Me.ServiceID = serviceID
            Me.Name = name
            Me.PriceInCurrency = priceInCurrency
            Me.PriceInCurrencyWithVAT = priceInCurrencyWithVAT
        End Sub
    End Class
End Namespace
