' Holds one catalog entry for display and basket handling: plain flags and codes set by a loader,
' plus read-only properties that merge a system item with an optional TecDoc item according to
' CrossSource and CrossSettings. Several getters read collections such as SortedProductIDs,
' PricesByProductID, DeliveryTimes, ReturnInformations and CashbackBonuses. The parameterised
' constructors and the deserialization hook create these empty, but the parameterless constructor
' leaves them as Nothing, so they must be assigned before they are read. Per-product prices are
' looked up by the ProductID of each delivery-time entry, which drives LowestPrice, HighestPrice,
' the grouping of delivery offers and the delivery-hours figure. Clone copies the object graph
' through a binary serialization round trip, and the two GTM methods pass the item to Modul and
' add the returned codes to ConversionCodes.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports Ixleza.ERP.Entities.Seo

Namespace Entities
''' <summary>
''' Marked serializable because Clone copies instances with BinaryFormatter. Every object reachable
''' from the serialized fields must be serializable as well, or the round trip throws.
''' </summary>
<Serializable()>
Public Class CatalogItem
    Implements ICloneable

#Region "Properties"

#Region "Fields"

#Region "Information"


    ''' <summary>
    ''' Hauptkategorie des Artikels ID
    ''' </summary>
    ''' <remarks></remarks>
    Private _GroupID As Integer

    ''' <summary>
    ''' Hauptkategorie des Artikels ID
    ''' </summary>
    ''' <remarks></remarks>
    Public Property GroupID() As Integer
        Get
            Return Me._GroupID
        End Get
        Set(ByVal value As Integer)
            Me._GroupID = value
        End Set
    End Property

    ''' <summary>
    ''' Produkt-ID des Preferred-Produktes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ProductID As Integer
        Get
            ' SortedProductIDs must be non-null here, and the parameterless constructor does not
            ' create it.
            If SortedProductIDs.Count > 0 Then
                ' Takes the entry with the smallest SortKey. OrderBy keeps list order for equal
                ' keys, so with keys 3, 1, 1 the first entry with key 1 wins, and with keys 5 and
                ' 2 the ID of the key-2 entry is returned.
                Return SortedProductIDs.OrderBy(Function(x) x.SortKey).ToList(0).ID
            Else
                ' -1 marks an item without any product IDs; this matches HasProduct returning
                ' False.
                Return -1
            End If
        End Get
    End Property


    ''' <summary>
    ''' Bonuspunktewert des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _BonusPointValue As Double


    ''' <summary>
    ''' Bonuspunktewert des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property BonusPointValue() As Double
        Get
            Return Me._BonusPointValue
        End Get
        Set(ByVal value As Double)
            Me._BonusPointValue = value
        End Set
    End Property


    ''' <summary>
    ''' Bonuspunktefähig
    ''' </summary>
    ''' <remarks></remarks>
    Private _BonusPointEnabled As Boolean

    ''' <summary>
    ''' Bonuspunktefähig
    ''' </summary>
    ''' <remarks></remarks>
    Public Property BonusPointEnabled() As Boolean
        Get
            Return Me._BonusPointEnabled
        End Get
        Set(ByVal value As Boolean)
            Me._BonusPointEnabled = value
        End Set
    End Property


    ''' <summary>
    ''' Ursprungs-Produktcode des Preferred-Produktes
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private _OriginalCode As String

    ''' <summary>
    ''' Ursprungs-Produktcode des Preferred-Produktes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OriginalCode() As String
        Get
            Return Me._OriginalCode
        End Get
        Set(ByVal value As String)
            Me._OriginalCode = value
        End Set
    End Property


    ''' <summary>
    ''' Herkunft
    ''' </summary>
    ''' <remarks></remarks>
    Private _OriginID As Integer

    ''' <summary>
    ''' Herkunft
    ''' </summary>
    ''' <remarks></remarks>
    Public Property OriginID() As Integer
        Get
            Return Me._OriginID
        End Get
        Set(ByVal value As Integer)
            Me._OriginID = value
        End Set
    End Property

    ''' <summary>
    ''' Neither constructor sets this field, so a new item holds 0 until a caller assigns a Types
    ''' member.
    ''' </summary>
    Private _Type As Types

    ''' <summary>
    ''' Typ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Type() As Types
        Get
            Return Me._Type
        End Get
        Set(ByVal Value As Types)
            Me._Type = Value
        End Set
    End Property

    ''' <summary>
    ''' Artikel
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property HasProduct() As Boolean
        Get
            ' Uses the same test as ProductID, so HasProduct being True means ProductID is not -1.
            Return Me.SortedProductIDs.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Artikel
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property HasSurcharge() As Boolean
        Get
            ' When a single Price is set, it alone decides the answer. PricesByProductID is then
            ' not consulted, even if one of its prices carries surcharges.
            If Not Me.Price Is Nothing Then
                Return Me.Price.Surcharges.Count > 0
            End If

            If Not PricesByProductID Is Nothing Then
                ' Otherwise any per-product price with at least one surcharge makes the item count
                ' as having a surcharge. An empty or missing list gives False.
                For Each price As Price In PricesByProductID
                    If price.Surcharges.Count > 0 Then
                        Return True
                    End If
                Next
            End If

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Unterkategorie des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _GroupCode As String

    ''' <summary>
    ''' Unterkategorie des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property GroupCode() As String
        Get
            Return Me._GroupCode
        End Get
        Set(ByVal value As String)
            Me._GroupCode = value
        End Set
    End Property

    ''' <summary>
    ''' Produktcode des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _ProductCode As String

    ''' <summary>
    ''' Produktcode des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ProductCode() As String
        Get
            Return Me._ProductCode
        End Get
        Set(ByVal value As String)
            Me._ProductCode = value
        End Set
    End Property

    ''' <summary>
    ''' Bezeichnung des Artikels
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Name() As String
        Get
            ' TecDoc text is used only when cross information is preferred and a cross source is
            ' set; every other case falls back to the system item's name. CrossSettings and
            ' SystemItem must both be assigned before this getter is read.
            If CrossSettings.AreCrossInformationsPreffered AndAlso Not CrossSource = CrossSources.None Then
                Select Case CrossSource
                    Case CrossSources.TecDoc
                        ' An empty TecDoc name falls back to the system name, so the additional
                        ' name is never shown on its own.
                        If String.IsNullOrEmpty(TecDocItem.Name) Then
                            Return SystemItem.Name
                        Else
                            ' The additional name is appended in brackets unless it is empty or
                            ' whitespace. For example, Name "Oil filter" with AdditionalName
                            ' "short" gives "Oil filter (short)".
                            If String.IsNullOrWhiteSpace(TecDocItem.AdditionalName) Then
                                Return TecDocItem.Name
                            Else
                                Return TecDocItem.Name & " (" & TecDocItem.AdditionalName & ")"
                            End If
                        End If
                    Case Else
                        Return SystemItem.Name
                End Select
            Else
                Return SystemItem.Name
            End If
        End Get
    End Property


    ''' <summary>
    ''' Zusatzbezeichnung des Artikels 
    ''' </summary>
    ''' <remarks></remarks>
    Private _AdditionalName As String


    ''' <summary>
    ''' Zusatzbezeichnung des Artikels 
    ''' </summary>
    ''' <remarks></remarks>
    Public Property AdditionalName() As String
        Get
            Return Me._AdditionalName
        End Get
        Set(ByVal value As String)
            Me._AdditionalName = value
        End Set
    End Property


    ''' <summary>
    ''' Hersteller des Artikels
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Manufacturer() As String
        Get
            ' Showing the quality level as manufacturer takes precedence over every cross-source
            ' rule.
            If IsQualityAsManufacturer Then
                ' In VB a Nothing string compares equal to "", so a missing name also falls
                ' through to the numeric level; for example, QualityLevel 3 yields "3".
                If QualityLevelName <> "" Then
                    Return QualityLevelName
                Else
                    Return QualityLevel.ToString
                End If
            ElseIf Not Me.CrossSettings Is Nothing Then
                ' Same preference rule as Name: the TecDoc manufacturer is used only when cross
                ' information is preferred, a source is set and the TecDoc value is non-empty.
                If Me.CrossSettings.AreCrossInformationsPreffered AndAlso Not CrossSource = CrossSources.None Then
                    Select Case CrossSource
                        Case CrossSources.TecDoc
                            If String.IsNullOrEmpty(TecDocItem.Manufacturer) Then
                                Return SystemItem.Manufacturer
                            Else
                                Return TecDocItem.Manufacturer
                            End If
                        Case Else
                            Return SystemItem.Manufacturer
                    End Select
                Else
                    Return SystemItem.Manufacturer
                End If
            Else
                Return SystemItem.Manufacturer
            End If
        End Get
    End Property

    ''' <summary>
    ''' Kurzbeschreibung des Artikels 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ShortDescription() As String
        Get
            ' Follows the Manufacturer pattern without the quality-level branch. A missing
            ' CrossSettings, a non-preferred setting or an empty TecDoc text all fall back to the
            ' system description.
            If Not Me.CrossSettings Is Nothing Then
                If CrossSettings.AreCrossInformationsPreffered AndAlso Not CrossSource = CrossSources.None Then
                    Select Case CrossSource
                        Case CrossSources.TecDoc
                            If String.IsNullOrEmpty(TecDocItem.ShortDescription) Then
                                Return SystemItem.ShortDescription
                            Else
                                Return TecDocItem.ShortDescription
                            End If
                        Case Else
                            Return SystemItem.ShortDescription
                    End Select
                Else
                    Return SystemItem.ShortDescription
                End If
            Else
                Return SystemItem.ShortDescription
            End If
        End Get
    End Property

