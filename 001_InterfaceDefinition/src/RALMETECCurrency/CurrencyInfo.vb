Namespace RALMETECCurrency
    ''' <summary>
    ''' The culture library's currency description under the web shop's name.
    ''' </summary>
    <Serializable>
    Public Class CurrencyInfo
        Inherits Ixleza.ElvaLia.Culture.CurrencyInfo

        Public Sub New(ID As Ixleza.ElvaLia.Culture.Currencies, Name As String, Format As String, Symbol As String)
            MyBase.New(ID, Name, Format, Symbol)
        End Sub
    End Class
End Namespace
