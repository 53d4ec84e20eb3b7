Namespace Prices.Product

    ''' <summary>
    ''' Cena katalogového produktu pro zákazníka: nákupní, prodejní a pultová cena v základní a cizí
    ''' měně, kurz a dílčí slevy v procentech.
    ''' </summary>
    <Serializable()>
    Public Class TemporaryCatalogItemPrice

        Public Sub New(ByVal IDProdukt As Integer)
            Me.IDProdukt = IDProdukt
        End Sub

        Public ReadOnly Property IDProdukt As Integer
        Public Property IDSkupina As Integer = -1
        Public Property CurrencyDigits As Integer = 2

        Public Property ExRate As Double = 1
        Public Property ExRateDivide As Boolean
        Public Property ExRateActionPrice As Double = 1

        Public Property DPHSazba As Integer
        Public Property CenaNakupni As Double
        Public Property CenaProdejni As Double
        Public Property CenaProdejniCizi As Double
        Public Property CenaPultova As Double
        Public Property CenaPultovaCizi As Double

        Public Property RabatZakladni As Double
        Public Property RabatSpecialni As Double
        Public Property RabatSkupina As Double
        Public Property RabatMnozstevni As Double
        Public Property RabatEshop As Double
        Public Property RabatDodatecny As Double

        ''' <summary>
        ''' Celková sleva: dílčí slevy se uplatní jedna po druhé, 10 % a 5 % dají 14,5 %.
        ''' </summary>
        Public ReadOnly Property RabatCelkem As Double
            Get
                Dim Zbytek As Double = 1
                For Each Rabat As Double In {RabatZakladni, RabatSpecialni, RabatSkupina, RabatMnozstevni, RabatEshop, RabatDodatecny}
                    Zbytek *= 1 - Rabat / 100
                Next
                Return (1 - Zbytek) * 100
            End Get
        End Property

    End Class

End Namespace
