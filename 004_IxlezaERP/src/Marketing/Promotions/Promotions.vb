' Loads the promotions a partner may use, with their conditioned items, conditions and rewards,
' plus the partner's order lines and promotion use records. Promotions is a SortedList keyed by
' promotion ID. Its constructor stores the PromoEvaluation parameters and accessibility, then runs
' LoadData on the calling thread or on a BackgroundWorker. LoadData fixes currencies and the
' exchange rate and calls LoadPromotions; only for a partner ID above 0 does it then call
' LoadPurchasedItems and LoadExhaustedItems, which need the promotions already loaded, and set
' each item's ApplyStatus. Cancel sets a flag checked between these steps and suppresses
' DataLoadingFinished, and Dispose cancels and empties every collection.
Imports System.ComponentModel
Imports Microsoft.Data.SqlClient
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Culture.ExRates
Imports Ixleza.ERP.Partners
Imports Ixleza.ElvaLia.Culture.ExRates
Imports Ixleza.ElvaLia.SQLClient
Imports SQLCommand = Ixleza.ElvaLia.SQLClient.SQLCommand
Imports Currency = Ixleza.ERP.Culture.Currency
Imports ExchangeRate = Ixleza.ERP.Culture.ExRates.ExchangeRate

Namespace Marketing.Promotions


    Public Class Promotions
        Inherits SortedList(Of Integer, Promotion)
        Implements IDisposable

        'Property which triggered the collection (search options)
        Private _Params As PromoEvaluation
        Public ReadOnly Property Params() As PromoEvaluation
            Get
                Return _Params
            End Get
        End Property

        ' ========================================================================
        ' Options of item accessibility
        ' Defines location from where can be item accessed by partners
        ' ========================================================================
        Private _Accessibility As ItemConditioned.AccessibilityOptions = ItemConditioned.AccessibilityOptions.Anywhere
        Public ReadOnly Property Accessibility() As ItemConditioned.AccessibilityOptions
            Get
                Return _Accessibility
            End Get
        End Property

        ' ========================================================================
        ' Collection work
        ' ========================================================================
        Private iCurrencyForeign As CurrencyInfo
        Private iCurrencyBase As CurrencyInfo
        Private iExRate As ExchangeRate

        ''' <summary>
        ''' These three values are assigned by LoadData. They are Nothing before it runs and may
        ''' still be Nothing just after New returns when loading is asynchronous.
        ''' </summary>
        Public ReadOnly Property CurrencyForeign() As CurrencyInfo
            Get
                Return iCurrencyForeign
            End Get
        End Property
        Public ReadOnly Property CurrencyBase() As CurrencyInfo
            Get
                Return iCurrencyBase
            End Get
        End Property
        Public ReadOnly Property ExRate() As ExchangeRate
            Get
                Return iExRate
            End Get
        End Property

        ' ========================================================================
        ' Support of loading in backgroud thread
        ' ========================================================================
        Private WithEvents BGLoader As BackgroundWorker


        ' ========================================================================
        ' Events (is used BackgroundWorker)
        ' ========================================================================
        Public Event DataLoadingStarted()
        Public Event DataLoadingProgress(ByVal Percent As Integer, ByVal Info As String)
        ''' <summary>
        ''' Raised only when loading ends without Cancel having been called: from the constructor on
        ''' the synchronous path, or from RunWorkerCompleted on the asynchronous one.
        ''' </summary>
        Public Event DataLoadingFinished()

        ' ========================================================================
        ' Cancelation 'reason
        ' ========================================================================
        Private Cancelled As Boolean = False

        ' ========================================================================
        ' Cancelation the doing work
        ' ========================================================================
        Public Sub Cancel()

            ' LoadData checks only this flag, not the worker's CancellationPending, so
            ' cancellation takes effect at its next check, and a query already running completes
            ' first.
            Cancelled = True

            ' ------------------------------------------------------------------------
            ' Work is loaded in background
            ' ------------------------------------------------------------------------
            If Not BGLoader Is Nothing Then
                If BGLoader.IsBusy Then
                    BGLoader.CancelAsync()
                End If
            End If
        End Sub

        ''' <summary>
        ''' With LoadAsync True the BackgroundWorker is started and New returns at once, leaving the
        ''' collection empty until DataLoadingFinished. With False, loading runs on the calling
        ''' thread and New returns with the data in place.
        ''' </summary>
        Public Sub New(ByVal params As PromoEvaluation, LoadAsync As Boolean, ByVal Accessibility As ItemConditioned.AccessibilityOptions)
            MyBase.New()

            ' LoadData reads Params and Accessibility, so both are stored before any loading
            ' starts.
            _Params = params
            _Accessibility = Accessibility

            ' Raised while the object is still being constructed, before the caller holds a
            ' reference to it.
            RaiseEvent DataLoadingStarted()

            If LoadAsync Then

                BGLoader = New BackgroundWorker()
                BGLoader.WorkerReportsProgress = True
                ' Cancellation support must be on, because CancelAsync throws
                ' InvalidOperationException on a worker without it.
                BGLoader.WorkerSupportsCancellation = True

                ' DoWork runs LoadData on a thread-pool thread. RunWorkerCompleted then runs on
                ' the synchronization context that was current when RunWorkerAsync was called.
                BGLoader.RunWorkerAsync()
            Else
                LoadData()
                If Not Cancelled Then
                    RaiseEvent DataLoadingFinished()
                End If
            End If

        End Sub
        ''' <summary>
        ''' An exception escaping LoadData here is stored by the BackgroundWorker in e.Error. The
        ''' completion handler below raises DataLoadingFinished without looking at it.
        ''' </summary>
        Private Sub BGLoader_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGLoader.DoWork

            LoadData()

        End Sub
        Private Sub BGLoader_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGLoader.ProgressChanged
        End Sub
        ''' <summary>
        ''' Runs after every background load, including a cancelled one. The Cancelled check keeps a
        ''' cancelled load from being reported as finished.
        ''' </summary>
        Private Sub BGLoader_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGLoader.RunWorkerCompleted

            If Not Cancelled Then
                RaiseEvent DataLoadingFinished()
            End If

        End Sub
        ''' <summary>
        ''' Returns False as soon as a cancellation is seen and True otherwise. The steps run in
        ''' this order because LoadPurchasedItems and LoadExhaustedItems build their promotion ID
        ''' lists from the already loaded Values.
        ''' </summary>
        Private Function LoadData() As Boolean

            ' ------------------------------------------------------------------------
            ' Currency differ check
            ' ------------------------------------------------------------------------
            If Params.IDPartner > 0 Then

                ' ------------------------------------------------------------------------
                ' Currency differ determination
                ' ------------------------------------------------------------------------
                iCurrencyBase = Currency.Info
                ' With a partner, the foreign currency is the one recorded on the partner. Without
                ' one, both currencies are the base currency.
                iCurrencyForeign = Currency.Info(Partner.IDCurrency(Params.IDPartner))
                ' The rate is looked up for InvoiceFromTo with the foreign currency ID and the
                ' partner ID, which is passed even when it is 0 or below.
                iExRate = ExchangeRate.GetExRate(ExRatePurposes.InvoiceFromTo, CurrencyForeign.ID, Params.IDPartner)
            Else
                iCurrencyBase = Currency.Info
                iCurrencyForeign = Currency.Info
                iExRate = ExchangeRate.GetExRate(ExRatePurposes.InvoiceFromTo, CurrencyForeign.ID, Params.IDPartner)
            End If

            ' Every cancellation check sits between whole steps, so a cancelled load may leave the
            ' collection partly filled.
            LoadPromotions()
            If Cancelled Then
                Return False
            End If

            ' Order history, promotion use and apply statuses are handled only for a partner ID
            ' above 0. Otherwise no item's ApplyStatus is set here.
            If Params.IDPartner > 0 Then
                LoadPurchasedItems()
                If Cancelled Then
                    Return False
                End If

                LoadExhaustedItems()
                If Cancelled Then
                    Return False
                End If

                ' ------------------------------------------------------------------------
                ' 1st check of availability for promotion individual items
                ' ------------------------------------------------------------------------
                For Each oPromo In Values
                    For Each oItem In oPromo.ConditionedItems.Values
                        ' Only AvailableComplete items become applicable: those needing partner
                        ' confirmation get Confirm and the rest get Deliver. Every other
                        ' availability state gets None.
                        If oItem.Availability = ItemConditioned.AvailabilityStates.AvailableComplete Then
                            If oItem.RequireConfirmation Then
                                oItem.ApplyStatus = ItemConditioned.ApplyStatuses.Confirm
                            Else
                                oItem.ApplyStatus = ItemConditioned.ApplyStatuses.Deliver
                            End If
                        Else
                            oItem.ApplyStatus = ItemConditioned.ApplyStatuses.None
                        End If
                    Next
                Next

                If Cancelled Then
                    Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Runs two queries on one command. The first loads promotions that are current and
        ''' permitted for Params.IDPartner and collects their IDs. The second runs only when any
        ''' were found and loads their conditioned items with conditions and rewards. Errors are
        ''' logged, and whatever was loaded before the failure stays in the collection.
        ''' </summary>
        Private Sub LoadPromotions()
            Try
                Dim sIDs As String = ""

                Using cmd As New SQLCommand
                    Dim dbr As SqlDataReader = Nothing

                    ' -------------------------------------------------------------------------
                    ' Promotion cols
                    ' -------------------------------------------------------------------------
                    Dim _sqlPromotion As String = ""
                    _sqlPromotion &= vbCrLf & "SELECT     SKLAD_Produkty_Akce.ID, "
                    _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_Produkty_Akce.Datum_Od , "
                    _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_Produkty_Akce.Datum_Do , "
                    _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_Produkty_Akce.Nazev , "

                    _sqlPromotion &= vbCrLf & "           CASE "
                    ' Povoleno decides visibility by comparing the partner's state row with the
                    ' StavAkce values; with no row the state reads -1. _NA admits the promotion
                    ' only when Potvrdit_Odberatele is 0, Povoleno admits it and Zakazano excludes
                    ' it. A state matching none of these excludes it.
                    _sqlPromotion &= vbCrLf & "               WHEN SKLAD_Produkty_Akce.Potvrdit_Odberatele=1 AND isnull(StavAkceOdberatel.Stav,-1) = " & StavAkce._NA & " THEN 0  "
                    _sqlPromotion &= vbCrLf & "               WHEN SKLAD_Produkty_Akce.Potvrdit_Odberatele=0 AND isnull(StavAkceOdberatel.Stav,-1) = " & StavAkce._NA & " THEN 1  "
                    _sqlPromotion &= vbCrLf & "               WHEN isnull(StavAkceOdberatel.Stav,-1) = " & StavAkce.Povoleno & " THEN 1  "
                    _sqlPromotion &= vbCrLf & "               WHEN isnull(StavAkceOdberatel.Stav,-1) = " & StavAkce.Zakazano & " THEN 0  "
                    _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "ELSE 0 END as Povoleno "
                    _sqlPromotion &= vbCrLf & "FROM		SKLAD_Produkty_Akce with (nolock) "

                    ' -------------------------------------------------------------------------
                    ' Join permission to promotion
                    ' -------------------------------------------------------------------------
                    _sqlPromotion &= vbCrLf & "           LEFT JOIN "
                    ' Filtering the state table by partner inside the derived table keeps the LEFT
                    ' JOIN from dropping promotions the partner has no row for.
                    _sqlPromotion &= vbCrLf & "           (SELECT ID, ID_Akce, Stav FROM SKLAD_Produkty_Akce_Odberatele with (nolock) WHERE  ID_Kontakt=" & Params.IDPartner & ") StavAkceOdberatel ON SKLAD_Produkty_Akce.ID = StavAkceOdberatel.ID_Akce "

                    ' -------------------------------------------------------------------------
                    ' Promotion conditions
                    ' -------------------------------------------------------------------------
                    _sqlPromotion &= vbCrLf & "WHERE      SKLAD_Produkty_Akce.Datum_Od<=GETDATE() and (SKLAD_Produkty_Akce.Datum_Do>=GETDATE() OR SKLAD_Produkty_Akce.Datum_Do is null) "

                    ' A promotion is current when Datum_Od has passed and Datum_Do is still ahead
                    ' or NULL, which makes it open-ended. The outer SELECT keeps only rows with
                    ' Povoleno = 1.
                    cmd.CommandText = "SELECT * FROM (" & _sqlPromotion & ") DTBL WHERE Povoleno = 1 "
                    dbr = cmd.ExecuteReader()
                    While dbr.Read()
                        Dim oPromo As New Promotion(Me,
                                                        CInt(dbr("ID")),
                                                        CStr(dbr("Nazev")),
                                                        dbr("Datum_Od"),
                                                        dbr("Datum_Do"))
                        ' Keyed by promotion ID, so item rows below can reach their parent through
                        ' Me(IDPromotion). The IDs also go into sIDs as a comma list for the IN
                        ' clause; promotions 4, 7 and 9 give "4,7,9".
                        Me.Add(oPromo.ID, oPromo)
                        ' Creation of list of promotion id's
                        If sIDs.Length = 0 Then
                            sIDs &= oPromo.ID
                        Else
                            sIDs &= "," & oPromo.ID
                        End If
                    End While
                    ' The reader is closed before the same command runs the item query.
                    dbr.Close()

                    ' -------------------------------------------------------------------------
                    ' Load items conditions
                    ' -------------------------------------------------------------------------
                    If Count > 0 Then

                        ' -------------------------------------------------------------------------
                        ' Item cols 
                        ' -------------------------------------------------------------------------
                        _sqlPromotion = ""
                        ' Column aliases are read by name in the loop below, so renaming one here
                        ' must be matched there.
                        _sqlPromotion &= vbCrLf & "SELECT		Items.ID							as ItemID, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Items.IDAkce,-1)		        as ItemIDPromotion, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Items.Nazev,'')				as ItemName, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Items.Popis,'')				as ItemsDesc, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Items.IDEvaluation,-1)		as ItemEvaluation, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Items.PartnerMustConfirm,0)	as ItemRequireConfirmation, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Items.HideCondition,0)		as ItemHideCondition, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Items.Application,0)		    as ItemApplication, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "-- ************* Conditions ************* "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Conditions.ID,-1)			            as ConditionID, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Conditions.ID_Typ,0)			            as ConditionType, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Conditions.IDOption,0)	                as ConditionOption, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Conditions.Mnozstvi,0.00)	            as ConditionQty, "
                        ' The quantity unit is a fixed 'x' for every condition, not read from the
                        ' table.
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "'x'		                                        as ConditionQtyUnit, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Conditions.Castka,0.00)	                as ConditionAmount, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "-- ************* Conditions by direct catalog item ************* "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Conditions.IDSkupina,-1)				    as ConditionIDCatalogItem, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(ConditionProducts.Kod_Zbozi,'')			as ConditionCatalogItemCode, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(ConditionProducts.TecDoc_BrandName,'')	as ConditionCatalogItemBrand, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(ConditionProductsNames.Nazev,'')		    as ConditionCatalogItemName, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "-- ************* Conditions by product group item ************* "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Conditions.IDPSkupina,-1)				as ConditionIDProductGroup, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Conditions.IDPPodskupina,-1)			    as ConditionIDProductSubgroup, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Conditions.IDSortiment,-1)			    as ConditionIDProductSortiment, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(ConditionGroups.Nazev,'')				as ConditionProductGroupName, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(ConditionSubgroups.Nazev,'')			    as ConditionProductSubgroupName, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(ConditionSortiments.Nazev,'')			as ConditionProductSortimentName, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "-- ************* Rewards *************  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Rewards.ID,-1)				as RewardID, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Rewards.ID_Typ,-1)			as RewardType, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Rewards.IDSkupina,-1)		as RewardCatalogItemID, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Rewards.Mnozstvi,0.0)		as RewardQty, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Rewards.Cena,0.0)			as RewardPrice, "
                        ' Reward text depends on Rewards.ID_Typ. Type 1 takes the reward product's
                        ' code, brand, and name joined with Nazev_2. Type 2 takes the code and
                        ' Nazev_2 only. Type 3 gets no code or brand and the translated "Sleva" as
                        ' its name. Any other type matches no branch, so these columns are NULL,
                        ' which reads as "" through ToString below.
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "CASE  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & vbTab & "WHEN Rewards.ID_Typ = 1 THEN isnull(RewardProducts.Kod_Zbozi,'')  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & vbTab & "WHEN Rewards.ID_Typ = 2 THEN isnull(RewardProducts.Kod_Zbozi,'')  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & vbTab & "WHEN Rewards.ID_Typ = 3 THEN '' "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "END as RewardProductCode, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "CASE  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & vbTab & "WHEN Rewards.ID_Typ = 1 THEN isnull(RewardProducts.TecDoc_BrandName,'')  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & vbTab & "WHEN Rewards.ID_Typ = 2 THEN ''  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & vbTab & "WHEN Rewards.ID_Typ = 3 THEN '' "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "END as RewardProductBrand, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "CASE  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & vbTab & "WHEN Rewards.ID_Typ = 1 THEN ltrim(rtrim(isnull(RewardProductsNames.Nazev,'') + ' ' + isnull(RewardProducts.Nazev_2,''))) "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & vbTab & "WHEN Rewards.ID_Typ = 2 THEN isnull(RewardProducts.Nazev_2 ,'') "
                        ' Single quotes in the translated text are doubled so it stays one valid
                        ' SQL string literal.
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & vbTab & "WHEN Rewards.ID_Typ = 3 THEN '" & Replace(Translation.Translator.TranslateObject("Sleva"), "'", "''") & "' "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "END as RewardProductName, "

                        ' A NULL ServiceItemApplication falls back to ApplyItem.
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Rewards.ServiceItemApplication," & ItemConditioned.Reward.ServiceItemApplications.ApplyItem & ")	as ServiceItemApplication, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Rewards.DiscountPercent,0.0)		as RewardDiscountPercent, "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "isnull(Rewards.DiscountAmount,0.0)		as RewardDiscountAmount "
                        ' -------------------------------------------------------------------------
                        ' Join for search promotion items of promotion
                        ' -------------------------------------------------------------------------
                        _sqlPromotion &= vbCrLf & "FROM		SKLAD_Produkty_Akce_SPEC Items "
                        ' These LEFT JOINs multiply rows: an item with 2 conditions and 3 rewards
                        ' comes back as 6 rows. The loop below folds them back into one item with
                        ' 2 conditions and 3 rewards.
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "-- ************* Conditions ************* "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "LEFT JOIN "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_Produkty_Akce_SPEC_Podminky Conditions with (nolock) ON Conditions.ID_Spec= Items.ID  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "LEFT JOIN "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_Produkty ConditionProducts with (nolock) on ConditionProducts.ID = Conditions.IDSkupina  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "LEFT JOIN "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_CIS_Nazvy ConditionProductsNames with (nolock) ON  ConditionProductsNames.ID = ConditionProducts.ID_Nazev  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "LEFT JOIN "
                        ' ID_Level 1 and 2 separate groups from subgroups in the same table, so
                        ' each join picks up only a row of its own level.
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_CIS_Produktoveskupiny  ConditionGroups with (nolock)  on ConditionGroups.ID =  Conditions.IDPSkupina and ConditionGroups.ID_Level = 1 "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "LEFT JOIN "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_CIS_Produktoveskupiny  ConditionSubgroups with (nolock) on ConditionSubgroups.ID =  Conditions.IDPPodskupina and ConditionSubgroups.ID_Level = 2 "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "LEFT JOIN "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_CIS_Sortimenty  ConditionSortiments with (nolock) on ConditionSortiments.ID =  Conditions.IDSortiment "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "-- ************* Rewards *************  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "LEFT JOIN "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_Produkty_Akce_SPEC_Polozky Rewards with (nolock) ON Rewards.ID_Spec= Items.ID  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "LEFT JOIN "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_Produkty RewardProducts with (nolock) on RewardProducts.ID = Rewards.IDSkupina  "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "LEFT JOIN "
                        _sqlPromotion &= vbCrLf & vbTab & vbTab & vbTab & "SKLAD_CIS_Nazvy RewardProductsNames with (nolock) ON  RewardProductsNames.ID = RewardProducts.ID_Nazev  "
                        _sqlPromotion &= vbCrLf & "where		Items.IDAkce in (" & sIDs & ") "

                        ' When a specific accessibility is requested, items marked Anywhere stay
                        ' visible beside those marked with that option. A NULL Accessible counts
                        ' as 0.
                        If Accessibility <> ItemConditioned.AccessibilityOptions.Anywhere Then
                            _sqlPromotion &= vbCrLf & vbTab & vbTab & "AND isnull(Items.Accessible,0) in (" & ItemConditioned.AccessibilityOptions.Anywhere & "," & Accessibility & ") "
                        End If

                        cmd.CommandText = _sqlPromotion
                        dbr = cmd.ExecuteReader
                        ' Each row yields at most one new item, one new condition and one new
                        ' reward.
                        While dbr.Read

                            Dim IDPromotion As Integer = dbr("ItemIDPromotion")
                            Dim IDItem As Integer = dbr("ItemID")

                            ' The IN filter ensures every IDAkce here belongs to a promotion
                            ' loaded above, so this lookup finds it.
                            Dim oPromotion As Promotion = Me(IDPromotion)
                            Dim oItem As ItemConditioned = Nothing

                            ' The first row of an item creates it; later rows for the same item,
                            ' produced by the joins, reuse it.
                            If Not oPromotion.ConditionedItems.ContainsKey(IDItem) Then

                                ' ItemApplication is passed as read, without conversion. The two
                                ' flags are True only for the value 1.
                                oItem = New ItemConditioned(
                                    Me(IDPromotion),
                                    IDItem,
                                    CStr(dbr("ItemName")),
                                    CStr(dbr("ItemsDesc")),
                                    CInt(dbr("ItemEvaluation")),
                                    dbr("ItemApplication"),
                                    dbr("ItemRequireConfirmation").ToString.ToInt32() = 1,
                                    dbr("ItemHideCondition").ToString.ToInt32() = 1)

                                ' Promotion item is created.....
                                oPromotion.ConditionedItems.Add(oItem.ID, oItem)
                            Else
                                ' Promotion item is already created.....
                                oItem = oPromotion.ConditionedItems(IDItem)
                            End If

                            ' conditions for created promotion item
                            Dim IDCondition As Integer = dbr("ConditionID")
                            ' The ID test drops rows where no condition was joined, which read -1.
                            ' ContainsKey skips a condition already added from an earlier row.
                            If Not oItem.Conditions.ContainsKey(IDCondition) And IDCondition > 0 Then

                                ' ToInt32(-1) turns unreadable text into -1, which matches neither
                                ' handled type and so adds no condition.
                                Dim ConditionType As ItemConditioned.Condition.ConditionTypes = dbr("ConditionType").ToString.ToInt32(-1)
                                Dim ConditionOption As ItemConditioned.Condition.ConditionOptions = dbr("ConditionOption").ToString.ToInt32(-1)
                                Dim ConditionQty As Double = dbr("ConditionQty").ToString().ToDouble()
                                Dim ConditionQtyUnit As String = dbr("ConditionQtyUnit").ToString()
                                Dim ConditionAmount As Double = dbr("ConditionAmount").ToString().ToDouble()

                                ' Only ProductItem and ProductGroup conditions are built, each
                                ' through the constructor overload for its kind. Other condition
                                ' types are read but never added to Conditions.
                                Select Case ConditionType

                                    Case ItemConditioned.Condition.ConditionTypes.ProductItem

                                        ' These columns matter only for ProductItem conditions;
                                        ' for group conditions they hold the -1 and "" defaults
                                        ' from the query.
                                        Dim ConditionCatalogItemID As Integer = dbr("ConditionIDCatalogItem")
                                        Dim ConditionCatalogItemCode As String = dbr("ConditionCatalogItemCode")
                                        Dim ConditionCatalogItemBrand As String = dbr("ConditionCatalogItemBrand")
                                        Dim ConditionCatalogItemName As String = dbr("ConditionCatalogItemName")

                                        Dim oCondition As New ItemConditioned.Condition(
                                            oItem,
                                            IDCondition,
                                            ConditionOption,
                                            ConditionQty,
                                            ConditionQtyUnit,
                                            ConditionAmount,
                                            ConditionCatalogItemID,
                                            ConditionCatalogItemCode,
                                            ConditionCatalogItemBrand,
                                            ConditionCatalogItemName)

                                        oItem.Conditions.Add(IDCondition, oCondition)

                                    Case ItemConditioned.Condition.ConditionTypes.ProductGroup

                                        Dim ConditionProductGroup As Integer = dbr("ConditionIDProductGroup")
                                        Dim ConditionProductSubgroup As Integer = dbr("ConditionIDProductSubgroup")
                                        Dim ConditionProductSortiment As Integer = dbr("ConditionIDProductSortiment")
                                        Dim ConditionProductGroupName As String = dbr("ConditionProductGroupName")
                                        Dim ConditionProductSubgroupName As String = dbr("ConditionProductSubgroupName")
                                        Dim ConditionProductSortimentName As String = dbr("ConditionProductSortimentName")

                                        Dim oCondition As New ItemConditioned.Condition(
                                            oItem,
                                            IDCondition,
                                            ConditionOption,
                                            ConditionQty,
                                            ConditionQtyUnit,
                                            ConditionAmount,
                                            ConditionProductGroup,
                                            ConditionProductSubgroup,
                                            ConditionProductSortiment,
                                            ConditionProductGroupName,
                                            ConditionProductSubgroupName,
                                            ConditionProductSortimentName)

                                        oItem.Conditions.Add(IDCondition, oCondition)

                                    Case Else
                                        ' nothing now....
                                        ' zatím nic

                                End Select
                            End If

                            ' reward for created promotion item
                            Dim IDReward As Integer = dbr("RewardID")
                            ' Same filtering as for conditions: -1 means no reward row, and a
                            ' reward already added from an earlier row is skipped.
                            If Not oItem.Rewards.ContainsKey(IDReward) And IDReward > 0 Then

                                Dim RewardType As ItemConditioned.Reward.RewardTypes = dbr("RewardType").ToString().ToInt32()
                                ' Values pass through ToString before conversion, so the numeric
                                ' columns are read the same way whatever their SQL type.
                                Dim RewardCatalogItem As Integer = dbr("RewardCatalogItemID").ToString().ToInt32()
                                Dim RewardQty As Double = dbr("RewardQty").ToString().ToDouble()
                                Dim RewardPrice As Double = dbr("RewardPrice").ToString().ToDouble()

                                Dim RewardProductCode As String = dbr("RewardProductCode").ToString
                                Dim RewardProductName As String = dbr("RewardProductName").ToString
                                Dim RewardProductBrand As String = dbr("RewardProductBrand").ToString

                                Dim RewardServiceItemApplication As ItemConditioned.Reward.ServiceItemApplications = dbr("ServiceItemApplication").ToString().ToInt32()

                                Dim RewardDiscountPercent As Double = dbr("RewardDiscountPercent").ToString().ToDouble()
                                Dim RewardDiscountAmount As Double = dbr("RewardDiscountAmount").ToString().ToDouble()
                                ' The discount amount is passed before the discount percent in
                                ' this argument list.
                                Dim Reward As New ItemConditioned.Reward(
                                                                            oItem,
                                                                            IDReward,
                                                                            RewardType,
                                                                            RewardCatalogItem,
                                                                            RewardQty,
                                                                            RewardPrice,
                                                                            RewardDiscountAmount,
                                                                            RewardDiscountPercent,
                                                                            RewardServiceItemApplication,
                                                                            RewardProductCode,
                                                                            RewardProductBrand,
                                                                            RewardProductName)

                                oItem.Rewards.Add(Reward.ID, Reward)
                            End If

                        End While
                        dbr.Close()

                    End If
                End Using

            Catch ex As Exception
                ' Any failure, such as a failed conversion, stops loading at that row. Promotions
                ' and items read before it stay in the collection.
                Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Order lines of Params.IDPartner since the earliest loaded promotion began, keyed by
        ''' order item ID; filled only by LoadPurchasedItems.
        ''' </summary>
        Private _PurchasedItems As New PurchasedItems

        Public ReadOnly Property PurchasedItems() As PurchasedItems
            Get
                Return _PurchasedItems
            End Get
        End Property
        ''' <summary>
        ''' Builds the list of loaded promotion IDs and returns at once when it is empty, because
        ''' the query needs a non-empty IN list.
        ''' </summary>
        Private Sub LoadPurchasedItems()
            Try
                Dim sIDs As String = ""
                For Each oPromo As Promotion In Values
                    sIDs &= If(sIDs.Length = 0, oPromo.ID.ToString, "," & oPromo.ID.ToString)
                Next
                If sIDs.Length = 0 Then
                    Exit Sub
                End If

                Using cmd As New SQLClient.SQLCommand()

                    Dim rdr As SqlDataReader = Nothing

                    Dim strSQL As String = ""
                    strSQL &= vbCrLf & "DECLARE @IDCustomer int = " & Params.IDPartner
                    ' @MinDate is the earliest Datum_Od among the loaded promotions, so one query
                    ' covers the history any of them can reach. Promotions starting on the 1st and
                    ' the 10th of a month fetch orders from the 1st onward.
                    strSQL &= vbCrLf & "DECLARE @MinDate datetime = (SELECT Min(Datum_Od) FROM SKLAD_Produkty_Akce WHERE ID in(" & sIDs & ")) "
                    strSQL &= vbCrLf & "SELECT	Polozky.ID										as IDOrderItem, "
                    strSQL &= vbCrLf & vbTab & vbTab & "Objednavky.ID									as IDOrder, "
                    strSQL &= vbCrLf & vbTab & vbTab & "Objednavky.Datum								as OrderDate, "
                    strSQL &= vbCrLf & vbTab & vbTab & "isnull(Objednavky.ID_MenaCizi,-1)				as IDCurrency, "
                    ' A NULL currency becomes -1 and a NULL rate 1.0000.
                    strSQL &= vbCrLf & vbTab & vbTab & "isnull(Objednavky.Kurz,1.0000)					as ExRate, "
                    strSQL &= vbCrLf & vbTab & vbTab & "isnull(Polozky.Mnozstvi,0.00)					as Qty,		 "
                    strSQL &= vbCrLf & vbTab & vbTab & "isnull(Polozky.Cena_Celkem_PoSleve,0.00)		as PriceTotal, "
                    strSQL &= vbCrLf & vbTab & vbTab & "isnull(Polozky.Cena_Celkem_PoSleve_Cizi,0.00)	as PriceTotalForeign, "
                    ' IDCatalogItem and the group IDs come from the ordered product's parent row
                    ' through ID_Parent. A product without a parent reads -1 for all four.
                    strSQL &= vbCrLf & vbTab & vbTab & "isnull(Skupiny.ID,-1)					        as IDCatalogItem, "
                    strSQL &= vbCrLf & vbTab & vbTab & "isnull(Skupiny.ID_Skupina,-1)					as IDGroup, "
                    strSQL &= vbCrLf & vbTab & vbTab & "isnull(Skupiny.ID_Podskupina,-1)				as IDSubgroup, "
                    strSQL &= vbCrLf & vbTab & vbTab & "isnull(Skupiny.ID_Sortiment,-1)				    as IDSortiment "
                    strSQL &= vbCrLf & "FROM	OBJEDNAVKY Objednavky with (nolock) "
                    strSQL &= vbCrLf & vbTab & vbTab & "JOIN  "
                    ' The inner JOIN keeps only order lines with ID_TypPolozky = 1, so orders
                    ' without such lines add nothing.
                    strSQL &= vbCrLf & vbTab & vbTab & "OBJEDNAVKY_Polozky Polozky with (nolock) ON Objednavky.ID = Polozky.ID_Objednavka and Polozky.ID_TypPolozky = 1 "
                    strSQL &= vbCrLf & vbTab & vbTab & "LEFT JOIN "
                    strSQL &= vbCrLf & vbTab & vbTab & "SKLAD_Produkty Produkty with (nolock) ON Produkty.ID = Polozky.ID_Produkt  "
                    strSQL &= vbCrLf & vbTab & vbTab & "LEFT JOIN "
                    strSQL &= vbCrLf & vbTab & vbTab & "SKLAD_Produkty Skupiny with (nolock)  ON Produkty.ID_Parent = Skupiny.ID "
                    ' Only this partner's orders dated on or after @MinDate are read. A NULL
                    ' @MinDate matches no order.
                    strSQL &= vbCrLf & "WHERE	Objednavky.Datum >= @MinDate AND "
                    strSQL &= vbCrLf & vbTab & vbTab & "Objednavky.ID_Kontakt = @IDCustomer  "

                    cmd.CommandText = strSQL

                    rdr = cmd.ExecuteReader

                    While rdr.Read

                        ' The isnull defaults in the query, and the date filter for OrderDate,
                        ' keep DBNull away from these direct CInt, CDate and CDbl conversions.
                        Dim oItem As New PurchasedItem(
                                                        CInt(rdr("IDOrderItem")),
                                                        CInt(rdr("IDOrder")),
                                                        CDate(rdr("OrderDate")),
                                                        CInt(rdr("IDCatalogItem")),
                                                        CInt(rdr("IDGroup")),
                                                        CInt(rdr("IDSubgroup")),
                                                        CInt(rdr("IDSortiment")),
                                                        CDbl(rdr("Qty")),
                                                        CDbl(rdr("PriceTotal")),
                                                        CDbl(rdr("PriceTotalForeign")),
                                                        CInt(rdr("IDCurrency")),
                                                        CDbl(rdr("ExRate")))
                        Me.PurchasedItems.Add(oItem.ID, oItem)

                    End While

                    rdr.Close()
                End Using
            Catch ex As Exception
                Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod(), "", True)
            End Try
        End Sub

        ''' <summary>
        ''' Use records of Params.IDPartner for the loaded promotions, keyed by record ID; filled
        ''' only by LoadExhaustedItems.
        ''' </summary>
        Private _ExhaustedItems As New ExhaustedItems

        Public ReadOnly Property ExhaustedItems() As ExhaustedItems
            Get
                Return _ExhaustedItems
            End Get
        End Property

        ''' <summary>
        ''' Loads the partner's promotion use records from SKLAD_Produkty_Akce_SPEC_Cerpani. Like
        ''' LoadPurchasedItems, it does nothing when no promotions were loaded.
        ''' </summary>
        Private Sub LoadExhaustedItems()
            Try
                Dim sIDs As String = ""
                For Each oPromo As Promotion In Values
                    sIDs &= If(sIDs.Length = 0, oPromo.ID.ToString, "," & oPromo.ID.ToString)
                Next
                If sIDs.Length = 0 Then
                    Exit Sub
                End If

                Using cmd As New SQLClient.SQLCommand()

                    Dim rdr As SqlDataReader = Nothing

                    Dim cmdSQL As String = ""
                    cmdSQL &= vbCrLf & "SELECT	ID				            as ID, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "Vlozeno						as CreationDate, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(ID_Partner,-1)		as IDPartner, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(ID_Akce,-1)		    as IDPromotion, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(ID_Spec,-1)			as IDPromotionItem, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(ID_RewardItem,-1)	as ID_RewardItem, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(ID_Order,-1)			as IDOrder,		 "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(ID_OrderItem,-1)		as IDOrderItem, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(Qty,0.00)		    as Qty, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(QtyPromoItem,0.00)	as QtyPromoItem, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(TotalAmount,0.00)	as TotalAmount, "
                    ' Each of the three flags is True only for the value 1; NULL becomes 0 and
                    ' therefore False.
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(Prijato,0)	        as IsAccepted, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(Odmitnuto,0)		    as IsRefused, "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "isnull(DocasnyZaznam,0)	    as IsTemporary "
                    cmdSQL &= vbCrLf & "FROM	SKLAD_Produkty_Akce_SPEC_Cerpani with (nolock) "
                    ' Records are limited to the loaded promotions and to Params.IDPartner, so
                    ' other partners' use is not included.
                    cmdSQL &= vbCrLf & "WHERE	ID_Akce IN (" & sIDs & ") AND "
                    cmdSQL &= vbCrLf & vbTab & vbTab & "ID_Partner =  " & Params.IDPartner
                    cmd.CommandText = cmdSQL

                    rdr = cmd.ExecuteReader

                    While rdr.Read

                        ' QtyPromoItem is parsed as Double and then passed through CInt, which
                        ' rounds half to even: 2.5 becomes 2 and 3.5 becomes 4.
                        Dim oItem As New ExhaustedItem(
                                                        CInt(rdr("ID")),
                                                        CDate(rdr("CreationDate")),
                                                        CInt(rdr("IDPartner")),
                                                        CInt(rdr("IDPromotion")),
                                                        CInt(rdr("IDPromotionItem")),
                                                        CInt(rdr("ID_RewardItem")),
                                                        CInt(rdr("IDOrder")),
                                                        CInt(rdr("IDOrderItem")),
                                                        rdr("IsAccepted").ToString.ToInt32() = 1,
                                                        rdr("IsRefused").ToString.ToInt32() = 1,
                                                        rdr("IsTemporary").ToString.ToInt32() = 1,
                                                        rdr("Qty").ToString.ToDouble(),
                                                        CInt(rdr("QtyPromoItem").ToString.ToDouble()),
                                                        rdr("TotalAmount").ToString.ToDouble())
                        Me.ExhaustedItems.Add(oItem.ID, oItem)

                    End While

                    rdr.Close()

                End Using

            Catch ex As Exception
                Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Runs once, whatever the disposing argument: it stops any background load and empties
            ' the exhausted, purchased and promotion collections. Later calls do nothing.
            If Not Me.disposedValue Then
                Cancel()
                ExhaustedItems.Clear()
                PurchasedItems.Clear()
                Clear()
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
        End Sub
#End Region

    End Class

End Namespace
