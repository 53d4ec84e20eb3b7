' Holds the fixed pricing context of a document item: base and foreign currency, exchange rate,
' VAT rate and measurement unit.
Imports Ixleza.ElvaLia.Culture

Namespace Documents
Public Class DocumentItemBaseData

#Region "Properties"

    ''' <summary>
    ''' These initial values never survive, because the only constructor assigns every property.
    ''' </summary>
    Public ReadOnly Property IDCurrencyBase As Currencies = Currencies.[_notset]
    Public ReadOnly Property IDCurrencyForeign As Currencies = Currencies.[_notset]

    Public ReadOnly Property ExRate As Double = 1.0

    Public ReadOnly Property VATRate As Double = 0.0

    Public ReadOnly Property IDMeasurementUnit As Integer = -1

#End Region

#Region "Constructors"

    Public Sub New(IDCurrencyBase As Currencies, IDCurrencyForeign As Currencies, ExRate As Double, VATRate As Double, IDMeasurementUnit As Integer)

        'Currencies:                  MEM_DOC_HAND_AUTO, MEM_CUR_INPUT
        'ExRate, VATRate:             MEM_DOC_HAND_AUTO
        'IDMeasurementUnit:           MEM_DOC_HAND_AUTO, MEM_STP_DOCUMENT_ITEM, MEM_STP_DOCUMENT_ITEM_SERIAL, MEM_STP_DOCUMENT_ITEM_BIN, MEM_STP_DOCUMENT_ITEM_LOT
        Me.IDCurrencyBase = IDCurrencyBase
        ' Read-only auto-properties can be set only inside a constructor, so these values cannot
        ' change after creation.
        Me.IDCurrencyForeign = IDCurrencyForeign
        Me.ExRate = ExRate
        Me.VATRate = VATRate
        Me.IDMeasurementUnit = IDMeasurementUnit

    End Sub

#End Region

End Class
End Namespace