#End Region

#Region "Attributes"


    ''' <summary>
    ''' Aktionsartikel
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsAction As Boolean

    ''' <summary>
    ''' Aktionsartikel
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsAction() As Boolean
        Get
            Return Me._IsAction
        End Get
        Set(ByVal value As Boolean)
            Me._IsAction = value
        End Set
    End Property


    ''' <summary>
    ''' Sonderangebot
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsSale As Boolean

    ''' <summary>
    ''' Sonderangebot
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsSale() As Boolean
        Get
            Return Me._IsSale
        End Get
        Set(ByVal value As Boolean)
            Me._IsSale = value
        End Set
    End Property


    ''' <summary>
    ''' Neuheit
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsNew As Boolean

    ''' <summary>
    ''' Neuheit
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsNew() As Boolean
        Get
            Return Me._IsNew
        End Get
        Set(ByVal value As Boolean)
            Me._IsNew = value
        End Set
    End Property


    ''' <summary>
    ''' Mindestbestellmenge
    ''' </summary>
    ''' <remarks></remarks>
    Private _MinimumOrder As Double

    ''' <summary>
    ''' Mindestbestellmenge
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MinimumOrder() As Double
        Get
            Return Me._MinimumOrder
        End Get
        Set(ByVal value As Double)
            Me._MinimumOrder = value
        End Set
    End Property


    ''' <summary>
    ''' Platzierung
    ''' </summary>
    ''' <remarks></remarks>
    Private _Position As Integer


    ''' <summary>
    ''' Platzierung
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Position() As Integer
        Get
            Return Me._Position
        End Get
        Set(ByVal value As Integer)
            Me._Position = value
        End Set
    End Property

    ''' <summary>
    ''' Qualitätsstufe als Hersteller
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsQualityAsManufacturer As Boolean
    ''' <summary>
    ''' Qualitätsstufe als Hersteller
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsQualityAsManufacturer() As Boolean
        Get
            Return Me._IsQualityAsManufacturer
        End Get
        Set(ByVal value As Boolean)
            Me._IsQualityAsManufacturer = value
        End Set
    End Property



    ''' <summary>
    ''' Produktbilder des Artikels
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Images() As List(Of ProductImage)
        Get
            ' With cross images preferred, TecDoc images win only when that list exists and is
            ' non-empty. A source value other than TecDoc yields Nothing rather than a list.
            ' CrossSettings must be assigned before this getter is read.
            If Me.CrossSettings.AreCrossImagesPreffered AndAlso Not CrossSource = CrossSources.None Then
                Select Case CrossSource
                    Case CrossSources.TecDoc
                        If TecDocItem.Images IsNot Nothing AndAlso TecDocItem.Images.Count > 0 Then
                            Return TecDocItem.Images
                        Else
                            Return SystemItem.Images
                        End If
                    Case Else
                        Return Nothing
                End Select
            Else
                ' When cross images are not preferred or no source is set, system images still
                ' come first, and TecDoc images are only a fallback for an empty system list. For
                ' example, zero system images and two TecDoc images return the two TecDoc images.
                If SystemItem.Images.Count > 0 Then
                    Return SystemItem.Images
                Else
                    If CrossSource = CrossSources.TecDoc AndAlso TecDocItem.Images.Count > 0 Then
                        Return TecDocItem.Images
                    Else
                        ' If both lists are empty, the empty system list is returned rather than
                        ' Nothing.
                        Return SystemItem.Images
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AllImages As List(Of ProductImage)
        Get
            ' Builds a new list on each call, with system images first and then TecDoc images when
            ' the source is TecDoc. Duplicates between the two are kept.
            Dim list As New List(Of ProductImage)
            list.AddRange(SystemItem.Images)
            Select Case CrossSource
                Case CrossSources.TecDoc
                    list.AddRange(TecDocItem.Images)
            End Select
            Return list
        End Get
    End Property

    ''' <summary>
    ''' Attribute des Artikels
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Attributes() As List(Of ProductAttribute)
        Get
            ' With cross attributes preferred, the result is a fresh list of TecDoc attributes
            ' followed by all system attributes. A TecDoc attribute therefore precedes a system
            ' attribute with the same meaning, and both are kept.
            If Me.CrossSettings.AreCrossAttributesPreffered AndAlso Not CrossSource = CrossSources.None Then
                Select Case CrossSource
                    Case CrossSources.TecDoc
                        Dim a As New List(Of ProductAttribute)

                        If TecDocItem.Attributes IsNot Nothing AndAlso TecDocItem.Attributes.Count > 0 Then
                            a.AddRange(TecDocItem.Attributes)
                        End If
                        a.AddRange(SystemItem.Attributes)
                        Return a
                    Case Else
                        Return Nothing
                End Select
            Else
                ' Otherwise TecDoc attributes are ignored entirely, even when the system list is
                ' empty, unlike the image fallback above.
                Return SystemItem.Attributes
            End If
        End Get
    End Property


    ''' <summary>
    ''' Ersatzteile für den Artikel
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ReplacementSources
        System
        TecDoc
        Both
    End Enum

    Private _ReplacementSource As ReplacementSources

    ''' <summary>
    ''' Ersatzteile für den Artikel
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ReplacementSource() As ReplacementSources
        Get
            Return Me._ReplacementSource
        End Get
        Set(ByVal Value As ReplacementSources)
            Me._ReplacementSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Ersatzteile für den Artikel
    ''' </summary>
    ''' <remarks></remarks>
    Private _ReplacementLevel As Integer

    ''' <summary>
    ''' Ersatzteile für den Artikel
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ReplacementLevel() As Integer
        Get
            Return Me._ReplacementLevel
        End Get
        Set(ByVal value As Integer)
            Me._ReplacementLevel = value
        End Set
    End Property

