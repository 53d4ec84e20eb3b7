Namespace Config

    ''' <summary>
    ''' The global localization settings that document lines start with: the documents' country
    ''' model and the rounding digits.
    ''' </summary>
    Public NotInheritable Class GlobalConfiguration

        ''' <summary>
        ''' Groups the localization settings; its getters read two separate sections, CountryOptions
        ''' for the country model and Rounding for the digits.
        ''' </summary>
        Public NotInheritable Class Localization

            Public Shared ReadOnly Property DocumentsCountryModel As Ixleza.ElvaLia.Culture.CountryModels
                Get
                    Return Configuration(Of [Global].Localization.CountryOptions).O.DocumentsCountryModel
                End Get
            End Property

            Public Shared ReadOnly Property CurrencyDigits As Integer
                Get
                    Return Configuration(Of [Global].Localization.Rounding).O.CurrencyDigits
                End Get
            End Property

            ''' <summary>
            ''' Passes the currency to the CurrencyDigits overload of Rounding, while the
            ''' CurrencyDigits property above calls it without a currency; nothing here ties the two
            ''' values together.
            ''' </summary>
            Public Shared ReadOnly Property Digits(Currency As Ixleza.ElvaLia.Culture.Currencies) As Integer
                Get
                    Return Configuration(Of [Global].Localization.Rounding).O.CurrencyDigits(Currency)
                End Get
            End Property

        End Class

    End Class

End Namespace
