Namespace Config

    ''' <summary>
    ''' The global price recalculation settings (Prices.Calculations) that document lines start
    ''' with.
    ''' </summary>
    Public NotInheritable Class CalculationsConfiguration

        ''' <summary>
        ''' Nothing is stored here: each getter reads the Prices.Calculations section through
        ''' Configuration(Of T).O and returns its value, so the class only gives these three
        ''' behaviors a shorter path.
        ''' </summary>
        Public Shared ReadOnly Property ExRateBehavior As Ixleza.ElvaLia.Documents.DocumentItemBase.ExRateBehaviors
            Get
                Return Configuration(Of [Global].Prices.Calculations).O.ExRateBehavior
            End Get
        End Property

        ''' <summary>
        ''' Same path as ExRateBehavior, returning the VAT rate behavior of that section.
        ''' </summary>
        Public Shared ReadOnly Property VatRateBehavior As Ixleza.ElvaLia.Documents.DocumentItemBase.VatRateBehaviors
            Get
                Return Configuration(Of [Global].Prices.Calculations).O.VatRateBehavior
            End Get
        End Property

        Public Shared ReadOnly Property RetailPriceBehavior As Ixleza.ElvaLia.Documents.DocumentItemBase.RetailPriceBehaviors
            Get
                Return Configuration(Of [Global].Prices.Calculations).O.RetailPriceBehavior
            End Get
        End Property

    End Class

End Namespace
