' Records how promotion rewards were applied to order lines and totals those rewards.
' ExhaustedItem is a read-only record filled once through its constructor. It links a partner, a
' promotion, a promotion item and its reward, and an order and order line, and carries three
' status flags, two quantities and a reward amount. ExhaustedItems keeps these records in a
' SortedList under integer keys chosen by the caller. Its default indexed property sums the reward
' amounts for one reward id. Nothing in either class changes a record after it is built.
Namespace Marketing.Promotions
    Public Class ExhaustedItem
        Private _ID As Integer
        Private _CreationDate As Date

        Private _IDPartner As Integer
        Private _IDPromotion As Integer
        Private _IDPromotionItem As Integer
        Private _IDPromotionItemReward As Integer
        Private _IDOrder As Integer
        Private _IDOrderItem As Integer

        Private _Accepted As Boolean
        Private _Refused As Boolean
        Private _Temporary As Boolean
        ''' <summary>
        ''' Qty and RewardAmount are Double while QtyPromoItem is Integer; the initial zeros are
        ''' replaced by the constructor arguments.
        ''' </summary>
        Private _Qty As Double = 0
        Private _QtyPromoItem As Integer = 0
        Private _RewardAmount As Double = 0

        Public ReadOnly Property ID As Integer
            Get
                Return _ID
            End Get
        End Property
        Public ReadOnly Property CreationDate As Date
            Get
                Return _CreationDate
            End Get
        End Property
        Public ReadOnly Property IDPartner As Integer
            Get
                Return _IDPartner
            End Get
        End Property
        Public ReadOnly Property IDPromotion As Integer
            Get
                Return _IDPromotion
            End Get
        End Property
        Public ReadOnly Property IDPromotionItem As Integer
            Get
                Return _IDPromotionItem
            End Get
        End Property
        Public ReadOnly Property IDPromotionItemReward As Integer
            Get
                Return _IDPromotionItemReward
            End Get
        End Property

        Public ReadOnly Property IDOrder As Integer
            Get
                Return _IDOrder
            End Get
        End Property
        Public ReadOnly Property IDOrderItem As Integer
            Get
                Return _IDOrderItem
            End Get
        End Property

        Public ReadOnly Property Accepted As Boolean
            Get
                Return _Accepted
            End Get
        End Property
        Public ReadOnly Property Refused As Boolean
            Get
                Return _Refused
            End Get
        End Property
        Public ReadOnly Property Temporary As Boolean
            Get
                Return _Temporary
            End Get
        End Property

        Public ReadOnly Property Qty As Double
            Get
                Return _Qty
            End Get
        End Property
        Public ReadOnly Property QtyPromoItem As Integer
            Get
                Return _QtyPromoItem
            End Get
        End Property
        Public ReadOnly Property RewardAmount As Double
            Get
                Return _RewardAmount
            End Get
        End Property

        ''' <summary>
        ''' The only constructor sets every field from its argument without validation, so callers
        ''' must pass consistent ids and amounts; with no setters, the record cannot be altered
        ''' afterwards.
        ''' </summary>
        Public Sub New(
                ByVal ID As Integer,
                ByVal CreationDate As Date,
                ByVal IDPartner As Integer,
                ByVal IDPromotion As Integer,
                ByVal IDPromotionItem As Integer,
                ByVal IDPromotionItemReward As Integer,
                ByVal IDOrder As Integer,
                ByVal IDOrderItem As Integer,
                ByVal Accepted As Boolean,
                ByVal Refused As Boolean,
                ByVal Temporary As Boolean,
                ByVal Qty As Double,
                ByVal QtyPromoItem As Integer,
                ByVal RewardAmount As Double
            )
            Me._ID = ID
            Me._CreationDate = CreationDate

            Me._IDPartner = IDPartner
            Me._IDPromotion = IDPromotion
            Me._IDPromotionItem = IDPromotionItem
            Me._IDPromotionItemReward = IDPromotionItemReward
            Me._IDOrder = IDOrder
            Me._IDOrderItem = IDOrderItem

            Me._Accepted = Accepted
            Me._Refused = Refused
            Me._Temporary = Temporary
            Me._Qty = Qty
            Me._QtyPromoItem = QtyPromoItem
            Me._RewardAmount = RewardAmount
        End Sub
    End Class
    ''' <summary>
    ''' The key is supplied when adding and need not equal ExhaustedItem.ID; as a SortedList it
    ''' enumerates Values in ascending key order, and Add throws ArgumentException on a duplicate
    ''' key.
    ''' </summary>
    Public Class ExhaustedItems
        Inherits SortedList(Of Integer, ExhaustedItem)
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Because this property is Default, indexing the collection with an integer, as in
        ''' items(7), returns this Double total rather than a stored ExhaustedItem; reach entries
        ''' through Item or Values. Example: reward 7 with amounts 2.5 and 4, plus reward 9 with 10,
        ''' gives items(7) = 6.5; an id with no match, or an empty list, gives 0.
        ''' </summary>
        Default Public ReadOnly Property TotalAmountByReward(
                ByVal IDReward As Integer
            ) As Double
            Get
                Dim CheckAmount As Double = 0

                For Each LoopItem In Values
                    ' Matches on the reward id alone, across every partner, promotion and order
                    ' held in the list, and rescans all values on each call.
                    If LoopItem.IDPromotionItemReward = IDReward Then
                        CheckAmount += LoopItem.RewardAmount
                    End If
                Next

                Return CheckAmount
            End Get
        End Property
    End Class
End Namespace
