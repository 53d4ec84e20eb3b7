' Collects the outcome of a basket import. BasketImport starts with an empty list of
' BasketImportItem entries. Each entry records the imported code, the amount, the minimum order
' amount and a State of Success, Fail or MinimumOrderFail.
Namespace Entities
Public Class BasketImport
    Public Property Items() As List(Of BasketImportItem)

    Public Sub New()
        Me.Items = New List(Of BasketImportItem)
    End Sub
End Class

Public Class BasketImportItem
    Public Property Code() As String
    Public Property Manufacturer() As String
    Public Property Amount() As Double
    Public Property MinimumOrderAmount() As Double
    Public Property State() As States

    Public Enum States
        Success = 1
        Fail = 2
        MinimumOrderFail = 3
    End Enum

    ''' <summary>
    ''' Leaves Manufacturer as Nothing; the second constructor also sets it.
    ''' </summary>
    Public Sub New(code As String, amount As Double, minimumOrderAmount As Double, state As States)
        Me.Code = code
        Me.Amount = amount
        Me.MinimumOrderAmount = minimumOrderAmount
        Me.State = state
    End Sub

    Public Sub New(code As String, manufacturer As String, amount As Double, minimumOrderAmount As Double, state As States)
        Me.Code = code
        Me.Manufacturer = manufacturer
        Me.Amount = amount
        Me.MinimumOrderAmount = minimumOrderAmount
        Me.State = state
    End Sub
End Class
End Namespace
