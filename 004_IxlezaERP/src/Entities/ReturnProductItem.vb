' Describes one product line being returned. It holds the delivery note product, an integer Reason
' code, a Double amount (so fractional quantities are allowed) and a free-text note, all of which
' the constructor requires.
Namespace Entities

    Public Class ReturnProductItem

#Region "Properties"

        Public Property DeliveryNoteProduct As DeliveryNoteProduct

        Public Property Reason As Integer

        Public Property Amount As Double

        Public Property Note As String

#End Region

#Region "Constructor"

        Public Sub New(deliveryNoteProduct As DeliveryNoteProduct, reason As Integer, amount As Double, note As String)

            Me.DeliveryNoteProduct = deliveryNoteProduct
            Me.Reason = reason
            Me.Amount = amount
            Me.Note = note
        End Sub

#End Region

    End Class

End Namespace