#End Region

#Region "CrossSources"


    ''' <summary>
    ''' CrossSource
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CrossSources
        ''' <summary>
        ''' None disables every TecDoc branch in the merging getters, whatever CrossSettings says.
        ''' </summary>
        None
        TecDoc
    End Enum


    ''' <summary>
    ''' CrossSource
    ''' </summary>
    ''' <remarks></remarks>
    Private _CrossSource As CrossSources

    ''' <summary>
    ''' CrossSource
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CrossSource() As CrossSources
        Get
            Return Me._CrossSource
        End Get
        Set(ByVal Value As CrossSources)
            Me._CrossSource = Value
        End Set
    End Property


    ''' <summary>
    ''' Einstellungen für Crossquellen 
    ''' </summary>
    ''' <remarks></remarks>
    Private _CrossSettings As CrossSettings

    ''' <summary>
    ''' Einstellungen für Crossquellen 
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CrossSettings() As CrossSettings
        Get
            ' Must be set before Name, Images or Attributes are read, since those dereference it
            ' directly. Manufacturer and ShortDescription fall back to system values when it is
            ' Nothing.
            Return Me._CrossSettings
        End Get
        Set(ByVal Value As CrossSettings)
            Me._CrossSettings = Value
        End Set
    End Property

#End Region

#Region "CatalogItems"


    ''' <summary>
    ''' Artikel (System)
    ''' </summary>
    ''' <remarks></remarks>
    Private _SystemItem As CatalogSystemItem

    ''' <summary>
    ''' Artikel (System)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SystemItem() As CatalogSystemItem
        Get
            ' Read by Name, Manufacturer, ShortDescription, Images, AllImages and Attributes on
            ' every call. Only the longest constructor creates it.
            Return Me._SystemItem
        End Get
        Set(ByVal Value As CatalogSystemItem)
            Me._SystemItem = Value
        End Set
    End Property


    ''' <summary>
    ''' Artikel (TecDoc)
    ''' </summary>
    ''' <remarks></remarks>
    Private _TecDocItem As CatalogTecDocItem

    ''' <summary>
    ''' Artikel (TecDoc)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property TecDocItem() As CatalogTecDocItem
        Get
            ' The merging getters dereference this only when CrossSource is TecDoc, so it may stay
            ' Nothing while CrossSource is None.
            Return Me._TecDocItem
        End Get
        Set(ByVal Value As CatalogTecDocItem)
            Me._TecDocItem = Value
        End Set
    End Property


    ''' <summary>
    ''' Artikel (Laximo)
    ''' </summary>
    ''' <remarks></remarks>
    Private _LaximoItem As CatalogLaximoItem

    ''' <summary>
    ''' Artikel (Laximo)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property LaximoItem() As CatalogLaximoItem
        Get
            Return Me._LaximoItem
        End Get
        Set(ByVal Value As CatalogLaximoItem)
            Me._LaximoItem = Value
        End Set
    End Property


    ''' <summary>
    ''' Artikel (Dorvonia)
    ''' </summary>
    ''' <remarks></remarks>
    Private _DorvoniaItem As CatalogDorvoniaItem

    ''' <summary>
    ''' Artikel (Dorvonia)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DorvoniaItem() As CatalogDorvoniaItem
        Get
            Return Me._DorvoniaItem
        End Get
        Set(ByVal Value As CatalogDorvoniaItem)
            Me._DorvoniaItem = Value
        End Set
    End Property

#End Region

#Region "Product-IDs"


    ''' <summary>
    ''' Reihenfolge der Produkte nach Bestimmungsfaktoren
    ''' </summary>
    ''' <remarks></remarks>
    Private _SortedProductIDs As List(Of SortedID)

    ''' <summary>
    ''' Reihenfolge der Produkte nach Bestimmungsfaktoren
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SortedProductIDs() As List(Of SortedID)
        Get
            ' The stored order does not matter to ProductID, which sorts by SortKey on each read.
            Return Me._SortedProductIDs
        End Get
        Set(ByVal value As List(Of SortedID))
            Me._SortedProductIDs = value
        End Set
    End Property
#End Region

#Region "Prices"


    ''' <summary>
    ''' Preis des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _Price As Price

    ''' <summary>
    ''' Preis des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Price() As Price
        Get
            ' A single price that HasSurcharge checks first, and that LowestPrice and HighestPrice
            ' return when no delivery times exist.
            Return Me._Price
        End Get
        Set(ByVal value As Price)
            Me._Price = value
        End Set
    End Property


    ''' <summary>
    ''' Preise des Artikels nach Produkt-Id
    ''' </summary>
    ''' <remarks></remarks>
    Private _PricesByProductID As List(Of Price)

    ''' <summary>
    ''' Preise des Artikels nach Produkt-Id
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PricesByProductID() As List(Of Price)
        Get
            ' Searched by ProductID with Find. The delivery-time getters dereference the found
            ' price directly, so they expect an entry for every delivery item's ProductID.
            Return Me._PricesByProductID
        End Get
        Set(ByVal value As List(Of Price))
            Me._PricesByProductID = value
        End Set
    End Property

    ''' <summary>
    ''' Den niedrigsten Preis von allen verfügbaren Lieferzeiten
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LowestPrice As Price
        Get
            Dim p As Price = Nothing
            ' Falls back to the single Price when there are no delivery times; otherwise
            ' PricesByProductID must be assigned.
            If Not Me.DeliveryTimes Is Nothing AndAlso Me.DeliveryTimes.Items.Count > 0 Then
                For Each deliveryItem As DeliveryTimeItem In Me.DeliveryTimes.Items
                    ' Strict < keeps the first of equal prices, so per-piece prices 10, 8, 8 leave
                    ' the price found for the second delivery item. Delivery items sharing a
                    ' ProductID resolve to the same price object.
                    If p Is Nothing OrElse PricesByProductID.Find(Function(x) x.ProductID = deliveryItem.ProductID).PerPiecePurchase < p.PerPiecePurchase Then
                        p = PricesByProductID.Find(Function(x) x.ProductID = deliveryItem.ProductID)
                    End If
                Next
            Else
                p = Price
            End If

            Return p
        End Get
    End Property

    ''' <summary>
    ''' Den höchsten Preis von allen verfügbaren Lieferzeiten
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property HighestPrice As Price
        Get
            Dim p As Price = Nothing
            If Not Me.DeliveryTimes Is Nothing AndAlso Me.DeliveryTimes.Items.Count > 0 Then
                For Each deliveryItem As DeliveryTimeItem In Me.DeliveryTimes.Items
                    ' Mirror of LowestPrice using >: for per-piece prices 10, 12, 12 the price for
                    ' the second delivery item is kept.
                    If p Is Nothing OrElse PricesByProductID.Find(Function(x) x.ProductID = deliveryItem.ProductID).PerPiecePurchase > p.PerPiecePurchase Then
                        p = PricesByProductID.Find(Function(x) x.ProductID = deliveryItem.ProductID)
                    End If
                Next
            Else
                p = Price
            End If

            Return p
        End Get
    End Property

#End Region

#Region "Qualitäten"

#End Region

#Region "CashbackBonus"


    ''' <summary>
    ''' Cashback-Bonus des Artikels, falls der Artikel aktiv ist
    ''' </summary>
    ''' <remarks></remarks>
    Private _CashbackBonuses As List(Of CashbackBonus)

    ''' <summary>
    ''' Cashback-Bonus des Artikels, falls der Artikel aktiv ist
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CashbackBonuses() As List(Of CashbackBonus)
        Get
            Return Me._CashbackBonuses
        End Get
        Set(ByVal value As List(Of CashbackBonus))
            Me._CashbackBonuses = value
        End Set
    End Property


#End Region

#Region "Bestände"


    ''' <summary>
    ''' Bestände des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _Stocks As StockState

    ''' <summary>
    ''' Bestände des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Stocks() As StockState
        Get
            ' GTMDeliveryTimeHoursToDelivery consults this only when no grouped delivery offers
            ' exist.
            Return Me._Stocks
        End Get
        Set(ByVal value As StockState)
            Me._Stocks = value
        End Set
    End Property


    ''' <summary>
    ''' Bestände des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _StocksByProductIDs As StockStateByProductIDs

    ''' <summary>
    ''' Bestände des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property StocksByProductIDs() As StockStateByProductIDs
        Get
            Return Me._StocksByProductIDs
        End Get
        Set(ByVal value As StockStateByProductIDs)
            Me._StocksByProductIDs = value
        End Set
    End Property

#End Region

#Region "Lieferzeiten"


    Private _DeliveryTimes As DeliveryTimes

    Public Property DeliveryTimes() As DeliveryTimes
        Get
            ' Each item supplies the ProductID, DeliveryToTimeText and DeliveryToTimeHours that
            ' LowestPrice, HighestPrice and DeliveryTimesGrouped read.
            Return Me._DeliveryTimes
        End Get
        Set(ByVal value As DeliveryTimes)
            Me._DeliveryTimes = value
        End Set
    End Property

    Public ReadOnly Property GTMDeliveryTimeHoursToDelivery() As Integer
        Get
            ' 10000 is a starting ceiling that only real hours or 0 replace. It is returned
            ' unchanged when no groups exist and Stocks reports not on stock.
            Dim h As Integer = 10000

            ' DeliveryTimesGrouped rebuilds its groups on every read, so the grouping runs twice
            ' here: once for Count and once for the loop.
            If Not DeliveryTimesGrouped.Count = 0 Then
                For Each summerizedDelivery As DeliveryTimes In DeliveryTimesGrouped
                    ' Every group is created with one item, so Items(0) always exists, and only
                    ' that first item's hours stand for the group. For example, groups whose first
                    ' items have 48 and 24 hours give 24.
                    Dim delivery As DeliveryTimeItem = summerizedDelivery.Items(0)

                    If h >= delivery.DeliveryToTimeHours Then
                        h = delivery.DeliveryToTimeHours
                    End If
                Next
            Else
                ' With no grouped offers, a missing stock state or stock on hand counts as
                ' immediate delivery, 0 hours.
                If Me.Stocks Is Nothing Then
                    h = 0
                Else
                    If Me.Stocks.IsOnStock Then
                        h = 0
                    End If
                End If
            End If

            Return h
        End Get
    End Property

    Public ReadOnly Property DeliveryTimesGrouped() As List(Of DeliveryTimes)
        Get
            ' Groups delivery items that share a delivery text, per-piece price in currency, total
            ' surcharges, return text and cashback amount, so equal-looking offers collapse into
            ' one entry.
            Dim rs As New Dictionary(Of String, DeliveryTimes)()

            ' Without delivery times or per-product prices the result is an empty list.
            ' ReturnInformations and CashbackBonuses must also be non-null once this branch runs.
            If Not Me.DeliveryTimes Is Nothing AndAlso Not Me.PricesByProductID Is Nothing AndAlso Me.PricesByProductID.Count > 0 Then
                For Each delivery As DeliveryTimeItem In Me.DeliveryTimes.Items
                    ' The key layout is text_price_surcharge_return, with an optional cashback
                    ' segment. Text T and price P with no surcharge or return information give
                    ' "T_P__", while surcharge S and return text R give "T_P_S_R". Numbers become
                    ' text through VB concatenation, which uses the current culture.
                    Dim groupKey As String = delivery.DeliveryToTimeText & "_" & PricesByProductID.Find(Function(x) x.ProductID = delivery.ProductID).PerPiecePurchaseInCurrency

                    If PricesByProductID.Find(Function(x) x.ProductID = delivery.ProductID).Surcharges.Count > 0 Then
                        groupKey &= "_" & PricesByProductID.Find(Function(x) x.ProductID = delivery.ProductID).TotalSurchargesInCurrency
                    Else
                        ' An empty segment is still appended, so a missing surcharge and a missing
                        ' return text keep their key positions distinct.
                        groupKey &= "_"
                    End If

                    If Me.ReturnInformations.Exists(Function(x) x.ProductID = delivery.ProductID) Then
                        groupKey &= "_" & Me.ReturnInformations.Find(Function(x) x.ProductID = delivery.ProductID).Text
                    Else
                        groupKey &= "_"
                    End If

                    ' Cashback adds a segment only when present, with no placeholder, so otherwise
                    ' the key ends after the return segment.
                    If Me.CashbackBonuses.Exists(Function(x) x.ProductID = delivery.ProductID) Then
                        groupKey &= "_" & Me.CashbackBonuses.Find(Function(x) x.ProductID = delivery.ProductID).Price
                    End If


                    ' Items with an equal key join the existing group in iteration order, so a
                    ' group's first item is the first matching delivery item.
                    If rs.ContainsKey(groupKey) Then
                        rs.Item(groupKey).Items.Add(delivery)
                    Else
                        Dim st As New DeliveryTimes()
                        st.Items.Add(delivery)

                        rs.Add(groupKey, st)
                    End If
                Next
            End If

            Return rs.Values.ToList
        End Get
    End Property

#End Region

#Region "ReturnInformations"


    ''' <summary>
    ''' Rückgabeinformationen
    ''' </summary>
    ''' <remarks></remarks>
    Private _ReturnInformations As List(Of ProductReturnInformation)

    ''' <summary>
    ''' Rückgabeinformationen
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ReturnInformations() As List(Of ProductReturnInformation)
        Get
            Return Me._ReturnInformations
        End Get
        Set(ByVal value As List(Of ProductReturnInformation))
            Me._ReturnInformations = value
        End Set
    End Property

#End Region

#Region "Kundenkonto"


    ''' <summary>
    ''' Artikel im Vergleich?
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsInCompare As Boolean

    ''' <summary>
    ''' Artikel im Vergleich?
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsInCompare() As Boolean
        Get
            Return Me._IsInCompare
        End Get
        Set(ByVal value As Boolean)
            Me._IsInCompare = value
        End Set
    End Property


    ''' <summary>
    ''' Anzahl Artikel im Warenkorb
    ''' </summary>
    ''' <remarks></remarks>
    Private _InBasketCount As List(Of ProductAmount)

    ''' <summary>
    ''' Anzahl Artikel im Warenkorb
    ''' </summary>
    ''' <remarks></remarks>
    Public Property InBasketCount() As List(Of ProductAmount)
        Get
            ' SetGTMRemoveFromCartCode sums these amounts. The parameterless constructor leaves
            ' the list as Nothing.
            Return Me._InBasketCount
        End Get
        Set(ByVal Value As List(Of ProductAmount))
            Me._InBasketCount = Value
        End Set
    End Property

    Private _ReturningCancelCharge As Double

    ''' <summary>
    ''' Beinhaltet den Anteil der Stornogebühr bei einer Rücknahme für ein Produkt (z.B. 20%), der bei einer Rücknahme abgezogen werden muss.
    ''' 
    ''' Wird nur im Warenkorb bei einer Rücknahme ausgefüllt. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ReturningCancelCharge() As Double
        Get
            Return Me._ReturningCancelCharge
        End Get
        Set(ByVal Value As Double)
            Me._ReturningCancelCharge = Value
        End Set
    End Property


    Private _ReturningToReturnAmount As Double

    ''' <summary>
    ''' Bei einer Retoure entspricht die Property dem Anteil der Stornogebühr bei einer Rückgabe für ein Produkt (z.B. 20%) den der Kunde auf sich nehmen muss
    ''' 
    ''' Wird in der Kompatiblen Suchliste für Rücknahmen retournierter Produkte benötigt.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ReturningToReturnAmount() As Double
        Get
            Return Me._ReturningToReturnAmount
        End Get
        Set(ByVal Value As Double)
            Me._ReturningToReturnAmount = Value
        End Set
    End Property

#End Region

#Region "Objekt-Properties"


    ''' <summary>
    ''' ist Elektro-Teil
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsElectro As Boolean

    ''' <summary>
    ''' ist Elektro-Teil
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsElectro() As Boolean
        Get
            Return Me._IsElectro
        End Get
        Set(ByVal value As Boolean)
            Me._IsElectro = value
        End Set
    End Property


    ''' <summary>
    ''' Gruppen-Priorität des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _GroupPriority As Integer

    ''' <summary>
    ''' Gruppen-Priorität des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property GroupPriority() As Integer
        Get
            Return Me._GroupPriority
        End Get
        Set(ByVal value As Integer)
            Me._GroupPriority = value
        End Set
    End Property


    ''' <summary>
    ''' Qualitätsstufe des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _QualityLevel As Integer

    ''' <summary>
    ''' Qualitätsstufe des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property QualityLevel() As Integer
        Get
            ' When IsQualityAsManufacturer is set and QualityLevelName is empty, the ToString text
            ' of this value becomes the manufacturer.
            Return Me._QualityLevel
        End Get
        Set(ByVal value As Integer)
            Me._QualityLevel = value
        End Set
    End Property


    ''' <summary>
    ''' Qualitätsstufe des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _QualityLevelName As String

    ''' <summary>
    ''' Qualitätsstufe des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property QualityLevelName() As String
        Get
            Return Me._QualityLevelName
        End Get
        Set(ByVal value As String)
            Me._QualityLevelName = value
        End Set
    End Property


    ''' <summary>
    ''' Suchbegriff des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Private _IdentifierA As String

    ''' <summary>
    ''' Suchbegriff des Artikels
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IdentifierA() As String
        Get
            Return Me._IdentifierA
        End Get
        Set(ByVal value As String)
            Me._IdentifierA = value
        End Set
    End Property


    ''' <summary>
    ''' Produktgruppe
    ''' </summary>
    ''' <remarks></remarks>
    Private _ProductGroupID As Integer


    ''' <summary>
    ''' Produktgruppe
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ProductGroupID() As Integer
        Get
            Return Me._ProductGroupID
        End Get
        Set(ByVal value As Integer)
            Me._ProductGroupID = value
        End Set
    End Property


    ''' <summary>
    ''' Maßeinheit
    ''' </summary>
    ''' <remarks></remarks>
    Private _Unit As String

    ''' <summary>
    ''' Maßeinheit
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Unit() As String
        Get
            Return Me._Unit
        End Get
        Set(ByVal value As String)
            Me._Unit = value
        End Set
    End Property


    Private _UnitVal As ProductAttribute.UnitMeasure

    Public Property UnitVal() As ProductAttribute.UnitMeasure
        Get
            Return Me._UnitVal
        End Get
        Set(ByVal Value As ProductAttribute.UnitMeasure)
            Me._UnitVal = Value
        End Set
    End Property


#End Region

#Region "Seo"


    Private _SEO As SeoObject

    Public Property SEO() As SeoObject
        Get
            Return Me._SEO
        End Get
        Set(ByVal value As SeoObject)
            Me._SEO = value
        End Set
    End Property


    Private _ConversionCodes As ConversionCodesObject

    Public Property ConversionCodes() As ConversionCodesObject
        Get
            ' The GTM methods recreate this when it is Nothing before adding their codes.
            Return Me._ConversionCodes
        End Get
        Set(ByVal value As ConversionCodesObject)
            Me._ConversionCodes = value
        End Set
    End Property


#End Region

#End Region

#End Region

    ''' <summary>
    ''' Leaves every collection, SystemItem, CrossSettings, SEO and ConversionCodes as Nothing. A
    ''' caller using this constructor must assign them before reading the merging, price or delivery
    ''' getters.
    ''' </summary>
    Public Sub New()
        Me.IsQualityAsManufacturer = False
    End Sub

    ''' <summary>
    ''' Creates the empty collections and the SEO and conversion objects, but no SystemItem,
    ''' CrossSettings or Stocks. The text and image getters still need those assigned.
    ''' </summary>
    Public Sub New(groupID As Integer, groupCode As String, minimumOrder As Double)
        Me.GroupID = groupID
        Me.GroupCode = groupCode
        Me.MinimumOrder = minimumOrder

        Me.InBasketCount = New List(Of ProductAmount)
        Me.SortedProductIDs = New List(Of SortedID)
        Me.StocksByProductIDs = New StockStateByProductIDs
        Me.ReturnInformations = New List(Of ProductReturnInformation)
        Me.CashbackBonuses = New List(Of CashbackBonus)

        Me.SEO = New SeoObject
        Me.ConversionCodes = New ConversionCodesObject

        Me.IsQualityAsManufacturer = False
    End Sub

    ''' <summary>
    ''' The only constructor that builds SystemItem, from the plain name, manufacturer and
    ''' description passed in. Those values are then read back through the merging getters and are
    ''' not stored on this class.
    ''' </summary>
    Public Sub New(groupID As Integer, groupCode As String, productCode As String, name As String, manufacturer As String, shortDescription As String, minimumOrder As Double, isAction As Boolean, isNew As Boolean, isSale As Boolean, stocks As StockState, crossSources As CrossSources, crossSettings As CrossSettings)
        Me.GroupID = groupID
        Me.GroupCode = groupCode
        Me.ProductCode = productCode
        Me.MinimumOrder = minimumOrder
        Me.IsAction = isAction
        Me.IsSale = isSale
        Me.IsNew = isNew
        Me.Stocks = stocks
        Me.CrossSource = crossSources
        Me.CrossSettings = crossSettings

        Me.SystemItem = New CatalogSystemItem(name, manufacturer, shortDescription)
        Me.SortedProductIDs = New List(Of SortedID)
        Me.StocksByProductIDs = New StockStateByProductIDs
        Me.ReturnInformations = New List(Of ProductReturnInformation)
        Me.CashbackBonuses = New List(Of CashbackBonus)
        Me.InBasketCount = New List(Of ProductAmount)

        Me.SEO = New SeoObject
        Me.ConversionCodes = New ConversionCodesObject

        Me.IsQualityAsManufacturer = False
    End Sub


    ''' <summary>
    ''' BinaryFormatter does not call a constructor. This runs before the stored field values are
    ''' applied, so the empty lists remain only where the stream supplies no value for them. SEO and
    ''' ConversionCodes are not reset here.
    ''' </summary>
    <OnDeserializing>
    Private Sub OnDeserializing(ByVal context As StreamingContext)
        Me.SortedProductIDs = New List(Of SortedID)
        Me.StocksByProductIDs = New StockStateByProductIDs
        Me.ReturnInformations = New List(Of ProductReturnInformation)
        Me.CashbackBonuses = New List(Of CashbackBonus)
        Me.InBasketCount = New List(Of ProductAmount)

        Me.IsQualityAsManufacturer = False
    End Sub


    Public Function Clone() As Object Implements ICloneable.Clone
        If Me Is Nothing Then
            Return Nothing
        End If

        ' Serializing into memory and reading the stream back gives a deep copy of every
        ' serialized field, so collections in the clone are not shared with the source.
        Dim Formatter As New BinaryFormatter
        Dim Stream As New MemoryStream()
        Formatter.Serialize(Stream, Me)
        ' Without rewinding, Deserialize would start reading at the end of the stream and fail.
        Stream.Seek(0, SeekOrigin.Begin)

        Return DirectCast(Formatter.Deserialize(Stream), CatalogItem)
    End Function

    Public Sub SetGTMAddToCartCode(userID As Integer, language As String, pageCategory As String, productList As String, productCategory As String, position As Integer, currencyCode As String, isProductVolumeFromIdentifierAEnabled As Boolean)
        Dim sm As New Modul

        ' ConversionCodes can be Nothing after the parameterless constructor, so it is created on
        ' demand.
        If Me.ConversionCodes Is Nothing Then
            Me.ConversionCodes = New ConversionCodesObject
        End If

        ' += adds the new code to whatever is already stored, so repeated calls accumulate.
        ' Reading Me.Name requires CrossSettings and SystemItem to be set.
        Me.ConversionCodes.AddToCart += sm.GetGTMAddToCart(userID, language, Me.Name, pageCategory, productList, productCategory, Me, position, currencyCode, isProductVolumeFromIdentifierAEnabled, False)
    End Sub

    Public Sub SetGTMRemoveFromCartCode(userID As Integer, language As String, pageCategory As String, productList As String, productCategory As String, position As Integer, currencyCode As String, isProductVolumeFromIdentifierAEnabled As Boolean, amount As Double)
        Dim sm As New Modul

        If Me.ConversionCodes Is Nothing Then
            Me.ConversionCodes = New ConversionCodesObject
        End If
        ' Sums the quantities of all basket entries for this item, so InBasketCount must not be
        ' Nothing.
        Dim totalAmount As Double = 0

        For Each basketItem As ProductAmount In Me.InBasketCount
            totalAmount += basketItem.Amount
        Next

        ' -1 or less means no extra amount. For example, basket entries 2 and 3 with amount 1 give
        ' a total of 6.
        If amount > -1 Then
            totalAmount += amount
        End If

        ' A positive total is reported; otherwise the raw amount is passed. An empty basket with
        ' amount -1 therefore sends -1, and with amount 0 sends 0.
        Me.ConversionCodes.RemoveFromCart += sm.GetGTMRemoveFromCart(userID, language, Me.Name, pageCategory, productList, productCategory, Me, position, currencyCode, isProductVolumeFromIdentifierAEnabled, If(totalAmount > 0, totalAmount, amount), False)
    End Sub

    ''' <summary>
    ''' Members start at 1, so the default 0 of a freshly created item's Type matches neither
    ''' member.
    ''' </summary>
    Public Enum Types
        Product = 1
        Service = 2
    End Enum

End Class
End Namespace
