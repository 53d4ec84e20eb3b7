' Links a document item by DocItemID to a general Confirmation and the quantity that confirmation
' covers; the constructor only copies its three arguments.
Imports Ixleza.ERP.General.Confirmation


Namespace Logistics
Public Class DocumentItemConfirmation


    Public Property DocItemID As Integer

    Public Property Confirmation As Confirmation

    Public Property Quantity As Double

    Public Sub New(docItemID As Integer, confirmation As Confirmation, quantity As Double)
        Me.DocItemID = docItemID
        Me.Confirmation = confirmation
        Me.Quantity = quantity
    End Sub

    Public Sub New()

    End Sub
End Class
End Namespace
