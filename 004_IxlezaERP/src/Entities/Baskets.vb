' Lists baskets and reports which one is selected: the first BasketItem flagged IsSelected
' supplies SelectedBasketID, and each item carries its own name and item count.
Namespace Entities
<Serializable>
Public Class Baskets

#Region "Properties"

    Public Property Items() As List(Of BasketItem)

    Public ReadOnly Property SelectedBasketID() As Integer
        Get
            ' Stays -1 when the list is empty or no item is flagged; items [3 unselected, 7
            ' selected, 9 selected] yield 7 because Find returns the first match.
            Dim basketID As Integer = -1

            If Items.Find(Function(x) x.IsSelected = True) IsNot Nothing Then
                basketID = Items.Find(Function(x) x.IsSelected = True).ID
            End If

            Return basketID
        End Get
    End Property

    Public Property UnsortedBasketItemsCount() As Double

#End Region

#Region "Constructors"

    Public Sub New()
        Me.Items = New List(Of BasketItem)
    End Sub

#End Region

End Class

<Serializable>
Public Class BasketItem

#Region "Properties"

    Public Property ID() As Integer
    Public Property Name() As String
    Public Property IsSelected() As Boolean
    Public Property ItemsCount() As Double

#End Region

#Region "Constructors"

    Public Sub New(ByVal id As Integer, ByVal name As String, ByVal isSelected As Boolean, ByVal itemsCount As Double)
        Me.ID = id
        Me.Name = name
        Me.IsSelected = isSelected
        Me.ItemsCount = itemsCount
    End Sub

#End Region

#Region "Nested Classes"

#End Region

#Region "Enumerations"

    Public Enum PriceOfferDiscountCalculationTypes

#Region "Values"

        ''' <summary>
        ''' No member is 0, so a field of this enum left at its default holds an unnamed value.
        ''' </summary>
        _NA = -1

        PurchasePriceSurcharge = 1
        RetailPriceDiscount = 2

#End Region

    End Enum

#End Region

End Class
End Namespace
