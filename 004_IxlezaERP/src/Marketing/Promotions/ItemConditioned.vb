' Models one conditioned promotion element: purchase conditions that must be met, plus the rewards
' granted when they are. Each Condition counts how often it is met. It adds the current evaluation
' items (Params on the promotion's owner) to past purchased items admitted by the element's
' Evaluation, then divides the total by its required quantity or amount. The element's
' QtyAvailabile takes the smallest count over its conditions and subtracts grants already recorded
' as exhausted. Availability turns that into complete, partial or none. Conditions and rewards
' reach their element, its Promotion and that promotion's owner through Parent chains; the owner
' supplies ExRate, Params, PurchasedItems and ExhaustedItems, and the shared Delete functions
' remove rows by ID, logging any failure and returning False.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors
Imports System.Reflection
Namespace Marketing.Promotions


    Public Class ItemConditioned
        ''' <summary>
        ''' Only stores the given values. Conditions and Rewards start empty, and while Conditions
        ''' stays empty, QtyAvailabile returns 0 and Availability returns NotAvailable.
        ''' </summary>
        Public Sub New(Parent As Promotion, ID As Integer, Name As String, Description As String, Evaluation As EvaluationMethods, ApplicationOption As ApplicationOptions, RequireConfirmation As Boolean,
                       HideConditions As Boolean)
            _Parent = Parent
            _ID = ID
            _Name = Name
            _Description = Description
            _Evaluation = Evaluation
            _ApplicationOption = ApplicationOption
            _RequireConfirmation = RequireConfirmation
            _HideConditions = HideConditions
        End Sub
        ''' <summary>
        ''' Removes the element row, its condition rows (the table Condition.Delete uses) and its
        ''' reward rows (the table Reward.Delete uses) in one command batch, the last two matched
        ''' through ID_Spec. Returns True once the batch runs. Any exception is logged with this
        ''' method's identity and becomes False, so callers receive no exception.
        ''' </summary>
        Public Shared Function Delete(ID As Integer) As Boolean
            Try
                Using cmd As New SQLCommand
                    cmd.CommandText = "DELETE		SKLAD_Produkty_Akce_SPEC WHERE ID=" & ID & " " & _
                        "DELETE		SKLAD_Produkty_Akce_SPEC_Podminky WHERE ID_Spec=" & ID & " " & _
                        "DELETE		SKLAD_Produkty_Akce_SPEC_Polozky WHERE ID_Spec=" & ID & " "
                    cmd.ExecuteNonQuery()
                    Return True
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Decides which past purchases count toward a condition. CurrentDay admits those ordered
        ''' on today's calendar date, and PromotionRange admits those within the promotion's
        ''' validity dates. CurrentOrder and _NA admit none, so only the current evaluation items
        ''' count; CurrentOrder also makes QtyExhausted 0.
        ''' </summary>
        Public Enum EvaluationMethods
            _NA = -1
            CurrentDay = 1
            CurrentOrder = 2
            PromotionRange = 3
        End Enum
        Public Enum AccessibilityOptions
            _NA = -1
            Anywhere = 0
            EcommercePlatforms = 1
            InternalClients = 2
        End Enum
        ''' <summary>
        ''' ProvideOnce caps each condition's count at 1 however often it is met; ProvideUnlimited
        ''' passes the full count through.
        ''' </summary>
        Public Enum ApplicationOptions
            ProvideUnlimited = 0
            ProvideOnce = 1
        End Enum
        ''' <summary>
        ''' AvailableComplete means the element as a whole still has grants left; AvailablePartial
        ''' means at least one condition is met on its own.
        ''' </summary>
        Public Enum AvailabilityStates
            NotAvailable = 0
            AvailablePartial = 1
            AvailableComplete = 5
        End Enum
        Public Enum ReservationStatus
            Nesplneno = -1
            Nenastaveno = 0
            Akceptovano = 1
            Odmitnuto = 2
            JizCerpano = 99

        End Enum


        ''' <summary>
        ''' One requirement of the element: either a specific catalog item or a product group
        ''' branch, with a required quantity or amount. Its values are fixed at construction.
        ''' </summary>
        Public Class Condition
            Public Enum ConditionTypes
                ProductItem
                ProductGroup
            End Enum
            Public Enum ConditionOptions
                RequiredQuantity
                RequiredAmount
            End Enum
            ''' <summary>
            ''' Deletes only this condition's row, by its own ID, with the same log-and-return-False
            ''' handling as the element's Delete.
            ''' </summary>
            Public Shared Function Delete(ID As Integer) As Boolean
                Try
                    Using cmd As New SQLCommand
                        cmd.CommandText = "DELETE		SKLAD_Produkty_Akce_SPEC_Podminky WHERE ID=" & ID & " "
                        cmd.ExecuteNonQuery()
                        Return True
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Function
            ''' <summary>
            ''' Every count and conversion below dereferences this and its parents, so it must be
            ''' set before any of them is read.
            ''' </summary>
            Public ReadOnly Property Parent As ItemConditioned = Nothing
            Public ReadOnly Property ID As Integer = -1
            Public ReadOnly Property ConditionType As ConditionTypes = ConditionTypes.ProductItem
            Public ReadOnly Property ConditionOption As ConditionOptions = ConditionOptions.RequiredQuantity
            ''' <summary>
            ''' RequiredQty is used under RequiredQuantity and RequiredAmount under RequiredAmount.
            ''' A value of 0 or less makes the count 0.
            ''' </summary>
            Public ReadOnly Property RequiredQty As Double = 0
            Public ReadOnly Property RequiredQtyUnit As String = ""
            Public ReadOnly Property RequiredAmount As Double = 0
            ''' <summary>
            ''' Converts RequiredAmount with the owner's exchange rate: multiplied when Divide is
            ''' set, divided otherwise. With a rate of 2, an amount of 100 becomes 200 or 50. A rate
            ''' of 0 in the dividing branch gives an infinite or NaN Double rather than an
            ''' exception.
            ''' </summary>
            Public ReadOnly Property RequiredAmountForeign As Double
                Get
                    If Parent.Parent.Parent.ExRate.Divide Then
                        Return Me.RequiredAmount * Parent.Parent.Parent.ExRate.exRate
                    Else
                        Return Me.RequiredAmount / Parent.Parent.Parent.ExRate.exRate
                    End If
                End Get
            End Property
            ''' <summary>
            ''' Only the item constructor fills the catalog fields and only the group constructor
            ''' fills the group fields; the other set keeps -1 and empty strings.
            ''' </summary>
            Public ReadOnly Property IDCatalogItem As Integer = -1
            Public ReadOnly Property CatalogItemCode As String = String.Empty
            Public ReadOnly Property CatalogItemBrand As String = String.Empty
            Public ReadOnly Property CatalogItemName As String = String.Empty
            Public ReadOnly Property IDProductGroup As Integer = -1
            Public ReadOnly Property IDProductSubgroup As Integer = -1
            Public ReadOnly Property IDProductSortiment As Integer = -1
            Public ReadOnly Property ProductGroupName As String = String.Empty
            Public ReadOnly Property ProductSubgroupName As String = String.Empty
            Public ReadOnly Property ProductSortimentName As String = String.Empty

            ''' <summary>
            ''' Matches a product's group, subgroup and sortiment against this condition, where -1
            ''' means the level is not narrowed. Narrowing must run from the top down. All -1
            ''' matches anything, group alone compares the group, group and subgroup compare both,
            ''' and all three compare all three. Any other shape, such as a subgroup without a group
            ''' or an ID of 0, returns False. Example: a condition of 5/-1/-1 matches a product
            ''' 5/12/30 but not 6/12/30.
            ''' </summary>
            Public ReadOnly Property GroupMatches(IDGroup As Integer, IDSubgroup As Integer, IDSortiment As Integer) As Boolean
                Get
                    ' Item conditions keep all three IDs at -1, so this line would match
                    ' everything. The counting properties therefore call GroupMatches only for
                    ' group conditions.
                    If IDProductGroup = -1 And IDProductSubgroup = -1 And IDProductSortiment = -1 Then Return True
                    If IDProductGroup > 0 And IDProductSubgroup = -1 And IDProductSortiment = -1 Then
                        If IDProductGroup = IDGroup Then Return True Else Return False
                    ElseIf IDProductGroup > 0 And IDProductSubgroup > 0 And IDProductSortiment = -1 Then
                        If IDProductGroup = IDGroup And IDProductSubgroup = IDSubgroup Then Return True Else Return False
                    ElseIf IDProductGroup > 0 And IDProductSubgroup > 0 And IDProductSortiment > 0 Then
                        If IDProductGroup = IDGroup And IDProductSubgroup = IDSubgroup And IDProductSortiment = IDSortiment Then Return True Else Return False
                    End If

                    Return False
                End Get

            End Property
            ''' <summary>
            ''' Item constructor: ConditionType becomes ProductItem and the group IDs keep -1.
            ''' </summary>
            Public Sub New(Parent As ItemConditioned, ID As Integer, ConditionOption As ConditionOptions, RequiredQty As Double, RequiredQtyUnit As String, RequiredAmount As Double, IDCatalogItem As Integer, CatalogItemCode As String,
                           CatalogItemBrand As String, CatalogItemName As String)
                _Parent = Parent
                _ID = ID
                _ConditionType = ConditionTypes.ProductItem
                _ConditionOption = ConditionOption
                _RequiredQty = RequiredQty
                _RequiredQtyUnit = RequiredQtyUnit
                _RequiredAmount = RequiredAmount
                _IDCatalogItem = IDCatalogItem
                _CatalogItemCode = CatalogItemCode
                _CatalogItemBrand = CatalogItemBrand
                _CatalogItemName = CatalogItemName
            End Sub
            ''' <summary>
            ''' Group constructor: ConditionType becomes ProductGroup and IDCatalogItem keeps -1.
            ''' </summary>
            Public Sub New(Parent As ItemConditioned, ID As Integer, ConditionOption As ConditionOptions, RequiredQty As Double, RequiredQtyUnit As String, RequiredAmount As Double, IDProductGroup As Integer,
                           IDProductSubgroup As Integer, IDProductSortiment As Integer, ProductGroupName As String, ProductSubgroupName As String,
                           ProductSortimentName As String)
                _Parent = Parent
                _ID = ID
                _ConditionType = ConditionTypes.ProductGroup
                _ConditionOption = ConditionOption
                _RequiredQty = RequiredQty
                _RequiredQtyUnit = RequiredQtyUnit
                _RequiredAmount = RequiredAmount
                _IDProductGroup = IDProductGroup
                _IDProductSubgroup = IDProductSubgroup
                _IDProductSortiment = IDProductSortiment
                _ProductGroupName = ProductGroupName
                _ProductSubgroupName = ProductSubgroupName
                _ProductSortimentName = ProductSortimentName
            End Sub

            ''' <summary>
            ''' Counts how many times this condition is met. Quantity and price are summed from the
            ''' owner's current evaluation items and from the past purchases admitted by the
            ''' element's Evaluation. The sum is then divided by the requirement and rounded down.
            ''' The count is recomputed on every read, looping over both collections.
            ''' </summary>
            Public ReadOnly Property QtyAvailabile As Integer
                Get
                    Dim Result As Integer = 0
                    Dim ProvidedAmount As Double = 0
                    Dim ProvidedQty As Double = 0
                    ' Current items count whatever the Evaluation is. Item conditions match by
                    ' catalog ID, and group conditions match through GroupMatches.
                    For Each Param As PromoEvaluationItem In Parent.Parent.Parent.Params
                        Select Case ConditionType
                            Case ConditionTypes.ProductItem
                                If Param.IDCatalogItem = IDCatalogItem Then
                                    ProvidedAmount += Param.PriceTotal
                                    ProvidedQty += Param.Qty
                                End If
                            Case ConditionTypes.ProductGroup
                                If Me.GroupMatches(Param.IDProductGroup, Param.IDProductSubgroup, Param.IDProductSortiment) Then
                                    ProvidedAmount += Param.PriceTotal
                                    ProvidedQty += Param.Qty
                                End If
                        End Select
                    Next

                    ' ValidFrom and ValidTo may hold DBNull, and a missing bound is replaced by
                    ' the current moment. A missing start therefore admits only purchases from now
                    ' on, and a missing end stops the range at now. Both bounds are read once,
                    ' before the loop.
                    Dim DateFrom As DateTime = If(Parent.Parent.ValidFrom Is DBNull.Value, Date.Now(), Parent.Parent.ValidFrom)
                    Dim DateTo As DateTime = If(Parent.Parent.ValidTo Is DBNull.Value, Date.Now(), Parent.Parent.ValidTo)

                    For Each Item As PurchasedItem In Parent.Parent.Parent.PurchasedItems.Values
                        Select Case Parent.Evaluation
                            Case EvaluationMethods.CurrentDay
                                ' Compares day, month and year separately, so the time of day is
                                ' ignored. Date.Now is read anew for each part.
                                If Not Item.OrderDate.Day = Date.Now().Day Or Not Item.OrderDate.Month = Date.Now().Month Or Not Item.OrderDate.Year = Date.Now().Year Then Continue For
                            Case EvaluationMethods.PromotionRange
                                ' Both bounds are inclusive.
                                If Not Item.OrderDate >= DateFrom Or Not Item.OrderDate <= DateTo Then Continue For
                            ' CurrentOrder and _NA admit no past purchases here.
                            Case Else
                                Continue For
                        End Select
                        Select Case ConditionType
                            Case ConditionTypes.ProductItem
                                If Item.IDCatalogItem = IDCatalogItem Then
                                    ' The leading plus is unary plus, so this adds TotalPrice just
                                    ' as the group branch does.
                                    ProvidedAmount += +Item.TotalPrice
                                    ProvidedQty += Item.Qty
                                End If
                            Case ConditionTypes.ProductGroup
                                If Me.GroupMatches(Item.IDProductGroup, Item.IDProductSubGroup, Item.IDProductSortiment) Then
                                    ProvidedAmount += Item.TotalPrice
                                    ProvidedQty += Item.Qty
                                End If
                        End Select
                    Next
                    ' Any other option value falls to Case Else and yields 0. A quotient beyond
                    ' the Integer range makes CInt throw an OverflowException.
                    Select Case ConditionOption
                        Case ConditionOptions.RequiredAmount
                            ' A required value of 0 or less yields no grants, which also avoids
                            ' dividing by zero.
                            If Me.RequiredAmount > 0 Then
                                ' The values are divided as decimals and the quotient is rounded
                                ' down. An amount of 2500 against a required 1000 gives 2
                                ' grants.
                                Result = CInt(Math.Floor(CDec(ProvidedAmount) / CDec(Me.RequiredAmount)))
                            Else
                                Result = 0
                            End If
                        ' Quantity works like amount: 7 units against a required 3 give 2 grants,
                        ' and 2 units give 0.
                        Case ConditionOptions.RequiredQuantity
                            If Me.RequiredQty > 0 Then
                                Result = CInt(Math.Floor(CDec(ProvidedQty) / CDec(Me.RequiredQty)))
                            Else
                                Result = 0
                            End If
                        Case Else

                            Result = 0
                    End Select
                    ' ProvideOnce turns any positive count into 1, so the element's minimum over
                    ' its conditions is also at most 1. ProvideUnlimited and any other value
                    ' return the count unchanged.
                    Select Case Parent.ApplicationOption
                        Case ApplicationOptions.ProvideOnce
                            If Result > 0 Then
                                Return 1
                            Else
                                Return 0
                            End If
                        Case Else
                            Return Result
                    End Select
                End Get
            End Property
            ''' <summary>
            ''' Sums the money value of everything this condition matches, using the same sources
            ''' and date rules as QtyAvailabile but without dividing or capping. Example: under
            ''' CurrentDay, a matching current item of 300 and a matching purchase today of 200 give
            ''' 500.
            ''' </summary>
            Public ReadOnly Property RelatedPurchasedItemsValue As Double
                Get
                    Dim Result As Double = 0
                    For Each Param As PromoEvaluationItem In Parent.Parent.Parent.Params
                        Select Case ConditionType
                            Case ConditionTypes.ProductItem
                                If Param.IDCatalogItem = IDCatalogItem Then
                                    Result += Param.PriceTotal
                                End If
                            Case ConditionTypes.ProductGroup
                                If Me.GroupMatches(Param.IDProductGroup, Param.IDProductSubgroup, Param.IDProductSortiment) Then
                                    Result += Param.PriceTotal
                                End If
                        End Select
                    Next

                    ' Here the date filter is chosen once, outside the loop. For CurrentOrder and
                    ' _NA no branch runs, so only the current items are summed.
                    Select Case Parent.Evaluation
                        Case EvaluationMethods.CurrentDay
                            For Each Item As PurchasedItem In Parent.Parent.Parent.PurchasedItems.Values
                                If Item.OrderDate.Day = Date.Now().Day And Item.OrderDate.Month = Date.Now().Month And Item.OrderDate.Year = Date.Now().Year Then


                                    Select Case ConditionType
                                        Case ConditionTypes.ProductItem
                                            If Item.IDCatalogItem = IDCatalogItem Then
                                                Result += Item.TotalPrice
                                            End If
                                        Case ConditionTypes.ProductGroup
                                            If Me.GroupMatches(Item.IDProductGroup, Item.IDProductSubGroup, Item.IDProductSortiment) Then
                                                Result += Item.TotalPrice
                                            End If
                                    End Select
                                End If
                            Next
                        Case EvaluationMethods.PromotionRange

                            ' The bounds are computed only in this branch; DBNull becomes the
                            ' current moment, as in QtyAvailabile.
                            Dim DateFrom As DateTime = If(Parent.Parent.ValidFrom Is DBNull.Value, Date.Now(), Parent.Parent.ValidFrom)
                            Dim DateTo As DateTime = If(Parent.Parent.ValidTo Is DBNull.Value, Date.Now(), Parent.Parent.ValidTo)
                            For Each Item As PurchasedItem In Parent.Parent.Parent.PurchasedItems.Values
                                If Item.OrderDate >= DateFrom And Item.OrderDate <= DateTo Then

                                    Select Case ConditionType
                                        Case ConditionTypes.ProductItem
                                            If Item.IDCatalogItem = IDCatalogItem Then
                                                Result += Item.TotalPrice
                                            End If
                                        Case ConditionTypes.ProductGroup
                                            If Me.GroupMatches(Item.IDProductGroup, Item.IDProductSubGroup, Item.IDProductSortiment) Then
                                                Result += Item.TotalPrice
                                            End If
                                    End Select


                                End If
                            Next
                    End Select

                    Return Result
                End Get
            End Property
        End Class
        ''' <summary>
        ''' A benefit granted by the element, either a product or a service item, with price and
        ''' discount data. Unlike Condition, every value except Parent can be changed after
        ''' construction.
        ''' </summary>
        Public Class Reward
            ''' <summary>
            ''' Deletes one reward row by its own ID. Failures are logged and return False.
            ''' </summary>
            Public Shared Function Delete(ID As Integer) As Boolean
                Try
                    Using cmd As New SQLCommand
                        cmd.CommandText = "DELETE		SKLAD_Produkty_Akce_SPEC_Polozky WHERE ID=" & ID & " "
                        cmd.ExecuteNonQuery()
                        Return True
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Function
            Public Enum RewardTypes
                _na = -1
                ProductItem = 1
                ServiceItem = 2
            End Enum
            Public Enum ServiceItemApplications
                ApplyItem
                ApplyPercent
                ApplyAmount
            End Enum
            Public ReadOnly Property Parent As ItemConditioned
            Public Property ID As Integer = -1
            Public Property IDCatalogItem As Integer = -1
            Public Property Qty As Double = 0
            Public Property Price As Double = 0
            ''' <summary>
            ''' Converts Price the same way RequiredAmountForeign does: multiplied by the rate when
            ''' Divide is set, divided otherwise.
            ''' </summary>
            Public ReadOnly Property PriceForeign As Double
                Get
                    If Parent.Parent.Parent.ExRate.Divide Then
                        Return Me.Price * Parent.Parent.Parent.ExRate.exRate
                    Else
                        Return Me.Price / Parent.Parent.Parent.ExRate.exRate
                    End If
                End Get
            End Property
            Public Property ServiceItemApplication As ServiceItemApplications = ServiceItemApplications.ApplyItem
            Public Property DiscountAmount As Double = 0
            ''' <summary>
            ''' Applies the same conversion to DiscountAmount. DiscountPercent gets no conversion.
            ''' </summary>
            Public ReadOnly Property DiscountAmountForeign As Double
                Get
                    If Parent.Parent.Parent.ExRate.Divide Then
                        Return Me.DiscountAmount * Parent.Parent.Parent.ExRate.exRate
                    Else
                        Return Me.DiscountAmount / Parent.Parent.Parent.ExRate.exRate
                    End If
                End Get
            End Property
            Public Property DiscountPercent As Double = 0
            Public Property RewardType As RewardTypes = RewardTypes._na
            Public Property CatalogItemCode As String = String.Empty
            Public Property CatalogItemBrand As String = String.Empty
            Public Property CatalogItemName As String = String.Empty
            ''' <summary>
            ''' Assigns through the public setters, except Parent, which is read-only and is set
            ''' through its backing field.
            ''' </summary>
            Public Sub New(Parent As ItemConditioned, ID As Integer, RewardType As RewardTypes, IDCatalogItem As Integer, Qty As Double, Price As Double, DiscountAmount As Double,
                           DiscountPercent As Double,
                           ServiceItemApplication As ServiceItemApplications, CatalogItemCode As String, CatalogItemBrand As String, CatalogItemName As String)
                _Parent = Parent
                Me.ID = ID
                Me.RewardType = RewardType
                Me.Qty = Qty
                Me.Price = Price
                Me.DiscountAmount = DiscountAmount
                Me.DiscountPercent = DiscountPercent
                Me.ServiceItemApplication = ServiceItemApplication
                Me.IDCatalogItem = IDCatalogItem
                Me.CatalogItemCode = CatalogItemCode
                Me.CatalogItemBrand = CatalogItemBrand
                Me.CatalogItemName = CatalogItemName
            End Sub
        End Class
        Public Enum ApplyStatuses
            None
            Confirm
            Deliver
        End Enum

        Public Property ApplyStatus As ApplyStatuses = ApplyStatuses.None
        ''' <summary>
        ''' Returns AvailableComplete when the element still has grants left after the exhausted
        ''' ones. Otherwise it returns AvailablePartial when any single condition is met at least
        ''' once, which includes the case where every condition is met but all grants are used up.
        ''' Otherwise it returns NotAvailable. Each condition's count is computed inside
        ''' QtyAvailabile and again in the loop.
        ''' </summary>
        Public ReadOnly Property Availability As AvailabilityStates
            Get
                If QtyAvailabile > 0 Then Return AvailabilityStates.AvailableComplete
                For Each Cond As Condition In Conditions.Values
                    If Cond.QtyAvailabile > 0 Then
                        Return AvailabilityStates.AvailablePartial

                    End If
                Next
                Return AvailabilityStates.NotAvailable
            End Get
        End Property
        ''' <summary>
        ''' Takes the smallest count over all conditions, because the condition met least often
        ''' limits the element. It then subtracts QtyExhausted and clamps the result at 0. Example:
        ''' conditions giving 3 and 2, with 1 exhausted, yield 1; with 4 exhausted they yield 0. The
        ''' First flag seeds the minimum with the first condition's count so that the initial 0 does
        ''' not win.
        ''' </summary>
        Public ReadOnly Property QtyAvailabile As Integer
            Get
                Dim Result As Integer = 0
                Dim First As Boolean = False
                For Each Cond As Condition In Conditions.Values
                    If First = False Then
                        Result = Cond.QtyAvailabile
                        First = True
                    Else
                        Dim TempValue As Integer = Cond.QtyAvailabile
                        If TempValue < Result Then Result = TempValue
                    End If
                Next
                Result -= QtyExhausted
                If Result < 0 Then
                    Return 0
                Else
                    Return Result
                End If
            End Get
        End Property
        ''' <summary>
        ''' CurrentOrder always yields 0, so past grants never reduce its count. Otherwise this sums
        ''' QtyPromoItem over the owner's exhausted records whose IDPromotionItem equals this ID,
        ''' taking only the first record seen for each IDOrder. Example: records for order 10 (qty
        ''' 1), order 10 (qty 1) and order 11 (qty 2) give 3.
        ''' </summary>
        Public ReadOnly Property QtyExhausted As Integer
            Get
                If Evaluation = EvaluationMethods.CurrentOrder Then Return 0
                Dim UsedIDOrders As New List(Of Integer)
                Dim Result As Integer = 0
                For Each ex As ExhaustedItem In Parent.Parent.ExhaustedItems.Values
                    If ex.IDPromotionItem = ID Then
                        If Not UsedIDOrders.Contains(ex.IDOrder) Then
                            UsedIDOrders.Add(ex.IDOrder)
                            Result += ex.QtyPromoItem
                        End If
                    End If
                Next
                Return Result
            End Get
        End Property
        ''' <summary>
        ''' Adds up each condition's matched value, so a purchase that matches two conditions is
        ''' counted once for each of them.
        ''' </summary>
        Public ReadOnly Property RelatedPurchasedItemsValue As Double
            Get
                Dim Result As Double = 0
                For Each Cond As Condition In Conditions.Values
                    Result += Cond.RelatedPurchasedItemsValue
                Next
                Return Result
            End Get
        End Property

        ''' <summary>
        ''' ValidFrom and ValidTo on this Promotion bound PromotionRange, and the Promotion's own
        ''' Parent supplies ExhaustedItems, Params, PurchasedItems and ExRate.
        ''' </summary>
        Public ReadOnly Property Parent As Promotion
        ''' <summary>
        ''' QtyExhausted compares this against IDPromotionItem on the exhausted records.
        ''' </summary>
        Public ReadOnly Property ID As Integer
        Public ReadOnly Property Name As String = String.Empty
        Public ReadOnly Property Description As String = String.Empty
        Public ReadOnly Property Evaluation As EvaluationMethods = EvaluationMethods._NA
        Public ReadOnly Property ApplicationOption As ApplicationOptions = ApplicationOptions.ProvideUnlimited
        Public ReadOnly Property RequireConfirmation As Boolean = False
        ''' <summary>
        ''' Keyed by integer and enumerated in ascending key order. The order does not change
        ''' QtyAvailabile, which takes a minimum.
        ''' </summary>
        Public ReadOnly Property Conditions As New SortedList(Of Integer, Condition)
        Public ReadOnly Property Rewards As New SortedList(Of Integer, Reward)
        Public ReadOnly Property HideConditions As Boolean = False
        ''' <summary>
        ''' Starts at Nesplneno; the constructor does not assign it.
        ''' </summary>
        Public ReadOnly Property PartnerStatus As ReservationStatus = ReservationStatus.Nesplneno

    End Class
End Namespace
