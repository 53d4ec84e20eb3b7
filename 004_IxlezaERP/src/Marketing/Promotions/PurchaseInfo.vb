' Carries purchased order lines and sums their prices. PurchasedItem is a read-only record set
' once by its constructor. It ties a line to its order, order date, catalog item and three product
' classification ids, and holds a quantity, a total price, a foreign total price, the currency and
' an exchange rate. PurchasedItems keeps these records in a SortedList under caller-chosen integer
' keys and totals either price column over all values on demand.
Imports Ixleza.ElvaLia.Culture

Namespace Marketing.Promotions
    Public Class PurchasedItem
        ''' <summary>
        ''' The -1 ids, the empty date, the unset currency and the exchange rate of 1 are only
        ''' initial values; the single constructor overwrites each of them.
        ''' </summary>
        Private _ID As Integer = -1
        Private _IDOrder As Integer = -1
        Private _OrderDate As Date = Nothing

        Private _IDCatalogItem As Integer = -1
        Private _IDProductGroup As Integer = -1
        Private _IDProductSubGroup As Integer = -1
        Private _IDProductSortiment As Integer = -1

        Private _Qty As Double = 0

        Private _TotalPrice As Double = 0
        Private _TotalPriceForeign As Double = 0
        Private _Currency As Currencies = Currencies._notset
        ''' <summary>
        ''' Stored exactly as given; no code here converts between TotalPrice and TotalPriceForeign
        ''' with it, so keeping these three values consistent is up to the caller.
        ''' </summary>
        Private _ExRate As Double = 1

        Public ReadOnly Property ID As Integer
            Get
                Return _ID
            End Get
        End Property
        Public ReadOnly Property IDOrder As Integer
            Get
                Return _IDOrder
            End Get
        End Property
        Public ReadOnly Property OrderDate As Date
            Get
                Return _OrderDate
            End Get
        End Property

        Public ReadOnly Property IDCatalogItem As Integer
            Get
                Return _IDCatalogItem
            End Get
        End Property
        Public ReadOnly Property IDProductGroup As Integer
            Get
                Return _IDProductGroup
            End Get
        End Property
        Public ReadOnly Property IDProductSubGroup As Integer
            Get
                Return _IDProductSubGroup
            End Get
        End Property
        Public ReadOnly Property IDProductSortiment As Integer
            Get
                Return _IDProductSortiment
            End Get
        End Property

        Public ReadOnly Property Qty As Double
            Get
                Return _Qty
            End Get
        End Property

        Public ReadOnly Property TotalPrice As Double
            Get
                Return _TotalPrice
            End Get
        End Property
        Public ReadOnly Property TotalPriceForeign As Double
            Get
                Return _TotalPriceForeign
            End Get
        End Property
        Public ReadOnly Property Currency As Currencies
            Get
                Return _Currency
            End Get
        End Property
        Public ReadOnly Property ExRate As Double
            Get
                Return _ExRate
            End Get
        End Property

        ''' <summary>
        ''' Assigns every field from its argument without checks; the record has no setters, so a
        ''' changed line means building a new instance.
        ''' </summary>
        Public Sub New(
                ByVal ID As Integer,
                ByVal IDOrder As Integer,
                ByVal OrderDate As Date,
                ByVal IDCatalogItem As Integer,
                ByVal IDProductGroup As Integer,
                ByVal IDProductSubGroup As Integer,
                ByVal IDProductSortiment As Integer,
                ByVal Qty As Double,
                ByVal TotalPrice As Double,
                ByVal TotalPriceForeign As Double,
                ByVal Currency As Currencies,
                ByVal ExRate As Double
            )
            Me._ID = ID
            Me._IDOrder = IDOrder
            Me._OrderDate = OrderDate

            Me._IDCatalogItem = IDCatalogItem
            Me._IDProductGroup = IDProductGroup
            Me._IDProductSubGroup = IDProductSubGroup
            Me._IDProductSortiment = IDProductSortiment

            Me._Qty = Qty
            Me._TotalPrice = TotalPrice
            Me._TotalPriceForeign = TotalPriceForeign
            Me._Currency = Currency
            Me._ExRate = ExRate
        End Sub
    End Class
    ''' <summary>
    ''' Keys are chosen by the caller when adding and need not match PurchasedItem.ID; a duplicate
    ''' key makes Add throw ArgumentException.
    ''' </summary>
    Public Class PurchasedItems
        Inherits SortedList(Of Integer, PurchasedItem)
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Sums TotalPrice over every value on each read, with no caching; lines priced 100 and
        ''' 50.5 give 150.5, and an empty list gives 0.
        ''' </summary>
        Public ReadOnly Property TotalAmount As Double
            Get
                Dim CheckAmount As Double = 0

                For Each LoopItem In Values
                    CheckAmount += LoopItem.TotalPrice
                Next

                Return CheckAmount
            End Get
        End Property
        ''' <summary>
        ''' Adds TotalPriceForeign of every line whatever its Currency, so lines in different
        ''' currencies are added as plain numbers; two lines of 20 and 30 give 50.
        ''' </summary>
        Public ReadOnly Property TotalAmountForeign As Double
            Get
                Dim CheckAmount As Double = 0

                For Each LoopItem In Values
                    CheckAmount += LoopItem.TotalPriceForeign
                Next

                Return CheckAmount
            End Get
        End Property
    End Class
End Namespace
