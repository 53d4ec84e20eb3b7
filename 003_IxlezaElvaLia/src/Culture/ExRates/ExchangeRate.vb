Namespace Culture.ExRates
    ''' <summary>
    ''' One exchange rate. A new instance holds the neutral rate 1 and is not Valid, so a caller
    ''' that multiplies or divides by it keeps the amount.
    ''' </summary>
    Public Class ExchangeRate

        Public Property exRate As Double = 1.0
        Public Property exRateBuy As Double = 1.0
        Public Property exRateSell As Double = 1.0
        Public Property Valid As Boolean = False

        ''' <summary>
        ''' True when an amount is divided by the rate to convert it, False when it is multiplied.
        ''' </summary>
        Public ReadOnly Property Divide As Boolean = False
        Public ReadOnly Property Permanent As Boolean = False

        Public Sub New()
        End Sub

        Public Sub New(ByVal Divide As Boolean, ByVal Permanent As Boolean)
            _Divide = Divide
            _Permanent = Permanent
        End Sub

    End Class
End Namespace
