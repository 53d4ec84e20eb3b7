' Holds the transport surcharges and sums their prices without VAT and with VAT each time a total
' is read; nothing is cached, so both totals follow the current Items.
Namespace Entities
    Public Class TransportSurcharges
        ''' <summary>
        ''' Položky
        ''' </summary>
        Public Property Items As List(Of TransportSurchargeItem)
        ''' <summary>
        ''' Celková cena bez DPH
        ''' </summary>
        Public ReadOnly Property TotalPriceInCurrency As Double
            Get
                Dim price = 0.0

                ' An empty list gives 0.0, and if Items is set to Nothing, reading either total
                ' throws.
                For Each item In Items
                    price += item.PriceInCurrency
                Next

                Return price
            End Get
        End Property
        ''' <summary>
        ''' Celková cena s DPH
        ''' </summary>
        Public ReadOnly Property TotalPriceInCurrencyWithVAT As Double
            Get
                Dim price = 0.0

                For Each item In Items
                    price += item.PriceInCurrencyWithVAT
                Next

                Return price
            End Get
        End Property

        Public Sub New()
            Me.Items = New List(Of TransportSurchargeItem)
        End Sub

    End Class
End Namespace
