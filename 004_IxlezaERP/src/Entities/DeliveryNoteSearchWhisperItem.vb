' Holds one delivery note row for a search suggestion list: its IDs, number, issue date, total, a
' second price and the currency, all set once through the constructor.
Namespace Entities
Public Class DeliveryNoteSearchWhisperItem

    Public Property ID As Integer
    Public Property GroupID As Integer
    Public Property DeliveryNoteNumber As String
    Public Property Issued As Date
    Public Property Total As Decimal
    Public Property PriceMJ As Decimal
    Public Property Currency As String

    ''' <summary>
    ''' The constructor takes currency before priceMJ, unlike the property order, so positional
    ''' callers must pass the currency string sixth and the decimal seventh.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal groupID As Integer, ByVal deliveryNoteNumber As String, ByVal issued As Date, ByVal total As Decimal, ByVal currency As String, ByVal priceMJ As Decimal)

        Me.ID = id
        Me.GroupID = groupID
        Me.DeliveryNoteNumber = deliveryNoteNumber
        Me.Issued = issued
        Me.Total = total
        Me.PriceMJ = priceMJ
        Me.Currency = currency
    End Sub
End Class
End Namespace
