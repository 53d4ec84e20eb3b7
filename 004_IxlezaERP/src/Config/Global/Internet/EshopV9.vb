' Holds the e-shop settings as one object, shown in a property grid and stored by numeric key
' through the Configuration(Of EshopV9) base class. Most scalar properties call a base GetValue
' method (Boolean, Integer, String, NString, Date or Double) with a Long key and a default
' argument, and the matching SetValue method with the same key. Sub-sections such as catalogs,
' SEO, B2B, B2C, email and privacy are produced on each read by Configuration(Of T).Inherit(Me),
' which receives this instance. XSLT templates and the terms file go to
' Config.ConfigurationRepository with Me.IDBranch, and the IP black and white lists are queried
' straight from two database tables. The System.ComponentModel attributes label and group each
' value in the grid, and the custom editor and converter attributes name the editors for the
' complex values.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports Ixleza.ERP.Config.[Global].Privacy
Imports Ixleza.ERP.Config.[Global].Catalogs
Imports Ixleza.ERP.Entities.CatalogResult
Imports Ixleza.ERP.Entities.Orders
Imports Ixleza.ERP.Entities.Search
Imports Ixleza.ERP.Entities.UISetting
Imports Ixleza.ERP.Ecommerce
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.SQLClient
Imports DateTime = System.DateTime

Namespace Config.Global.Internet
    ''' <summary>
    ''' The class carries ConfigurableByBranch, and most properties repeat it one by one. Katalogs,
    ''' KatalogsOptions, QualityLevels, IPBlackList, IPWhiteList and PrivacyDocuments do not have
    ''' it, so copy the attribute deliberately when adding a property next to one of them.
    ''' </summary>
    <ConfigurableByBranch>
    Public Class EshopV9

        Inherits Configuration(Of EshopV9)

        ''' <summary>
        ''' The class declares no explicit fields (QualityLevels has only its auto-property backing
        ''' field), so construction only forwards to the base. Every value below is fetched on
        ''' demand through base accessors or the repository.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Subscribes to the base ConfigurationSaved event through Handles, so code placed here
        ''' runs whenever the base raises that event. The body is empty, so saving currently
        ''' triggers nothing extra in this class.
        ''' </summary>
        Private Sub EshopV9_ConfigurationSaved() Handles MyBase.ConfigurationSaved



        End Sub

#Region " Fields, Properties, Methods "

        ''' <summary> Nastavení dostupných katalogů</summary>
        ''' <remarks>Kód: 1000000</remarks>
        <Browsable(True)>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        <DisplayName("Nastavení dostupných katalogů")>
        <CategoryAttribute("Katalogy")>
        <DescriptionAttribute("")>
        Public ReadOnly Property Katalogs() As Catalogs.AllCatalogs
            Get
                ' Builds the catalog section by passing this instance to Configuration(Of
                ' Catalogs.AllCatalogs).Inherit on every read. The property is ReadOnly, so the
                ' grid edits the returned object's own members, which ExpandableClassConverter
                ' unfolds, rather than replacing the section.
                Return Configuration(Of Catalogs.AllCatalogs).Inherit(Me)
            End Get
        End Property

        ''' <summary> Nastavení specifická pro katalogy</summary>
        ''' <remarks>Kód: 1000000</remarks>
        <Browsable(True)>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        <DisplayName("Nastavení specifická pro katalogy")>
        <CategoryAttribute("Katalogy")>
        <DescriptionAttribute("")>
        Public ReadOnly Property KatalogsOptions() As EshopV9CatalogOptions
            Get
                ' Same Inherit pattern as Katalogs, but typed to EshopV9CatalogOptions. Neither of
                ' the two catalog sections carries ConfigurableByBranch, unlike the sections that
                ' follow.
                Return Configuration(Of EshopV9CatalogOptions).Inherit(Me)
            End Get
        End Property

        ''' <summary> Externí nástroje </summary>
        ''' <remarks>Kód: 1000000</remarks>
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Externí nástroje")>
        <CategoryAttribute("Online marketing")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ExternalTools() As ExternalTools
            Get
                ' Returns the ExternalTools section through Inherit(Me). Any caching or reuse
                ' between reads is decided by Inherit; this getter calls it again on every access.
                Return Configuration(Of ExternalTools).Inherit(Me)
            End Get
        End Property

        ''' <summary> Nastavení SEO </summary>
        ''' <remarks>Kód: 1000000</remarks>
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení SEO")>
        <CategoryAttribute("Online marketing")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property SeoModul() As SeoModul
            Get
                ' The SEO section is obtained the same way. Because the getter has no setter, a
                ' caller that wants different SEO values changes properties on the returned
                ' SeoModul, never this reference.
                Return Configuration(Of SeoModul).Inherit(Me)
            End Get
        End Property

        ''' <summary> Další nastavení </summary>
        ''' <remarks>Kód: 1000000</remarks>
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Další nastavení")>
        <CategoryAttribute("Online marketing")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property OtherSettings() As Internet.OtherSettings
            Get
                ' The declared type is written Internet.OtherSettings while Inherit uses plain
                ' OtherSettings. Both resolve to the same class because this file sits in
                ' namespace Config.Global.Internet.
                Return Configuration(Of OtherSettings).Inherit(Me)
            End Get
        End Property

        ''' <summary> B2C </summary>
        ''' <remarks>Kód: 1000000</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("B2C")>
        <CategoryAttribute("Nastavení podle způsobu provozu")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property B2C() As EshopV9B2CSpecific
            Get
                ' B2C-specific settings live in their own EshopV9B2CSpecific section, built
                ' through Inherit(Me) like the other sections.
                Return Configuration(Of EshopV9B2CSpecific).Inherit(Me)
            End Get
        End Property

        ''' <summary> B2B </summary>
        ''' <remarks>Kód: 1000000</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("B2B")>
        <CategoryAttribute("Nastavení podle způsobu provozu")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property B2B() As EshopV9B2BSpecific
            Get
                ' Mirrors B2C with EshopV9B2BSpecific. The two sections are separate types, so a
                ' setting added to one does not appear in the other.
                Return Configuration(Of EshopV9B2BSpecific).Inherit(Me)
            End Get
        End Property

        ''' <summary> Seskupit zobrazené zboží podle úrovně kvality </summary>
        ''' <remarks>Kód: 8110513</remarks>
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Seskupit zobrazené zboží podle úrovně kvality")>
        <CategoryAttribute("Seskupení podle úrovní kvality")>
        <DescriptionAttribute("")>
        Public Property IsQualityLevelFilterApplied() As Boolean
            Get
                ' Reads key 8110513 with False as the default argument, so grouping by quality
                ' level is off until something stores True. The levels themselves come from
                ' QualityLevels, which has no accessor call and whose auto-property backing field
                ' is never assigned in this class.
                Return Me.GetValueBoolean(8110513L, False)
            End Get
            Set(ByVal Value As Boolean)
                ' Writes under the same key the getter reads; keeping the two literals identical
                ' is what makes a saved value visible again on the next read.
                Me.SetValueBoolean(8110513L, Value)
            End Set
        End Property




        ''' <summary> Definice úrovní kvality </summary>
        <Browsable(True)>
        <DisplayName("Nastavení úrovní kvality")>
        <CategoryAttribute("Seskupení podle úrovní kvality")>
        <DescriptionAttribute("")>
        <CustomEditor(CustomEditors.QualityLevelEditor)>
        <CustomConverter(CustomConverters.QualityLevelConverter)>
        Public ReadOnly Property QualityLevels() As Object


        ''' <summary> Zobrazit potvrzení dodávky </summary>
        ''' <remarks>Kód: 8110009</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit potvrzení dodávky")>
        <CategoryAttribute("Potvrzování dodávek")>
        <DescriptionAttribute("Zobrazí v eshopu nástroj pro potvrzení dodávky k zákazníkovi")>
        Public Property DeliveryConfirmationShow() As Boolean
            Get
                ' Key 8110009, default False. This only decides whether the confirmation tool is
                ' offered; whether it is required is read separately from
                ' DeliveryConfirmationEnforce.
                Return Me.GetValueBoolean(8110009L, False)
            End Get
            Set(ByVal Value As Boolean)
                ' Stores the flag under 8110009. Nothing here links it to the Enforce flag, so
                ' Enforce can be True while Show is False.
                Me.SetValueBoolean(8110009L, Value)
            End Set
        End Property

        ''' <summary> Vynutit potvrzení dodávky </summary>
        ''' <remarks>Kód: 8110010</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Vynutit potvrzení dodávky")>
        <CategoryAttribute("Potvrzování dodávek")>
        <DescriptionAttribute("Vynutí od zákazníka potvrzení dodávky (bez potvrzení dodávky nepovolí vytvoření objednávky)")>
        Public Property DeliveryConfirmationEnforce() As Boolean
            Get
                ' Key 8110010, default False. Its description ties it to blocking order creation,
                ' but that check happens wherever this property is consumed, not in this class.
                Return Me.GetValueBoolean(8110010L, False)
            End Get
            Set(ByVal Value As Boolean)
                ' Setting this does not change DeliveryConfirmationShow or
                ' DeliveryConfirmationStartDate; each of the three confirmation settings has its
                ' own key.
                Me.SetValueBoolean(8110010L, Value)
            End Set
        End Property

        ''' <summary> Počáteční datum </summary>
        ''' <remarks>Kód: 8110011</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Počáteční datum")>
        <CategoryAttribute("Potvrzování dodávek")>
        <DescriptionAttribute("Počáteční datum, po kterém musí být dodávky potvrzovány (platí v případě zapnuté volby vynutit potvrzení dodávky)")>
        Public Property DeliveryConfirmationStartDate() As DateTime
            Get
                ' The default is computed, not stored: New DateTime() is the minimum value, the
                ' first instant of year 1, and AddYears(2014) moves it to the first instant of
                ' year 2015. That value is returned only when key 8110011 holds nothing.
                Return Me.GetValueDate(8110011L, New DateTime().AddYears(2014))
            End Get
            Set(ByVal Value As DateTime)
                ' Saves the date through SetValueDate under 8110011. The value goes in as a
                ' DateTime, so any time-of-day part is passed along unchanged.
                Me.SetValueDate(8110011L, Value)
            End Set
        End Property

        ''' <summary> Maximální počet dní, kdy mohou dodací listy zůstat nepotvrzené </summary>
        ''' <remarks>Kód: 8110917</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Maximální počet dní, kdy mohou dodací listy zůstat nepotvrzené")>
        <CategoryAttribute("Potvrzování dodávek")>
        <DescriptionAttribute("")>
        Public Property DeliveryNotesConfirmationIgnoredDaysCount() As Integer
            Get
                ' Integer day count under key 8110917 with default 0. The type itself puts no
                ' bound on the value, so negative counts are storable.
                Return Me.GetValueInteger(8110917L, 0)
            End Get
            Set(ByVal Value As Integer)
                Me.SetValueInteger(8110917L, Value)
            End Set
        End Property


        ''' <summary>Časový posun vzhledem k nastavení serveru (v hodinách)</summary>
        ''' <remarks>Kód: 8110757</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Časový posun vzhledem k nastavení serveru (v hodinách)")>
        <CategoryAttribute("Regionální nastavení")>
        <DescriptionAttribute("")>
        Public Property TimeShift() As Integer
            Get
                ' Whole hours under key 8110757, default 0. Because the type is Integer, a shift
                ' such as 5.5 hours cannot be represented; only whole-hour offsets like 1 or -2
                ' can be stored.
                Return Me.GetValueInteger(8110757L, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Stores the hour shift as given; nothing here clamps it to a plausible range such
                ' as -12 to 14.
                Me.SetValueInteger(8110757L, Value)
            End Set
        End Property

        ''' <summary>Vícejazyčnost pro registraci</summary>
        ''' <remarks>Kód: 8110512</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zapnout multijazyčnou odpověď pro registraci")>
        <CategoryAttribute("Regionální nastavení")>
        <DescriptionAttribute("")>
        Public Property EnabledMultilanguageRegistrationResponse() As Boolean
            Get
                ' Key 8110512, default False, so the multilingual registration response is off
                ' unless switched on.
                Return Me.GetValueBoolean(8110512L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110512L, Value)
            End Set
        End Property

        ''' <summary> Email </summary>
        ''' <remarks>Kód: 1000000</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Email")>
        <CategoryAttribute("Informační služby")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Email() As EshopV9Email
            Get
                ' The email section is a separate EshopV9Email object obtained through
                ' Inherit(Me), grouped under the information-services category in the grid.
                Return Configuration(Of EshopV9Email).Inherit(Me)
            End Get
        End Property

        ''' <summary>Zobrazovat možnost výběru priority objednávky.</summary>
        ''' <remarks>Kód: 8110973</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit možnost výběru priority objednávky.")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property ShowOrderPriorityInBasket() As Boolean
            Get
                ' Key 8110973 with default False; the order-priority choice stays hidden in the
                ' basket until set.
                Return Me.GetValueBoolean(8110973L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110973L, Value)
            End Set
        End Property

        ''' <summary>Zobrazit možnost výběru dodacího datumu a času objednávky.</summary>
        ''' <remarks>Kód: 8110966</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit možnost výběru dodacího datumu a času objednávky.")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property OrderFormShowDeliveryTimeSetting() As Boolean
            Get
                ' Key 8110966, default False, controlling whether delivery date and time can be
                ' chosen in the order form.
                Return Me.GetValueBoolean(8110966L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110966L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit v košíku rychlé položky k přidání (import/export dat) </summary>
        ''' <remarks>Kód: 8110948</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit v košíku rychlé položky k přidání (import/export dat)")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property BasketShowImportExport() As Boolean
            Get
                ' One of the few basket flags with True as the default argument: with nothing
                ' stored under 8110948 the import/export quick items are shown.
                Return Me.GetValueBoolean(8110948L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110948L, Value)
            End Set
        End Property

        ''' <summary>Zástupný text v poznámce při objednávce </summary>
        ''' <remarks>Kód: 8110525</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zástupný text v poznámce")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        <CustomEditor(CustomEditors.ValueLongStringListEditor)>
        <CustomConverter(CustomConverters.ValueLongStringListConverter)>
        Public Property OrderNotePlaceholderText() As String
            Get
                ' Uses the N-variant GetValueNString, as the setter below does, and the
                ' long-string list editor and converter. Switching only one side to GetValueString
                ' or SetValueString would route the value through a different accessor.
                ' String.Empty is the default argument.
                Return Me.GetValueNString(8110525L, String.Empty)
            End Get
            Set(ByVal Value As String)
                ' Writes through SetValueNString to match the getter's GetValueNString.
                Me.SetValueNString(8110525L, Value)
            End Set
        End Property


        ''' <summary>Při objednání rozdělit položky mezi dodavatele</summary>
        ''' <remarks>Kód: 8110040</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Rozdělit položku mezi dodavatele")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("Při vytváření objednávky v systému rozdělit položku mezi dostupné dodavatele dané položky pokud je to potřeba")>
        Public Property AutoSplitOrderItems() As Boolean
            Get
                ' Key 8110040, default False. The related AutoSplitOrderItemsWoGPC flag, under
                ' 8110041, is stored independently.
                Return Me.GetValueBoolean(8110040L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110040L, Value)
            End Set
        End Property

        ''' <summary>Zobrazení barviček jako stav dostupnosti položky </summary>
        ''' <remarks>Kód: 8110754</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit barevně stav dostupnosti položek")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property AreStockStatesInBasketDisplayed() As Boolean
            Get
                ' Key 8110754, default False, for showing stock states in colour in the basket.
                Return Me.GetValueBoolean(8110754L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110754L, Value)
            End Set
        End Property

        ''' <summary>Při zvolení dopravy provést zapsání názvu do textu poznámky</summary>
        ''' <remarks>Kód: 8110768</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zapsat vybranou dopravu do poznámky k objednávce")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property CopyTransportTypeToOrderNote() As Boolean
            Get
                ' Key 8110768, default False, for copying the chosen transport name into the order
                ' note; the note placeholder itself comes from OrderNotePlaceholderText.
                Return Me.GetValueBoolean(8110768L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110768L, Value)
            End Set
        End Property

        ''' <summary>Zobrazit volbu vlastního čísla při vytváření nové objednávky.</summary>
        ''' <remarks>Kód: 8110630</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit volbu vlastního čísla objednávky")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property ShowCustomOrderNumber() As Boolean
            Get
                ' Key 8110630, default False, for offering a custom order number when creating an
                ' order.
                Return Me.GetValueBoolean(8110630L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110630L, Value)
            End Set
        End Property


        ''' <summary> Zobrazit v košíku položky na ostatních skladech jako k dodání </summary>
        ''' <remarks>Kód: 8110818</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit v košíku položky na ostatních skladech jako k dodání")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property ShowProductsOnOtherStocksAsAvailableForDeliveryInBasket() As Boolean
            Get
                ' Key 8110818, default False, for presenting products on other stocks as available
                ' for delivery in the basket.
                Return Me.GetValueBoolean(8110818L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110818L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit možnost vytvoření cenové nabídky </summary>
        ''' <remarks>Kód: 8110891</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit možnost vytvoření cenové nabídky")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property ShowPriceOffer() As Boolean
            Get
                ' True is the default argument under 8110891, so the price-offer option is visible
                ' unless explicitly disabled.
                Return Me.GetValueBoolean(8110891L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110891L, Value)
            End Set
        End Property


        ''' <summary>XSLT šablona pro text stránky s potvrzením o přijetí objednávky</summary>
        ''' <remarks>Kód: 8110760</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("XSLT šablona pro text stránky s potvrzením o přijetí objednávky")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        <CustomEditor(CustomEditors.XMLEditorLocalizable)>
        <CustomConverter(CustomConverters.XMLConverterLocalizable)>
        Public Property OrderConfirmationPageXSLT() As HTMLPage
            Get
                ' This setting is read through Config.ConfigurationRepository with Me.IDBranch, not
                ' through the instance accessors, so the branch is passed explicitly. The getter
                ' and the setter must use the same key and the same IDBranch.
                Return Config.ConfigurationRepository.GetValueHTML(8110760L, Me.IDBranch)
            End Get
            Set(ByVal Value As HTMLPage)
                ' Writes the template through the repository with the same key 8110760 and the
                ' same Me.IDBranch as the getter above, so the stored value belongs to this
                ' instance's branch.
                Config.ConfigurationRepository.SetValueHTML(8110760L, Value, Me.IDBranch)
            End Set
        End Property

        ''' <summary>XSLT šablona pro text emailu s potvrzením o přijetí objednávky</summary>
        ''' <remarks>Kód: 8110761</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("XSLT šablona pro text emailu s potvrzením o přijetí objednávky")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        <CustomEditor(CustomEditors.XMLEditorLocalizable)>
        <CustomConverter(CustomConverters.XMLConverterLocalizable)>
        Public Property OrderConfirmationEmailXSLT() As HTMLPage
            Get
                ' Order-confirmation email template under 8110761, fetched from the repository for
                ' Me.IDBranch. The localizable XML editor and converter handle editing; this
                ' getter returns whatever HTMLPage the repository gives back.
                Return Config.ConfigurationRepository.GetValueHTML(8110761L, Me.IDBranch)
            End Get
            Set(ByVal Value As HTMLPage)
                ' Must keep key 8110761 and Me.IDBranch in step with the getter, or an edited
                ' template would be saved where the getter never looks.
                Config.ConfigurationRepository.SetValueHTML(8110761L, Value, Me.IDBranch)
            End Set
        End Property

        ''' <summary>XSLT šablona pro text emailu s potvrzením o přijetí platby přes platební bránu</summary>
        ''' <remarks>Kód: 8110826</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("XSLT šablona pro text emailu s potvrzením o přijetí platby přes platební bránu")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        <CustomEditor(CustomEditors.XMLEditorLocalizable)>
        <CustomConverter(CustomConverters.XMLConverterLocalizable)>
        Public Property PaymentGatewayConfirmationEmailXSLT() As HTMLPage
            Get
                ' Payment-gateway confirmation email template under 8110826, read per branch from
                ' the repository like the other XSLT templates.
                Return Config.ConfigurationRepository.GetValueHTML(8110826L, Me.IDBranch)
            End Get
            Set(ByVal Value As HTMLPage)
                Config.ConfigurationRepository.SetValueHTML(8110826L, Value, Me.IDBranch)
            End Set
        End Property

        ''' <summary>Vkládat automaticky službové karty doprav a plateb k objednávce</summary>
        ''' <remarks>Kód: 8110750</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Vkládat automaticky službové karty zpoplatněných doprav do objednávky")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property InsertDeliveryPaymentServiceProductsToOrder() As Boolean
            Get
                ' Default True under 8110750, so service cards for charged transport and payment
                ' are inserted into orders until turned off.
                Return Me.GetValueBoolean(8110750L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110750L, Value)
            End Set
        End Property

        ''' <summary>Při objednání rozdělit položky mezi dodavatele bez GP</summary>
        ''' <remarks>Kód: 8110041</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Rozdělit položku mezi dodavatele (i bez GP)")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("Rozdělit položku mezi dostupné dodavatele i pokud nemají nastavenu globální cenovou politiku")>
        Public Property AutoSplitOrderItemsWoGPC() As Boolean
            Get
                ' Key 8110041, default False. It is stored separately from AutoSplitOrderItems;
                ' how the two combine is decided where they are read.
                Return Me.GetValueBoolean(8110041L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110041L, Value)
            End Set
        End Property

        ''' <summary> Lze zboží které není skladem přidat do košíku </summary>
        ''' <remarks>Kód: 8110501</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Lze zboží které není skladem přidat do košíku")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property AreOutOfStockProductsInsertableToBasket() As Boolean
            Get
                ' Key 8110501 with default False: out-of-stock products cannot be put in the
                ' basket unless this is set.
                Return Me.GetValueBoolean(8110501L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110501L, Value)
            End Set
        End Property

        ''' <summary>Poslední kúpeno</summary>
        ''' <remarks>Kód: 8110502</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit v košíku poslední zakoupené položky")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property ShowLastBoughtProductsInBasket() As Boolean
            Get
                ' Key 8110502, default True, so the last bought items are shown in the basket by
                ' default; how many is limited by MaxLastOrderProductsCount.
                Return Me.GetValueBoolean(8110502L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110502L, Value)
            End Set
        End Property

        ''' <summary> Maximální počet zobrazených posledních zakoupených položek v košíku </summary>
        ''' <remarks>Kód: 8110716</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Maximální počet zobrazených posledních zakoupených položek v košíku")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property MaxLastOrderProductsCount() As Integer
            Get
                ' Integer limit under 8110716 with default 10, so with nothing stored at most 10
                ' last bought items are offered.
                Return Me.GetValueInteger(8110716L, 10)
            End Get
            Set(ByVal Value As Integer)
                Me.SetValueInteger(8110716L, Value)
            End Set
        End Property

        ''' <summary> Maximální počet slevových kódů, které je možné použít v objednávce </summary>
        ''' <remarks>Kód: 8110964</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Maximální počet slevových kódů, které je možné použít v objednávce")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property MaxPromoCodesInOrderCount() As Integer
            Get
                ' Key 8110964 with default -1. A negative value is returned when nothing is
                ' stored, so consumers must check the sign before treating it as a plain count.
                Return Me.GetValueInteger(8110964L, -1)
            End Get
            Set(ByVal Value As Integer)
                Me.SetValueInteger(8110964L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit v objednávce volbu pro objednání zboží, které není skladem </summary>
        ''' <remarks>Kód: 8110526</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit v objednávce volbu pro objednání zboží, které není skladem")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property IsOrderProductsNotOnStockShow() As Boolean
            Get
                ' Key 8110526, default False, for offering the option to order goods that are not
                ' in stock.
                Return Me.GetValueBoolean(8110526L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110526L, Value)
            End Set
        End Property


        ''' <summary> Preferovat objednávání položek, které nejsou skladem </summary>
        ''' <remarks>Kód: 8110527</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Preferovat objednávání položek, které nejsou skladem")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property IsPreferredOrderProductsNotOnStock() As Boolean
            Get
                ' Key 8110527 defaults to True, independently of IsOrderProductsNotOnStockShow,
                ' which defaults to False; nothing here makes the preference depend on the option
                ' being shown.
                Return Me.GetValueBoolean(8110527L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110527L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit dodací list </summary>
        ''' <remarks>Kód: 8110529</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit dodací list")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("Zobrazit v eshopu možnost dodací list jako možnost samotného dokladu")>
        Public Property IsDeliveryNotePaymentEnabled() As Boolean
            Get
                ' Key 8110529 with default True, so the delivery-note document option is enabled
                ' by default.
                Return Me.GetValueBoolean(8110529L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110529L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat slevové kódy </summary>
        ''' <remarks>Kód: 8110921</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit slevové kódy")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property ShowPromoCodes() As Boolean
            Get
                ' Key 8110921, default False. The maximum number of codes per order is read
                ' separately from MaxPromoCodesInOrderCount.
                Return Me.GetValueBoolean(8110921L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110921L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit v košíku možnost přepnout na maloobchodní ceny </summary>
        ''' <remarks>Kód: 8110974</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit v košíku možnost přepnout na maloobchodní ceny")>
        <CategoryAttribute("Košík a objednávka")>
        <DescriptionAttribute("")>
        Public Property ShowToogleToRetailPricesInBasket() As Boolean
            Get
                ' Key 8110974, default False, for the basket switch to retail prices. The getter
                ' is spelled ShowToogleToRetailPricesInBasket and callers use that name.
                Return Me.GetValueBoolean(8110974L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110974L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit bonusové body k získání </summary>
        ''' <remarks>Kód: 8110962</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit u produktů bonusové body k získání")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("")>
        Public Property ProductPointEnabled() As Boolean
            Get
                ' Key 8110962, default False. It sits in the unassigned category together with
                ' ProductPointShowInPoints, which picks the display form.
                Return Me.GetValueBoolean(8110962L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110962L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit bonusové body v bodovém vyjádření </summary>
        ''' <remarks>Kód: 8110963</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit bonusové body v bodovém vyjádření")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("ANO - Bodová hodnota, NE - Peněžní hodnota")>
        Public Property ProductPointShowInPoints() As Boolean
            Get
                ' Key 8110963, default False; per its description True means the point value and
                ' False the monetary value.
                Return Me.GetValueBoolean(8110963L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110963L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit položky z vyhledávání bez aktivního dodavatale </summary>
        ''' <remarks>Kód: 8110521</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit položky bez aktivního dodavatale (které nelze dodat)")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ShowProductsWithoutActiveSuppliers() As Boolean
            Get
                ' Key 8110521, default False, so products without an active supplier are hidden
                ' from results unless enabled.
                Return Me.GetValueBoolean(8110521L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110521L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat formulář u produktu dotazující se zda je produkt dostupný</summary>
        ''' <remarks>Kód: 8110511</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazení formuláře - dotaz na produkt")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ShowNotFoundForm() As Boolean
            Get
                ' Key 8110511 with default True, so the product inquiry form is shown by default.
                Return Me.GetValueBoolean(8110511L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110511L, Value)
            End Set
        End Property

        ''' <summary> Defaultní zobrazení produktů </summary>
        ''' <remarks>Kód: 8110692</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Defaultní zobrazení produktů")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Defaultní zobrazení produktů - Pozor nelze využít CompareTiles !!!")>
        Public Property DefaultProductViewMode() As ViewModes
            Get
                ' GetValueInteger returns Integer and the return converts it implicitly to
                ' ViewModes. Visual Basic does not validate the conversion, so any stored number
                ' comes back as a ViewModes value, even one with no named member; with nothing
                ' stored under 8110692 the value is 0.
                Return Me.GetValueInteger(8110692L, 0)
            End Get
            Set(ByVal Value As ViewModes)
                ' The enum widens to Integer for storage. Nothing in this setter rejects a
                ' particular ViewModes member, so the CompareTiles restriction in the description
                ' is left to whoever assigns the value.
                Me.SetValueInteger(8110692L, Value)
            End Set
        End Property

        ''' <summary> Výchozí zobrazení produktů pouze skladem </summary>
        ''' <remarks>Kód: 8110506</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Výchozí zobrazení produktů pouze skladem")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property DefaultProductOnStockOnly() As Boolean
            Get
                ' Key 8110506, default False; RememberCustomersOnStockOnlyFilter decides
                ' separately whether a customer's own choice overrides this.
                Return Me.GetValueBoolean(8110506L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110506L, Value)
            End Set
        End Property


        ''' <summary> Výchozí zobrazení řazení produktů </summary>
        ''' <remarks>Kód: 8110507</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Výchozí zobrazení řazení produktů")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute(" _NA = -1, Default = 0, Code = 1, Manufacturer = 2, Name = 3, OnStock = 4, OnStockPriceAsc = 5, PriceAsc = 6, PriceDesc = 7")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property DefaultProductSorting() As Sorting
            Get
                ' Integer under 8110507, converted to Sorting. Going by the list in the
                ' description attribute, the default 0 corresponds to Default and -1 to _NA; a
                ' stored 6 would come back as PriceAsc.
                Return Me.GetValueInteger(8110507L, 0)
            End Get
            Set(ByVal Value As Sorting)
                ' Stores the Sorting value as its underlying integer, which is what the numbers in
                ' the description refer to.
                Me.SetValueInteger(8110507L, Value)
            End Set
        End Property

        ''' <summary> Výchozí zdroj hledání podle VIN </summary>
        ''' <remarks>Kód: 8110809</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Výchozí zdroj hledání podle VIN")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property DefaultVINSearchSource() As VINSearchSources
            Get
                ' Default argument 1 under key 8110809, converted to VINSearchSources. Unlike the
                ' other enum settings here the fallback is not 0, so an unset value is whichever
                ' member has value 1.
                Return Me.GetValueInteger(8110809L, 1)
            End Get
            Set(ByVal Value As VINSearchSources)
                Me.SetValueInteger(8110809L, Value)
            End Set
        End Property


        ''' <summary> Výchozí způsob hledání podle kódu </summary>
        ''' <remarks>Kód: 8110072</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Výchozí způsob hledání podle kódu")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property DefaultSearchType() As SearchModeNumbers
            Get
                ' Key 8110072 with default 0, converted implicitly to SearchModeNumbers.
                ' EnumDescConverter decides how members are shown in the grid.
                Return Me.GetValueInteger(8110072L, 0)
            End Get
            Set(ByVal Value As SearchModeNumbers)
                Me.SetValueInteger(8110072L, Value)
            End Set
        End Property

        ''' <summary> Preferovaná cena s dph </summary>
        ''' <remarks>Kód: 8110523</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit cenu s dph jako preferovanou")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property IsPriceWithVatPreffered() As Boolean
            Get
                ' Key 8110523, default False, for presenting the price with VAT as the preferred
                ' one.
                Return Me.GetValueBoolean(8110523L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110523L, Value)
            End Set
        End Property

        ''' <summary> Maximální počet přímo zobrazených produktů v kategorii univerzálních dílů </summary>
        ''' <remarks>Kód: 8110629</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Maximální počet přímo zobrazených produktů v kategorii univerzálních dílů ")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property UniversalPartsMaxDirectlyShownProductsInFolderLimit() As Integer
            Get
                ' Integer limit under 8110629 with default 100 for products shown directly in a
                ' universal-parts category.
                Return Me.GetValueInteger(8110629L, 100)
            End Get
            Set(ByVal Value As Integer)
                Me.SetValueInteger(8110629L, Value)
            End Set
        End Property

        ''' <summary> Zobraziovat slevu zákazníka </summary>
        ''' <remarks>Kód: 8110024</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat slevu zákazníka")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ViewDiscount() As Boolean
            Get
                ' Key 8110024, default False, for showing the customer's discount in results.
                Return Me.GetValueBoolean(8110024L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110024L, Value)
            End Set
        End Property


        ''' <summary> Zobrazovat v detailu produktu pouze náhrady, které jsou skladem</summary>
        ''' <remarks>Kód: 8110759</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat v detailu produktu pouze náhrady, které jsou skladem")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ShowProductDetailOnStockOnlyReplacements() As Boolean
            Get
                ' Key 8110759, default True, so the product detail lists only replacements in
                ' stock unless changed.
                Return Me.GetValueBoolean(8110759L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110759L, Value)
            End Set
        End Property

        ''' <summary> Předřadit produkty při vyhledávání, jejich kód začína na hledanou frázi</summary>
        ''' <remarks>Kód: 8110824</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Předřadit produkty při vyhledávání, jejich kód začína na hledanou frázi")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property PreferProductsWithCodeStartingAtSearchedPhrase() As Boolean
            Get
                ' Key 8110824, default False, for ranking products whose code starts with the
                ' searched phrase first.
                Return Me.GetValueBoolean(8110824L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110824L, Value)
            End Set
        End Property

        ''' <summary> Preferovat skupinovou prioritu před stavem dodavatelského skladu při řazení produktů.</summary>
        ''' <remarks>Kód: 8110977</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Dát při řazení produktů skupinové prioritě přednost před stavem dodavatelského skladu")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property GroupPriorityTakePrecedenceOverDistributionStockStateInSorting() As Boolean
            Get
                ' Key 8110977, default False, for letting group priority outrank distribution
                ' stock state when sorting.
                Return Me.GetValueBoolean(8110977L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110977L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat typ čísla ve výsledcích hledání</summary>
        ''' <remarks>Kód: 8110978</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat typ čísla ve výsledcích hledání")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property IsNumberTypeInSearchResultVisible() As Boolean
            Get
                ' Key 8110978 with default False, for showing the number type in search results.
                Return Me.GetValueBoolean(8110978L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110978L, Value)
            End Set
        End Property

        ''' <summary> Zapamatovat si výběr zákazníka při nastavení řazení produktů </summary>
        ''' <remarks>Kód: 8110829</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zapamatovat si typ řazení zvolený zákazníkem")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property RememberCustomersProductSortMethod() As Boolean
            Get
                ' Key 8110829, default True, so a customer's chosen sorting is remembered by
                ' default; the starting value for new visitors is DefaultProductSorting.
                Return Me.GetValueBoolean(8110829L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110829L, Value)
            End Set
        End Property


        ''' <summary> Zapamatovat si výběr zákazníka při nastavení filtrace produktů pouze skladem </summary>
        ''' <remarks>Kód: 8110889</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zapamatovat si zvolení filtrace pouze skladem zákazníkem")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property RememberCustomersOnStockOnlyFilter() As Boolean
            Get
                ' Key 8110889, default True, the counterpart of RememberCustomersProductSortMethod
                ' for the in-stock-only filter.
                Return Me.GetValueBoolean(8110889L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110889L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit v seznamu produktů tlačítko pro zobrazení náhrad </summary>
        ''' <remarks>Kód: 8110836</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat v seznamu produktů tlačítko pro zobrazení náhrad")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ShowButtonForDisplayReplacementsInProductList() As Boolean
            Get
                ' Key 8110836, default False, for the replacements button in the product list.
                Return Me.GetValueBoolean(8110836L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110836L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat systémové náhrady </summary>
        ''' <remarks>Kód: 8110881</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat systémové náhrady")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ShowSystemReplacements() As Boolean
            Get
                ' Key 8110881, default True. It is one of three separate replacement-source flags
                ' (with 8110882 and 8110883), each on by default and each stored independently.
                Return Me.GetValueBoolean(8110881L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110881L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat TecDoc náhrady </summary>
        ''' <remarks>Kód: 8110882</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat TecDoc náhrady")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ShowTecDocReplacements() As Boolean
            Get
                ' Key 8110882, default True, the second of the three replacement-source flags.
                Return Me.GetValueBoolean(8110882L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110882L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat kombinované náhrady </summary>
        ''' <remarks>Kód: 8110883</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat kombinované systém / TecDoc náhrady")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ShowSystemTecDocReplacements() As Boolean
            Get
                ' Key 8110883, default True, for the combined replacements; switching off the two
                ' single sources does not change this flag.
                Return Me.GetValueBoolean(8110883L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110883L, Value)
            End Set
        End Property


        ''' <summary> při řazení produktů (ve výsledcích hledání, katalogů,..) preferovat produkty označené vlaječkou </summary>
        ''' <remarks>Kód: 8110945</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Preferovat v řazení produkty označené vlaječkou")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property AreFlaggedProductsOnTop() As Boolean
            Get
                ' Key 8110945 with default False, for putting flagged products on top when
                ' sorting.
                Return Me.GetValueBoolean(8110945L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110945L, Value)
            End Set
        End Property

        ''' <summary> Hledat skutečná OE čísla podle hledané fráze začína na</summary>
        ''' <remarks>Kód: 8110950</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Hledat OE čísla podle hledané fráze začína na")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property SearchForOEWithStartsWith() As Boolean
            Get
                ' Key 8110950, default True, so starts-with matching of OE numbers is on by
                ' default.
                Return Me.GetValueBoolean(8110950L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110950L, Value)
            End Set
        End Property


        ''' <summary> Zobrazovat ve výsledcích hledání SPZ včetně SPZ vytvořených na sídle</summary>
        ''' <remarks>Kód: 8110953</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Správa SPZ - zobrazit včetně dat vytvořených pod hlavním sídlem")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ShowLicensePlatesIncludeHeadquaters() As Boolean
            Get
                ' Key 8110953, default False, for including license plates created under the
                ' headquarters in results.
                Return Me.GetValueBoolean(8110953L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110953L, Value)
            End Set
        End Property

        ''' <summary> Text pro watermark produktových obrázků</summary>
        ''' <remarks>Kód: 8110956</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Text vodoznaku na produktových obrázcích")>
        <CategoryAttribute("Vyhledávání a zobrazení výsledků")>
        <DescriptionAttribute("")>
        Public Property ProductImagesWatermarkText() As String
            Get
                ' Plain GetValueString under 8110956 with default "", not the N-variant used for
                ' the longer script texts.
                Return Me.GetValueString(8110956L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110956L, Value)
            End Set
        End Property


        ''' <summary> Zobrazovat počet hodin do uzavírky doprava z jiné pobočky</summary>
        ''' <remarks>Kód: 8110970</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit odpočet")>
        <CategoryAttribute("Nastavení zobrazování uzavírek doprav k zákazníkovi")>
        <DescriptionAttribute("Zobrazit odpočet času, který zbývá do uzavření trasy z pobočky k zákazníkovi.")>
        Public Property ShowCountdownBranchToUserRouteDeadline() As Boolean
            Get
                ' Key 8110970, default False. The title and tooltip texts for the countdown are
                ' the two string settings that follow.
                Return Me.GetValueBoolean(8110970L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110970L, Value)
            End Set
        End Property

        ''' <summary>Zobrazovaný text před časem</summary>
        ''' <remarks>Kód: 8110971</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovaný text před časem")>
        <CategoryAttribute("Nastavení zobrazování uzavírek doprav k zákazníkovi")>
        <DescriptionAttribute("Např. TITLE_TEXT --:--:--")>
        Public Property CountdownBranchToUserRouteDeadlineTitle() As String
            Get
                ' Key 8110971 with default "", the text shown before the countdown time.
                Return Me.GetValueString(8110971L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110971L, Value)
            End Set
        End Property

        ''' <summary>Zobrazovaný text v tooltipu po najetí myší</summary>
        ''' <remarks>Kód: 8110972</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovaný text v tooltipu po najetí")>
        <CategoryAttribute("Nastavení zobrazování uzavírek doprav k zákazníkovi")>
        <DescriptionAttribute("Např. Čas, který zbývá do uzavření trasy z pobočky k zákazníkovi.")>
        Public Property CountdownBranchToUserRouteDeadlineTooltip() As String
            Get
                ' Key 8110972 with default "", the tooltip text for the countdown.
                Return Me.GetValueString(8110972L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110972L, Value)
            End Set
        End Property

        ''' <summary>Z výsledků hledání vyřadit produkty se skupinovou archivací</summary>
        ''' <remarks>Kód: 8110907</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Vyřadit produkty se skupinovou archivací z výsledků hledání")>
        <CategoryAttribute("Optimalizace výkonu")>
        <DescriptionAttribute("")>
        Public Property RemoveProductsWithGroupArchivation() As Boolean
            Get
                ' Key 8110907, default True; the first of four search-result exclusions grouped
                ' under performance, and the only one that is on when nothing is stored.
                Return Me.GetValueBoolean(8110907L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110907L, Value)
            End Set
        End Property

        ''' <summary>Z výsledků hledání vyřadit produkty s produktovou archivací</summary>
        ''' <remarks>Kód: 8110908</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Vyřadit produkty s produktovou archivací z výsledků hledání")>
        <CategoryAttribute("Optimalizace výkonu")>
        <DescriptionAttribute("")>
        Public Property RemoveProductsWithProductArchivation() As Boolean
            Get
                ' Key 8110908, default False, excluding products with product-level archiving.
                Return Me.GetValueBoolean(8110908L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110908L, Value)
            End Set
        End Property

        ''' <summary>Z výsledků hledání vyřadit produkty od dodavatelů, kteří nejsou zobrazováni na eshopu</summary>
        ''' <remarks>Kód: 8110909</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Vyřadit dodavatele skryté na eshopu z výsledků hledání")>
        <CategoryAttribute("Optimalizace výkonu")>
        <DescriptionAttribute("")>
        Public Property RemoveSuppliersHiddenOnEshop() As Boolean
            Get
                ' Key 8110909, default False, excluding suppliers hidden on the e-shop.
                Return Me.GetValueBoolean(8110909L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110909L, Value)
            End Set
        End Property

        ''' <summary>Z výsledků hledání vyřadit produkty od archivovaných dodavatelů</summary>
        ''' <remarks>Kód: 8110910</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Vyřadit archivované dodavatele z výsledků hledání")>
        <CategoryAttribute("Optimalizace výkonu")>
        <DescriptionAttribute("")>
        Public Property RemoveArchivedSuppliers() As Boolean
            Get
                ' Key 8110910, default False, excluding archived suppliers.
                Return Me.GetValueBoolean(8110910L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110910L, Value)
            End Set
        End Property

        'Default name - Uživatelské prostředí

        ''' <summary>
        ''' Umístění srovnávače produktů
        ''' </summary>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Umístění srovnávače produktů")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("Umístění srovnávače produktů")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property ProductCompareBarPosition() As ProductCompareBarPosition
            Get
                ' Unlike its neighbours this setting uses key 1 and has no Kód remark, and it
                ' converts explicitly with CType rather than implicitly. The default argument 1
                ' becomes the ProductCompareBarPosition member whose value is 1. The property and
                ' its enum share one name, so the enum type in the declaration is resolved by type
                ' context.
                Return CType(Me.GetValueInteger(1L, 1), ProductCompareBarPosition)
            End Get
            Set(ByVal value As ProductCompareBarPosition)
                ' CInt turns the enum into the integer stored under key 1; the getter's CType
                ' reverses it.
                Me.SetValueInteger(1L, CInt(value))
            End Set
        End Property

        ''' <summary> Název eshopu </summary>
        ''' <remarks>Kód: 20000027</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Název eshopu")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute(" Název eshopu, zobrazovaný v záhlaví prohlížeče")>
        Public Property EshopName() As String
            Get
                ' Key 20000027 with default "". Its numbering differs from the 811xxxx keys around
                ' it, so copy the literal exactly when touching it.
                Return Me.GetValueString(20000027L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(20000027L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit export faktury do CSV pro APSi </summary>
        ''' <remarks>Kód: 8110912</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit možnost exportu faktur do CSV pro APSi")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowExportInvoiceToCSVforApsi() As Boolean
            Get
                ' Key 8110912, default False, for the invoice CSV export option.
                Return Me.GetValueBoolean(8110912L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110912L, Value)
            End Set
        End Property


        ''' <summary> Adresář s překlady </summary>
        ''' <remarks>Kód: 8110954</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Adresář s překlady (LT)")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("")>
        Public Property DirectoryForTranslations() As String
            Get
                ' Uses GetValueNString under 8110954 with default "", matching SetValueNString in
                ' the setter.
                Return Me.GetValueNString(8110954L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueNString(8110954L, Value)
            End Set
        End Property

        ''' <summary> Defaultní jazyk eshopu </summary>
        ''' <remarks>Kód: 8110684</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <CustomEditor(CustomEditors.LanguagePropertyEditor)>
        <CustomConverter(CustomConverters.LanguagePropertyConverter)>
        <DisplayName("Defaultní jazyk eshopu")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Defaultní jazyk eshopu")>
        Public Property DefaultLanguage() As Languages
            Get
                ' Integer under 8110684 with default 0, converted implicitly to Languages; the
                ' custom language editor and converter present it in the grid.
                Return Me.GetValueInteger(8110684L, 0)
            End Get
            Set(ByVal Value As Languages)
                Me.SetValueInteger(8110684L, Value)
            End Set
        End Property

        ''' <summary> Ukládat preferovaný jazyk eshopu </summary>
        ''' <remarks>Kód: 8110685</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Ukládat preferovaný jazyk eshopu")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Umožní uložit uživateli jeho preferovaný jazyk")>
        Public Property SaveCustomerPrefferdLanguage() As Boolean
            Get
                ' Key 8110685, default True, so the customer's preferred language is saved by
                ' default.
                Return Me.GetValueBoolean(8110685L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110685L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit distribuční sklady </summary>
        ''' <remarks>Kód: 700100079</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit distribuční sklady")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Zobrazí distribuční sklady")>
        Public Property AreDistributionStocksDisplayed() As Boolean
            Get
                ' Key 700100079 with default True. It lies outside the 811xxxx range used by most
                ' settings here.
                Return Me.GetValueBoolean(700100079L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(700100079L, Value)
            End Set
        End Property

        ''' <summary>Zobrazit pouze skald přiřazený uživateli </summary>
        ''' <remarks>Kód: 6009090330</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit pouze přidělený sklad uživatele")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Zobrazí pouze přidělený skald uživatele")>
        Public Property IsCustomersBranchStocksDisplayedOnly() As Boolean
            Get
                ' Key 6009090330 exceeds Int32.MaxValue, 2,147,483,647, so the L suffix is
                ' required for the literal to compile as Long; dropping it would be a compile
                ' error, not a silent truncation.
                Return Me.GetValueBoolean(6009090330L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(6009090330L, Value)
            End Set
        End Property

        ''' <summary> Dodací listy </summary>
        ''' <remarks>Kód: 8110686</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit dodací listy")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Umožní uživateli zobrazit dodací listy")>
        Public Property DeliveryNotesViewEnabled() As Boolean
            Get
                ' Key 8110686, default True, for the delivery notes view.
                Return Me.GetValueBoolean(8110686L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110686L, Value)
            End Set
        End Property

        ''' <summary> Soubory ke stažení </summary>
        ''' <remarks>Kód: 8110687</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit soubory ke stažení")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Umožní uživateli zobrazit soubory ke stažení")>
        Public Property DownloadsViewEnabled() As Boolean
            Get
                ' Key 8110687, default True, for the downloads view.
                Return Me.GetValueBoolean(8110687L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110687L, Value)
            End Set
        End Property

        ''' <summary> Preferovat obrázky z TecDoc </summary>
        ''' <remarks>Kód: 8110688</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Preferovat obrázky z TecDoc")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Jsou preferovány obrázky z TecDoc")>
        Public Property AreProductCrossImagesPreffered() As Boolean
            Get
                ' Key 8110688, default True. It is the first of three preference flags (images,
                ' information, attributes), each on by default and stored under consecutive keys
                ' 8110688 to 8110690.
                Return Me.GetValueBoolean(8110688L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110688L, Value)
            End Set
        End Property

        ''' <summary> Preferovat informace z TecDoc </summary>
        ''' <remarks>Kód: 8110689</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Preferovat informace z TecDoc")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Jsou preferovány informace z TecDoc")>
        Public Property AreProductCrossInformationsPreffered() As Boolean
            Get
                ' Key 8110689, default True, the information preference flag.
                Return Me.GetValueBoolean(8110689L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110689L, Value)
            End Set
        End Property

        ''' <summary> Preferovat atributy z TecDoc </summary>
        ''' <remarks>Kód: 8110690</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Preferovat atributy z TecDoc")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Jsou preferovány atributy z TecDoc")>
        Public Property AreProductCrossAttributesPreffered() As Boolean
            Get
                ' Key 8110690, default True, the attributes preference flag.
                Return Me.GetValueBoolean(8110690L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110690L, Value)
            End Set
        End Property

        ''' <summary> Další TecDoc čísla </summary>
        ''' <remarks>Kód: 8110691</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit další TecDoc čísla")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Další tecdoc čísla jsou použity")>
        Public Property AreOtherTecDocNumbersUsed() As Boolean
            Get
                ' Key 8110691, default True. It is separate from
                ' AreOtherTecDocNumbersUsedWhenThereIsNoProduct, which defaults to False, so the
                ' two can disagree.
                Return Me.GetValueBoolean(8110691L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110691L, Value)
            End Set
        End Property

        ''' <summary> Další TecDoc čísla pouze v případě, že je nenalezen žádný produkt </summary>
        ''' <remarks>Kód: 8110814</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit další TecDoc čísla pokud nebyl nalezen žádný produkt")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Další tecdoc čísla jsou použity")>
        Public Property AreOtherTecDocNumbersUsedWhenThereIsNoProduct() As Boolean
            Get
                ' Key 8110814, default False; it carries the same description text as
                ' AreOtherTecDocNumbersUsed but its own display name.
                Return Me.GetValueBoolean(8110814L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110814L, Value)
            End Set
        End Property


        ''' <summary> Nákupní cena je preferovaná </summary>
        ''' <remarks>Kód: 8110693</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Nákupní cena je preferovaná")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Zobrazit nákupní cenu jako první")>
        Public Property IsPurchasePricePriorizedToDisplay() As Boolean
            Get
                ' Key 8110693, default False, for displaying the purchase price first.
                Return Me.GetValueBoolean(8110693L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110693L, Value)
            End Set
        End Property

        ''' <summary> Maximální level náhrad </summary>
        ''' <remarks>Kód: 8110694</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Maximální level náhrad")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Maximální level náhrad")>
        Public Property SystemReplacementsMaxLevel() As Integer
            Get
                ' Integer under 8110694 with default 0. The type allows negatives; no range check
                ' is made here.
                Return Me.GetValueInteger(8110694L, 0)
            End Get
            Set(ByVal Value As Integer)
                Me.SetValueInteger(8110694L, Value)
            End Set
        End Property

        ''' <summary> Nastavit zobrazeni ceny pro registrované potomky </summary>
        ''' <remarks>Kód: 8110700</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Nastavit zobrazeni ceny pro registrované potomky")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Nastavit zobrazeni ceny pro registrované potomky")>
        Public Property SetPriceViewTypeForRegisteringChildren() As Boolean
            Get
                ' Key 8110700, default True, for setting the price view type for registered child
                ' accounts.
                Return Me.GetValueBoolean(8110700L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110700L, Value)
            End Set
        End Property

        ''' <summary> Editovat Login při registraci </summary>
        ''' <remarks>Kód: 8110701</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Editovat Login při registraci")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Editovat Login při registraci")>
        Public Property EditableLoginOnRegistration() As Boolean
            Get
                ' Key 8110701, default True, for making the login editable at registration.
                Return Me.GetValueBoolean(8110701L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110701L, Value)
            End Set
        End Property


        ''' <summary> Povolit automatické potvrzení </summary>
        ''' <remarks>Kód: 8110702</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Povolit automatické potvrzení registrace")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Povolit automatické potvrzení registrace")>
        Public Property AutoConfirmRegistration() As Boolean
            Get
                ' Key 8110702, default True, for automatic registration confirmation.
                Return Me.GetValueBoolean(8110702L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110702L, Value)
            End Set
        End Property

        ''' <summary> Povolit automatické přihlášení zákazníka po registraci </summary>
        ''' <remarks>Kód: 8110730</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Povolit automatické přihlášení po registraci")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("")>
        Public Property AutoLoginAfterRegistration() As Boolean
            Get
                ' Key 8110730, default True, for automatic login after registration; it is stored
                ' independently of AutoConfirmRegistration.
                Return Me.GetValueBoolean(8110730L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110730L, Value)
            End Set
        End Property

        ''' <summary> Reklamace </summary>
        ''' <remarks>Kód: 8110703</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit reklamace")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Zobrazit reklamace")>
        Public Property ReclamationsViewEnabled() As Boolean
            Get
                ' Key 8110703, default False, for the complaints view.
                Return Me.GetValueBoolean(8110703L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110703L, Value)
            End Set
        End Property

        ''' <summary> Vratky </summary>
        ''' <remarks>Kód: 8110704</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit vratky")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Zobrazit vratky")>
        Public Property ProductReturnsViewEnabled() As Boolean
            Get
                ' Key 8110704, default False, for the returns view; the minimum price for a return
                ' is held separately in MinimumPriceForProductReturn.
                Return Me.GetValueBoolean(8110704L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110704L, Value)
            End Set
        End Property

        ''' <summary> Defaultní sklad </summary>
        ''' <remarks>Kód: 8110706</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Defaultní sklad")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Defaultní sklad")>
        Public Property DefaultStockID() As Integer
            Get
                ' Integer stock ID under 8110706 with default 0. The getter does not check that
                ' the ID refers to an existing stock.
                Return Me.GetValueInteger(8110706L, 0)
            End Get
            Set(ByVal Value As Integer)
                Me.SetValueInteger(8110706L, Value)
            End Set
        End Property

        ''' <summary> Skript v hlavičce stránky </summary>
        ''' <remarks>Kód: 8110707</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Skript v hlavičce stránky")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Skript v hlavičce stránky")>
        <CustomEditor(CustomEditors.ValueLongStringListEditor)>
        <CustomConverter(CustomConverters.ValueLongStringListConverter)>
        Public Property HeaderScripts() As String
            Get
                ' Script text under 8110707, read through GetValueNString with the long-string
                ' list editor; the default is "".
                Return Me.GetValueNString(8110707L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueNString(8110707L, Value)
            End Set
        End Property


        ''' <summary> Skript v těle stránky </summary>
        ''' <remarks>Kód: 8110708</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Skript v těle stránky")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Skript v těle stránky")>
        <CustomEditor(CustomEditors.ValueLongStringListEditor)>
        <CustomConverter(CustomConverters.ValueLongStringListConverter)>
        Public Property BodyScripts() As String
            Get
                ' Same N-variant pattern as HeaderScripts, under 8110708.
                Return Me.GetValueNString(8110708L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueNString(8110708L, Value)
            End Set
        End Property

        ''' <summary> Skript při konverzi </summary>
        ''' <remarks>Kód: 8110709</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Skript při konverzi")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Skript při konverzi (nákupu)")>
        <CustomEditor(CustomEditors.ValueLongStringListEditor)>
        <CustomConverter(CustomConverters.ValueLongStringListConverter)>
        Public Property ConversionScripts() As String
            Get
                ' Same N-variant pattern under 8110709, for the conversion script.
                Return Me.GetValueNString(8110709L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueNString(8110709L, Value)
            End Set
        End Property

        ''' <summary> Povolit Cache </summary>
        ''' <remarks>Kód: 8110710</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Povolit Cache")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Povolit Cache")>
        Public Property CacheEnabled() As Boolean
            Get
                ' Key 8110710, default False, so the cache is off unless enabled.
                Return Me.GetValueBoolean(8110710L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110710L, Value)
            End Set
        End Property

        ''' <summary> Gopay API URL </summary>
        ''' <remarks>Kód: 8110711</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Gopay API URL")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Gopay API URL")>
        Public Property GoPayApiUrl() As String
            Get
                ' The four payment-gateway strings under 8110711 to 8110714 all use plain
                ' GetValueString with default "", so an unset value comes back empty, never
                ' Nothing.
                Return Me.GetValueString(8110711L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110711L, Value)
            End Set
        End Property

        ''' <summary> Gopay client ID </summary>
        ''' <remarks>Kód: 8110712</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Gopay client ID")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Gopay client ID")>
        Public Property GoPayClientID() As String
            Get
                ' Key 8110712, read like the other gateway strings.
                Return Me.GetValueString(8110712L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110712L, Value)
            End Set
        End Property


        ''' <summary> Gopay client secret </summary>
        ''' <remarks>Kód: 8110713</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Gopay client secret")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Gopay client secret")>
        Public Property GoPayClientSecret() As String
            Get
                ' Key 8110713. It is read and written as an ordinary string setting, like its
                ' neighbours.
                Return Me.GetValueString(8110713L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110713L, Value)
            End Set
        End Property


        ''' <summary> Gopay GO ID </summary>
        ''' <remarks>Kód: 8110714</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Gopay GO ID")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("Gopay GO ID")>
        Public Property GoPayGoID() As String
            Get
                ' Key 8110714, the last of the four gateway strings.
                Return Me.GetValueString(8110714L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110714L, Value)
            End Set
        End Property

        ''' <summary> Výchozí způsob platby pro GoPay </summary>
        ''' <remarks>Kód: 8110890</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("GoPay výchozí způsob platby")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property GoPayDefaultPaymentMethod() As GoPayPaymentMethods
            Get
                ' Integer under 8110890 with default 0, converted implicitly to
                ' GoPayPaymentMethods; any stored integer comes back cast without a check.
                Return Me.GetValueInteger(8110890L, 0)
            End Get
            Set(ByVal Value As GoPayPaymentMethods)
                Me.SetValueInteger(8110890L, Value)
            End Set
        End Property

        ''' <summary> Adresa API pro Payout </summary>
        ''' <remarks>Kód: 8110918</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Payout API URL")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("")>
        Public Property PayoutApiUrl() As String
            Get
                ' The Payout strings under 8110918, 8110919, 8110920 and 8110955 follow the same
                ' plain-string pattern with default "".
                Return Me.GetValueString(8110918L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110918L, Value)
            End Set
        End Property

        ''' <summary> Autorizační klíč pro Payout </summary>
        ''' <remarks>Kód: 8110919</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Payout key")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("")>
        Public Property PayoutKey() As String
            Get
                ' Key 8110919, stored as an ordinary string.
                Return Me.GetValueString(8110919L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110919L, Value)
            End Set
        End Property

        ''' <summary> Tajný klíč pro Payout </summary>
        ''' <remarks>Kód: 8110920</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Payout secret")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("")>
        Public Property PayoutSecret() As String
            Get
                ' Key 8110920, stored as an ordinary string.
                Return Me.GetValueString(8110920L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110920L, Value)
            End Set
        End Property

        ''' <summary> Adresa API pro Payout přímá platební metoda </summary>
        ''' <remarks>Kód: 8110955</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Payout přímá platební metoda")>
        <CategoryAttribute("Nepřiřazeno")>
        <DescriptionAttribute("")>
        Public Property PayoutDirectPaymentMethod() As String
            Get
                ' Key 8110955, the direct payment method value, again a plain string with default
                ' "".
                Return Me.GetValueString(8110955L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110955L, Value)
            End Set
        End Property


        ''' <summary> Dashboard - řadit graf vývoje obratu sestupně</summary>
        ''' <remarks>Kód: 8110505</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Dashboard - řadit graf vývoje obratu sestupně")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property SortingDashboardChart() As Boolean
            Get
                ' Key 8110505, default False, for descending order in the turnover chart.
                Return Me.GetValueBoolean(8110505L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110505L, Value)
            End Set
        End Property

        ''' <summary>Zobrazení přírážek jako položky košíku</summary>
        ''' <remarks>Kód: 8110922</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazeni priplatku v kosiku jako itemu")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property IsSurchargeLikeItemInBasket() As Boolean
            Get
                ' Key 8110922, default False, for showing surcharges as basket items.
                Return Me.GetValueBoolean(8110922L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110922L, Value)
            End Set
        End Property

        ''' <summary>Minimální cena pro vrácení zboží</summary>
        ''' <remarks>Kód: 8110753</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Minimální cena produktu pro vrácení")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property MinimumPriceForProductReturn() As Double
            Get
                ' Double under 8110753 with default 0. Because the type is Double, a price such as
                ' 0.1 is stored in binary floating point, so exact equality comparisons on it can
                ' fail.
                Return Me.GetValueDouble(8110753L, 0)
            End Get
            Set(ByVal Value As Double)
                Me.SetValueDouble(8110753L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat upozornění na neuhrazené faktury </summary>
        ''' <remarks>Kód: 8110500</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat varování na nezaplacené faktury")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowOverdueInvoicesWarning() As Boolean
            Get
                ' Key 8110500, default False, for the unpaid-invoices warning.
                Return Me.GetValueBoolean(8110500L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110500L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat náhled obrázku při výběru motorizace v TecDoc </summary>
        ''' <remarks>Kód: 8110819</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit náhled obrázku vozidla při výběru motorizace v TecDoc")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowVehicleImagesInTecDocEngineSelector() As Boolean
            Get
                ' Key 8110819, default False, for vehicle images in the engine selector.
                Return Me.GetValueBoolean(8110819L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110819L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat sklady s nulovým množstvím k dispozici</summary>
        ''' <remarks>Kód: 8110817</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat sklady s nulovým množstvím k dispozici")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowStocksWithZeroAmount() As Boolean
            Get
                ' Key 8110817, default True, so stocks with zero available quantity are listed by
                ' default.
                Return Me.GetValueBoolean(8110817L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110817L, Value)
            End Set
        End Property

        ''' <summary> Automaticky sbalit nepoužívané větvě stromech při otevření nové </summary>
        ''' <remarks>Kód: 8110800</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Automaticky sbalit nepoužívané větvě stromech při otevření nové")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property AutoCollapseUnusedTreeNodes() As Boolean
            Get
                ' Key 8110800, default False, for collapsing unused tree branches.
                Return Me.GetValueBoolean(8110800L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110800L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat informaci o vrácení zboží textově </summary>
        ''' <remarks>Kód: 8110782</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat informaci o vrácení zboží textově")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("Zobrazí kompletně informaci o vrácení zboží textově.")>
        Public Property IsTextInformationAboutProductReturnDisplayed() As Boolean
            Get
                ' Key 8110782, default False, for the textual product-return information.
                Return Me.GetValueBoolean(8110782L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110782L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat státy podle nastavení v konfiguraci administrátori </summary>
        ''' <remarks>Kód: 8110965</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Nastavení zobrazení států na eshopu.")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property CountryListOptions() As CountryListOptions
            Get
                ' Integer under 8110965 with default 3, converted implicitly to
                ' CountryListOptions. The fallback is the member whose underlying value is 3, not
                ' the first member.
                Return Me.GetValueInteger(8110965L, 3)
            End Get
            Set(ByVal Value As CountryListOptions)
                ' Stores the enum's integer value; a member renumbered in CountryListOptions would
                ' change what earlier stored numbers mean.
                Me.SetValueInteger(8110965L, Value)
            End Set
        End Property

        ''' <summary> Chování hlavního menu eshopu </summary>
        ''' <remarks>Kód: 8110976</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Uchycení hlavního menu")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("Zapnout funkci zakotvit hlavní menu při scrollování.")>
        Public Property StickyMainMenuEnabled() As Boolean
            Get
                ' Key 8110976, default False, for the sticky main menu.
                Return Me.GetValueBoolean(8110976L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110976L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat filtry výrobců v rozbaleném stavu</summary>
        ''' <remarks>Kód: 8110778</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit filtr výrobců rozbalený")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property IsFilterManufacturersDisplayed() As Boolean
            Get
                ' Key 8110778, default False, for showing the manufacturer filter expanded.
                Return Me.GetValueBoolean(8110778L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110778L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat filtry parametrů v rozbaleném stavu </summary>
        ''' <remarks>Kód: 8110779</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit filtr parametrů rozbalený")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property IsFilterParametersDisplayed() As Boolean
            Get
                ' Key 8110779, default False, the parameter-filter counterpart of
                ' IsFilterManufacturersDisplayed.
                Return Me.GetValueBoolean(8110779L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110779L, Value)
            End Set
        End Property


        ''' <summary> Adresa s informacemi o příplatcích (doprava, platba) </summary>
        ''' <remarks>Kód: 8110758</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("URL adresa s informacemi o příplatcích")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property SurchargesInformationsUrlAddress() As String
            Get
                ' Plain string under 8110758 with default ""; the value is returned as stored,
                ' without validating its format.
                Return Me.GetValueString(8110758L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110758L, Value)
            End Set
        End Property

        ''' <summary>URL adresa starší verze eshopu </summary>
        ''' <remarks>Kód: 8110783</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("URL adresa starší verze eshopu")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property OlderEshopVersionUrl() As String
            Get
                ' Plain string under 8110783, default "".
                Return Me.GetValueString(8110783L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110783L, Value)
            End Set
        End Property

        ''' <summary>URL adresa s informacemi o smart search </summary>
        ''' <remarks>Kód: 8110815</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("URL adresa s informacemi o použití SmartSearch")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property SmartSearchInformationsUrlAddress() As String
            Get
                ' Plain string under 8110815, default "".
                Return Me.GetValueString(8110815L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110815L, Value)
            End Set
        End Property

        ''' <summary> Prodleva před zmizením toast notifikací </summary>
        ''' <remarks>Kód: 8110729</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Prodleva před zmizením toast notifikací")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ToastNotificationTimeout() As Integer
            Get
                ' Integer under 8110729 with default 4000. The unit is decided where the value is
                ' used.
                Return Me.GetValueInteger(8110729L, 4000)
            End Get
            Set(ByVal Value As Integer)
                Me.SetValueInteger(8110729L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat objednávky </summary>
        ''' <remarks>Kód: 8110025</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat objednávky")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ViewOrders() As Boolean
            Get
                ' Key 8110025, default True, so orders are shown by default.
                Return Me.GetValueBoolean(8110025L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110025L, Value)
            End Set
        End Property


        ''' <summary> Zobrazovat tlačítko sdílení </summary>
        ''' <remarks>Kód: 8110519</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit tlačítko sdílení")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property IsShareButtonEnabled() As Boolean
            Get
                ' Key 8110519, default True, for the share button.
                Return Me.GetValueBoolean(8110519L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110519L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit nastavení dodacích časů pro uživatele </summary>
        ''' <remarks>Kód: 8110762</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit nastavení dodacích časů pro uživatele")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property IsSettingShowDeliveryTimesDisplayed() As Boolean
            Get
                ' Key 8110762, default True, for the delivery-times setting offered to users.
                Return Me.GetValueBoolean(8110762L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110762L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat na eshopu k dispozici kredit </summary>
        ''' <remarks>Kód: 8110516</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat kredit v přehledu")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property IsCreditDisplayed() As Boolean
            Get
                ' Key 8110516, default False, for showing available credit in the overview.
                Return Me.GetValueBoolean(8110516L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110516L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat doklady </summary>
        ''' <remarks>Kód: 8110026</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat doklady")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ViewInvoices() As Boolean
            Get
                ' Key 8110026, default True, so documents are shown by default; an external
                ' document page can be configured through InvoicesExternalUrlAddress.
                Return Me.GetValueBoolean(8110026L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110026L, Value)
            End Set
        End Property


        ''' <summary> Zobrazovat Přehled obratu </summary>
        ''' <remarks>Kód: 8110027</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat přehled obratů")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ViewSellInfo() As Boolean
            Get
                ' Key 8110027, default False, for the turnover overview.
                Return Me.GetValueBoolean(8110027L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110027L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat registraci k odběru newsletteru </summary>
        ''' <remarks>Kód: 8110515</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat registraci k odběru newsletteru")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ViewNewsletter() As Boolean
            Get
                ' Key 8110515, default True, for the newsletter subscription.
                Return Me.GetValueBoolean(8110515L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110515L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat dlouhé názvy v seznamu produktů </summary>
        ''' <remarks>Kód: 8110522</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat dlouhé názvy v seznamu produktů")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowLongProductNamesInList() As Boolean
            Get
                ' Key 8110522, default False, for long product names in lists.
                Return Me.GetValueBoolean(8110522L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110522L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat bonusový program </summary>
        ''' <remarks>Kód: 8110028</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat bonusový program")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ViewBonusInfo() As Boolean
            Get
                ' Key 8110028, default False. The informational text for the bonus program is the
                ' separate string BonusProgramInformationText.
                Return Me.GetValueBoolean(8110028L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110028L, Value)
            End Set
        End Property


        ''' <summary>Informativní poznámky k bonusovému programu </summary>
        ''' <remarks>Kód: 8110520</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Bonusový program - informativní poznámky")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property BonusProgramInformationText() As String
            Get
                ' Plain string under 8110520, default "".
                Return Me.GetValueString(8110520L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110520L, Value)
            End Set
        End Property


        ''' <summary> Povolit obnovení zapomenutého hesla </summary>
        ''' <remarks>Kód: 8110032</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit možnost obnovy hesla")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property AllowRestorePassword() As Boolean
            Get
                ' Key 8110032, default False, so password recovery is not offered unless enabled;
                ' the email template for it is ForgottenPasswordEmailXSLT.
                Return Me.GetValueBoolean(8110032L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110032L, Value)
            End Set
        End Property

        ''' <summary>Povolit zobrazit link na registraci</summary>
        ''' <remarks>Kód: 8110705</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit možnost registrace")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowRegistrationLink() As Boolean
            Get
                ' Key 8110705, default False, for the registration link.
                Return Me.GetValueBoolean(8110705L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110705L, Value)
            End Set
        End Property

        ''' <summary>Zobrazovat produkty až v koncové kategorii univerzálních dílů</summary>
        ''' <remarks>Kód: 8110536</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat produkty až v koncové kategorii univerzálních dílů")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowUniversalPartsProductsInLastNodeOnly() As Boolean
            Get
                ' Key 8110536, default False, for listing universal-parts products only in leaf
                ' categories.
                Return Me.GetValueBoolean(8110536L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110536L, Value)
            End Set
        End Property


        ''' <summary> Zobrazit příznaky produktů (akce, pouze skladem) </summary>
        ''' <remarks>Kód: 8110720</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit příznaky produktů")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property IsProductFlagsShow() As Boolean
            Get
                ' Key 8110720, default True, for product flags.
                Return Me.GetValueBoolean(8110720L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110720L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit příznak slevy u produktů </summary>
        ''' <remarks>Kód: 8110751</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit příznak slevy u produktů")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property IsDiscountFlagDisplayed() As Boolean
            Get
                ' Key 8110751, default False. It is stored separately from IsProductFlagsShow, so
                ' the discount flag can be on while the other flags are off.
                Return Me.GetValueBoolean(8110751L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110751L, Value)
            End Set
        End Property

        ''' <summary>XSLT šablona pro text emailu pro zaslání zapomenutého hesla</summary>
        ''' <remarks>Kód: 8110837</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("XSLT šablona pro text emailu pro zaslání zapomenutého hesla")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        <CustomEditor(CustomEditors.XMLEditorLocalizable)>
        <CustomConverter(CustomConverters.XMLConverterLocalizable)>
        Public Property ForgottenPasswordEmailXSLT() As HTMLPage
            Get
                ' Forgotten-password template under 8110837, read through the repository for
                ' Me.IDBranch like the order templates.
                Return Config.ConfigurationRepository.GetValueHTML(8110837L, Me.IDBranch)
            End Get
            Set(ByVal Value As HTMLPage)
                ' Must keep key 8110837 and Me.IDBranch aligned with the getter above.
                Config.ConfigurationRepository.SetValueHTML(8110837L, Value, Me.IDBranch)
            End Set
        End Property


        ''' <summary>XSLT šablona pro text emailu s potvrzením registrace</summary>
        ''' <remarks>Kód: 8110838</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("XSLT šablona pro text emailu s potvrzením registrace")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        <CustomEditor(CustomEditors.XMLEditorLocalizable)>
        <CustomConverter(CustomConverters.XMLConverterLocalizable)>
        Public Property RegistrationEmailXSLT() As HTMLPage
            Get
                ' Registration email template under 8110838, fetched per branch from the
                ' repository.
                Return Config.ConfigurationRepository.GetValueHTML(8110838L, Me.IDBranch)
            End Get
            Set(ByVal Value As HTMLPage)
                ' Saves under 8110838 for Me.IDBranch, the pair the getter reads.
                Config.ConfigurationRepository.SetValueHTML(8110838L, Value, Me.IDBranch)
            End Set
        End Property


        ''' <summary> Počet zobrazených dodacích časů bez rozkliknutí</summary>
        ''' <remarks>Kód: 8110898</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Počet zobrazených dodacích časů bez rozkliknutí")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property DirectlyVisibleDeliveryTimes() As Integer
            Get
                ' Integer under 8110898 with default -1, so an unset value is negative; code using
                ' it as a count must handle values below zero.
                Return Me.GetValueInteger(8110898L, -1)
            End Get
            Set(ByVal Value As Integer)
                Me.SetValueInteger(8110898L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat vždy názvy dnů namísto počtu dní v dodacích časech</summary>
        ''' <remarks>Kód: 8110899</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat vždy názvy dnů namísto počtu dní v dodacích časech")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property AlwaysShowDayNamesInDeliveryTimes() As Boolean
            Get
                ' Key 8110899, default False, for always using day names in delivery times.
                Return Me.GetValueBoolean(8110899L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110899L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat vždy kořenové kategorie stromu univerzálních dílů</summary>
        ''' <remarks>Kód: 8110943</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat kořenové kategorie stromu univerzálních dílů staticky")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowUniversalTreeRootCategoriesStatic() As Boolean
            Get
                ' Key 8110943, default False, for static root categories in the universal-parts
                ' tree.
                Return Me.GetValueBoolean(8110943L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110943L, Value)
            End Set
        End Property


        ''' <summary> Zobrazovat přihlašovací formulář na hlavní stránce</summary>
        ''' <remarks>Kód: 8110902</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat přihlašovací formulář na hlavní stránce")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowLoginFormOnHomePage() As Boolean
            Get
                ' Key 8110902, default False, for the login form on the home page.
                Return Me.GetValueBoolean(8110902L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110902L, Value)
            End Set
        End Property

        ''' <summary> URL adresa pro externí stránku s doklady </summary>
        ''' <remarks>Kód: 8110905</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("URL adresa pro externí stránku s doklady")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property InvoicesExternalUrlAddress() As String
            Get
                ' Plain string under 8110905, default "". It pairs with
                ' InvoicesExternalUrlPassword below, but the two are stored under separate keys.
                Return Me.GetValueString(8110905L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110905L, Value)
            End Set
        End Property

        ''' <summary> Heslo pro externí stránku s doklady </summary>
        ''' <remarks>Kód: 8110906</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Heslo pro externí stránku s doklady")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property InvoicesExternalUrlPassword() As String
            Get
                ' Key 8110906, read and written as an ordinary string with default "".
                Return Me.GetValueString(8110906L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110906L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat obrácený TecDoc strom na hlavní stráne </summary>
        ''' <remarks>Kód: 8110911</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat obrácený TecDoc strom na hlavní stránce")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowReverseTecDocTree() As Boolean
            Get
                ' Key 8110911, default False, for the reversed tree on the home page.
                Return Me.GetValueBoolean(8110911L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110911L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat strom kategorií v seznamu produktů univerzálních dílů</summary>
        ''' <remarks>Kód: 8110944</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazovat strom kategorií v seznamu produktů univerzálních dílů")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowTreeInUniversalPartsProducts() As Boolean
            Get
                ' Key 8110944, default True, for the category tree in universal-parts product
                ' lists.
                Return Me.GetValueBoolean(8110944L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110944L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat v košíkovy obsahu jen jedno tlačítko pro vložení zboží s všetkych dodacíh časů skladem </summary>
        ''' <remarks>Kód: 8110947</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Zobrazit pouze jednou tlačítko vložit do košíku v dodacích časech")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property ShowOnlyOneAddToBasketButtonWithDeliveryTimes() As Boolean
            Get
                ' Key 8110947, default False, for a single add-to-basket button across delivery
                ' times.
                Return Me.GetValueBoolean(8110947L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110947L, Value)
            End Set
        End Property

        ''' <summary> Používat načítání větví stromu univerzálních dílů dynamicky</summary>
        ''' <remarks>Kód: 8110957</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Používat dynamické načítání větví stromu univerzálních dílů")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property UseUniversalPartsTreeNodesDynamicLoad() As Boolean
            Get
                ' Key 8110957, default True, so universal-parts tree branches load dynamically by
                ' default.
                Return Me.GetValueBoolean(8110957L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110957L, Value)
            End Set
        End Property

        ''' <summary> Omezit množství zboží, které lze vložit do košíku na množství skladem v případě cenové akce</summary>
        ''' <remarks>Kód: 8110969</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Omezit množství zboží, které lze vložit do košíku na množství skladem v případě cenové akce")>
        <CategoryAttribute("Uživatelské prostředí")>
        <DescriptionAttribute("")>
        Public Property LimitAmountOfGoodsThanCanBeAddedToBasketToOnStockAmountInPriceAction() As Boolean
            Get
                ' Key 8110969, default False, for capping the basket amount at the stock amount
                ' during price actions.
                Return Me.GetValueBoolean(8110969L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110969L, Value)
            End Set
        End Property

        'Default name - Zabezpečení


        ''' <summary> Povolit blokování IP adres </summary>
        ''' <remarks>Kód: 8110050</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Používat blokování IP adres")>
        <CategoryAttribute("Zabezpečení")>
        <DescriptionAttribute("")>
        Public Property IPBlackList_Pouzivat() As Boolean
            Get
                ' Key 8110050 with default True, so IP blocking is on by default. The blocked
                ' addresses come from IPBlackList, which reads its own table and has no key.
                Return Me.GetValueBoolean(8110050L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110050L, Value)
            End Set
        End Property

        ''' <summary> Definice blacklistu pro IP adresy</summary>
        <Browsable(True)>
        <DisplayName("Blokované IP adresy")>
        <CategoryAttribute("Zabezpečení")>
        <DescriptionAttribute("Seznam IP adres, zablokovaných například pro nepřiměřený počet hledání")>
        <CustomEditor(CustomEditors.IPBlackListSelectorEditor)>
        <CustomConverter(CustomConverters.IPBlackListSelectorConverter)>
        Public ReadOnly Property IPBlackList() As List(Of String)
            Get
                ' Everything that touches the database sits inside Try, so a failure while
                ' creating the command, executing or reading ends in the Catch below instead of
                ' reaching the property grid.
                Try
                    ' A new list is built on every read of the property, so each caller gets its
                    ' own copy; changing the returned list does not change the table.
                    Dim ipBlackListAll As List(Of String) = New List(Of String)
                    ' isnull turns NULL addresses into empty strings, and the alias IP lets the
                    ' loop read the column by that name; this table's column is IPAdresa, unlike
                    ' the whitelist's IP. The query has no WHERE clause, so the result is the same
                    ' for every branch. WITH (NOLOCK) reads without waiting for other
                    ' transactions' locks and can therefore return uncommitted rows. The Using
                    ' block disposes the command when it is left, including through the Return.
                    Using scmd As New SQLCommand("SELECT isnull(IPAdresa,'') as IP FROM SHOP_BlackList with (nolock) ")
                        Dim reader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                        ' ExecuteReader streams the rows; the reader is read forward once and
                        ' never rewound.
                        reader = scmd.ExecuteReader
                        ' Read advances one row and returns False after the last, so an empty
                        ' table skips the loop and returns an empty list.
                        While reader.Read()
                            ' Each value is trimmed before the duplicate check, so rows " abc" and
                            ' "abc" yield a single entry "abc". List.Contains compares ordinally
                            ' and case-sensitively and scans linearly, so n rows cost up to about
                            ' n²/2 comparisons.
                            If Not ipBlackListAll.Contains(reader("IP").ToString().Trim) Then
                                ipBlackListAll.Add(reader("IP").ToString().Trim)
                            End If
                        End While
                        ' Closes the reader explicitly before End Using disposes the command.
                        reader.Close()
                    End Using
                    ' Returning inside Using still runs the disposal of the command on the way
                    ' out.
                    Return ipBlackListAll
                Catch ex As Exception
                    ' The exception is discarded and an empty list returned, so a failed query
                    ' looks the same to callers as an empty blacklist.
                    Return New List(Of String)
                End Try
            End Get

        End Property

        ''' <summary> Definice whitelistu pro IP adresy</summary>
        <Browsable(True)>
        <DisplayName("Povolené IP adresy")>
        <CategoryAttribute("Zabezpečení")>
        <DescriptionAttribute("Seznam IP adres ověřených pomocí funkce nejsem robot (Google Captcha)")>
        <CustomEditor(CustomEditors.IPWhiteListSelectorEditor)>
        <CustomConverter(CustomConverters.IPWhiteListSelectorConverter)>
        Public ReadOnly Property IPWhiteList() As List(Of String)
            Get
                ' Same structure as IPBlackList: the whole database read is guarded, and any
                ' failure falls through to the Catch.
                Try
                    ' Built fresh on every read; the property has no setter, so the list cannot be
                    ' replaced through this class.
                    Dim ipWhitelistAll As List(Of String) = New List(Of String)
                    ' Reads the IP column of SHOP_WhiteList, with NULL mapped to "" by isnull,
                    ' without a WHERE clause and with the NOLOCK hint; the command is disposed at
                    ' End Using.
                    Using scmd As New SQLCommand("SELECT isnull(IP,'') as IP FROM SHOP_WhiteList with (nolock) ")
                        Dim reader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                        ' Executes the query and exposes the rows one at a time through the
                        ' reader.
                        reader = scmd.ExecuteReader
                        ' Loops until Read returns False; with no rows the empty list is returned.
                        While reader.Read()
                            ' Trimming happens before the ordinal, case-sensitive Contains check,
                            ' so values differing only in surrounding spaces collapse into one
                            ' entry while values differing in letter case stay separate.
                            If Not ipWhitelistAll.Contains(reader("IP").ToString().Trim) Then
                                ipWhitelistAll.Add(reader("IP").ToString().Trim)
                            End If
                        End While
                        ' The reader is closed before the Using block ends and disposes the
                        ' command.
                        reader.Close()
                    End Using
                    ' Returns the deduplicated list in the order rows arrived from the query,
                    ' which has no ORDER BY.
                    Return ipWhitelistAll
                Catch ex As Exception
                    ' Any exception is swallowed and an empty list returned, so a database failure
                    ' cannot be told apart from an empty whitelist here.
                    Return New List(Of String)
                End Try
            End Get


        End Property

        ''' <summary> Povolit omezení počtu hledání </summary>
        ''' <remarks>Kód: 8110051</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Omezit počet hledání na den")>
        <CategoryAttribute("Zabezpečení")>
        <DescriptionAttribute("")>
        Public Property SearchRequestsDayLimit() As Integer
            Get
                ' Integer under 8110051 with default 100. A daily search limit of 100 applies when
                ' nothing is stored.
                Return Me.GetValueInteger(8110051L, 100)
            End Get
            Set(ByVal Value As Integer)
                Me.SetValueInteger(8110051L, Value)
            End Set
        End Property

        ''' <summary> Zobrazovat Captchu </summary>
        ''' <remarks>Kód: 8110052</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Povolit ochranu proti Botům")>
        <CategoryAttribute("Zabezpečení")>
        <DescriptionAttribute("Zobrazovat nástroj Google Captcha pokud IP adresa zákazníka není v seznamu polovených IP adres (po průchodu uživatele přes captchu se IP adresa automaticky přidá do seznamu povolených)")>
        Public Property EnableBotProtection() As Boolean
            Get
                ' Key 8110052, default False, so bot protection is off unless enabled. It works
                ' with the IPWhiteList data, but this getter reads only its own key.
                Return Me.GetValueBoolean(8110052L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110052L, Value)
            End Set
        End Property

        ''' <summary> Vyzadovat heslo pro potvrzení objednávky </summary>
        ''' <remarks>Kód: 6009090160</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Vyžadovat heslo pro potvrzení objednávky")>
        <CategoryAttribute("Zabezpečení")>
        <DescriptionAttribute("")>
        Public Property ShowOrderAuthenticationPassword() As Boolean
            Get
                ' Key 6009090160 is above Int32.MaxValue, so its Long suffix is required just as
                ' for 6009090330.
                Return Me.GetValueBoolean(6009090160L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(6009090160L, Value)
            End Set
        End Property

        ''' <summary> Povolit přístup k veřejnému wsdl </summary>
        ''' <remarks>Kód: 8110676</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Povolit přístup k veřejné webové službě (PublicWS.svc)")>
        <CategoryAttribute("Zabezpečení")>
        <DescriptionAttribute("")>
        Public Property IsPublicWSEnabled() As Boolean
            Get
                ' Key 8110676, default False, so the public web service is disabled until switched
                ' on; its password is the separate PublicWSPassword key.
                Return Me.GetValueBoolean(8110676L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110676L, Value)
            End Set
        End Property

        ''' <summary> Nastavení hesla pro veřejného wsdl </summary>
        ''' <remarks>Kód: 8110677</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Heslo k veřejné webové službě (PublicWS.svc)")>
        <CategoryAttribute("Zabezpečení")>
        <DescriptionAttribute("")>
        Public Property PublicWSPassword() As String
            Get
                ' Key 8110677, a plain string setting with default "".
                Return Me.GetValueString(8110677L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110677L, Value)
            End Set
        End Property

        ''' <summary>Povolení změnit heslo </summary>
        ''' <remarks>Kód: 8110949</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Povolit změnu zákazníkova hesla")>
        <CategoryAttribute("Zabezpečení")>
        <DescriptionAttribute("")>
        Public Property IsPasswordChangeEnabled() As Boolean
            Get
                ' Key 8110949 with default True, so customers may change their password by
                ' default.
                Return Me.GetValueBoolean(8110949L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110949L, Value)
            End Set
        End Property

        ''' <summary> Zobrazit souhlas s všeobecnými obchodními podmínkami v rámci registrace </summary>
        ''' <remarks>Kód: 108110050</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("VOP - Registrační formulář - Zobrazit")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        Public Property ShowGeneralTermsConsentWithinRegistration() As Boolean
            Get
                ' The 10811xxxx keys group the consent settings. Key 108110050 defaults to True,
                ' so the terms consent is shown in registration unless turned off.
                Return Me.GetValueBoolean(108110050L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(108110050L, Value)
            End Set
        End Property

        ''' <summary> Všeobecné obchodní podmínky v rámci registrace - Nutit potvrzení </summary>
        ''' <remarks>Kód: 108110051</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("VOP - Registrační formulář - Vynutit souhlas")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        Public Property EnforceGeneralTermsConsentWithinRegistration() As Boolean
            Get
                ' Key 108110051 also defaults to True. It is stored independently of the Show flag
                ' above, so Enforce can be True while Show is False.
                Return Me.GetValueBoolean(108110051L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(108110051L, Value)
            End Set
        End Property

        ''' <summary> Všeobecné obchodní podmínky v rámci registrace - Autoamticky odškrtnuto </summary>
        ''' <remarks>Kód: 108110052</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("VOP - Registrační formulář - Přednastavit souhlas na ANO")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        Public Property EnableByDefaultGeneralTermsConsentWithinRegistration() As Boolean
            Get
                ' Key 108110052 defaults to False, so the terms consent checkbox starts unchecked
                ' in registration unless configured.
                Return Me.GetValueBoolean(108110052L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(108110052L, Value)
            End Set
        End Property


        ''' <summary> Zobrazit souhlas s ochranou osobniho udaju v rámci registrace </summary>
        ''' <remarks>Kód: 108110060</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Ochrana osobních údajů - Registrační formulář - Zobrazit")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        Public Property ShowPersonalDataProcessingConsentForNewsletterWithinRegistration() As Boolean
            Get
                ' Key 108110060, default False. All three personal-data consent flags default to
                ' False, unlike the terms trio, where Show and Enforce default to True.
                Return Me.GetValueBoolean(108110060L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(108110060L, Value)
            End Set
        End Property

        ''' <summary> Ochrana osobniho udaju v rámci registrace - Nutit potvrzení </summary>
        ''' <remarks>Kód: 108110061</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Ochrana osobních údajů - Registrační formulář - Vynutit souhlas")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        Public Property EnforceDataProcessingConsentForNewsletterWithinRegistration() As Boolean
            Get
                ' Key 108110061, default False, the enforce flag for the personal-data consent.
                Return Me.GetValueBoolean(108110061L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(108110061L, Value)
            End Set
        End Property

        ''' <summary> Ochrana osobniho udaju v rámci registrace - Autoamticky odškrtnuto </summary>
        ''' <remarks>Kód: 108110062</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Ochrana osobních údajů - Registrační formulář - Přednastavit souhlas na ANO")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        Public Property EnableByDefaultDataProcessingConsentForNewsletterWithinRegistration() As Boolean
            Get
                ' Key 108110062, default False, the pre-checked state for the personal-data
                ' consent.
                Return Me.GetValueBoolean(108110062L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(108110062L, Value)
            End Set
        End Property

        ''' <summary>Všeobecné obchodní podmínky v rámci objednávky při roditeli uživatel - Zobrazit</summary>
        ''' <remarks>Kód: 108110070</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("VOP - Objednávka - Zobrazit")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        Public Property ShowGeneralTermsConsentWithinOrder() As Boolean
            Get
                ' Key 108110070, default True, for showing the terms consent in the order.
                Return Me.GetValueBoolean(108110070L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(108110070L, Value)
            End Set
        End Property

        ''' <summary> Všeobecné obchodní podmínky v rámci objednávky při roditeli uživatel - Nutit potvrzení </summary>
        ''' <remarks>Kód: 108110071</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("VOP - Objednávka - Vynutit souhlas")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        Public Property EnforceGeneralTermsConsentWithinOrder() As Boolean
            Get
                ' Key 108110071, default True, for enforcing the terms consent in the order.
                Return Me.GetValueBoolean(108110071L, True)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(108110071L, Value)
            End Set
        End Property


        ''' <summary> Všeobecné objednacího formuláře - Autoamticky odškrtnuto </summary>
        ''' <remarks>Kód: 108110072</remarks>
        <DisplayName("VOP - Objednávka - Přednastavit souhlas na ANO")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        <Browsable(True)>
        <[ReadOnly](False)>
        <ConfigurableByBranch()>
        Public Property EanbleByDefaultGeneralTermsConsentWithinOrder() As Boolean
            Get
                ' The getter name is spelled EanbleByDefaultGeneralTermsConsentWithinOrder and
                ' callers must use that spelling. ReadOnly in the attribute is bracketed because
                ' it is a Visual Basic keyword; with False it leaves the value editable in the
                ' grid. Key 108110072, default False.
                Return Me.GetValueBoolean(108110072L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(108110072L, Value)
            End Set
        End Property

        ''' <summary>Odesílat u VOP soubor s nastavením v konfiguraci </summary>
        ''' <remarks>Kód: 8110544</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("VOP - Objednávka - Odeslat soubor s VOP emailem")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("Při odesílání potvrzení objednávky odeslat i soubor, obsahující VOP.")>
        Public Property GeneralTermsFilesSendByEmail() As Boolean
            Get
                ' Key 8110544, default False. Sending the file relies on GeneralTermsFiles, which
                ' is read separately; this flag does not check that a file is set.
                Return Me.GetValueBoolean(8110544L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110544L, Value)
            End Set
        End Property

        ''' <summary>VOP - soubor </summary>
        ''' <remarks>Kód: 8110543</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("VOP - Objednávka - Soubor s VOP pro odeslání v emailu")>
        <CategoryAttribute("Souhlas zákazníka")>
        <DescriptionAttribute("")>
        <CustomEditor(CustomEditors.FileSystemEditor)>
        <CustomConverter(CustomConverters.FileSystemConverter)>
        Public Property GeneralTermsFiles() As File
            Get
                ' The terms file is a File value read through
                ' Config.ConfigurationRepository.GetValueFile with Me.IDBranch, like the XSLT
                ' templates, rather than through an instance accessor; the file-system editor and
                ' converter handle choosing it.
                Return Config.ConfigurationRepository.GetValueFile(8110543L, Me.IDBranch)
            End Get
            Set(ByVal Value As File)
                ' Saves under 8110543 for Me.IDBranch, the same key and branch the getter reads.
                Config.ConfigurationRepository.SetValueFile(8110543L, Value, Me.IDBranch)
            End Set
        End Property

        ''' <summary> Povolit přihlášení a registrace přes Google účty </summary>
        ''' <remarks>Kód: 8110967</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Povolit přihlášení přes Google účet")>
        <CategoryAttribute("Přihlášení a registrace")>
        <DescriptionAttribute("")>
        Public Property AllowSignInWithGoogle() As Boolean
            Get
                ' Key 8110967, default False, so sign-in through a third-party account is off
                ' unless enabled; it needs the client ID in GoogleAuthApiClientID, which this
                ' getter does not check.
                Return Me.GetValueBoolean(8110967L, False)
            End Get
            Set(ByVal Value As Boolean)
                Me.SetValueBoolean(8110967L, Value)
            End Set
        End Property

        ''' <summary> Google API CLIENT pro účely autentifikace a získaní informaci</summary>
        ''' <remarks>Kód: 8110968</remarks>
        <ConfigurableByBranch()>
        <Browsable(True)>
        <DisplayName("Google API Client ID pro autentifikaci")>
        <CategoryAttribute("Přihlášení a registrace")>
        <DescriptionAttribute("")>
        Public Property GoogleAuthApiClientID() As String
            Get
                ' Plain string under 8110968 with default "".
                Return Me.GetValueString(8110968L, "")
            End Get
            Set(ByVal Value As String)
                Me.SetValueString(8110968L, Value)
            End Set
        End Property

        ''' <summary> Dokumenty </summary>
        ''' <remarks>Kód: 1000000</remarks>
        <Browsable(True)>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        <DisplayName("Dokumenty")>
        <CategoryAttribute("Ochrana soukromí")>
        <DescriptionAttribute("")>
        Public ReadOnly Property PrivacyDocuments() As Config.[Global].Privacy.Privacy
            Get
                ' The declared type is spelled out as Config.[Global].Privacy.Privacy, with Global
                ' bracketed because it is a keyword, while Inherit uses the shorter
                ' Privacy.Privacy made available by the Privacy import. This section has no
                ' ConfigurableByBranch attribute.
                Return Configuration(Of Privacy.Privacy).Inherit(Me)
            End Get
        End Property

        ''' <summary> Nastavení ochrany soukromí </summary>
        ''' <remarks>Kód: 1000000</remarks>
        <Browsable(True)>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        <ConfigurableByBranch()>
        <DisplayName("Nastavení ochrany soukromí")>
        <CategoryAttribute("Ochrana soukromí")>
        <DescriptionAttribute("")>
        Public ReadOnly Property PrivacyConfiguration() As EshopV9Privacy
            Get
                ' The privacy configuration section, unlike PrivacyDocuments above, is marked
                ' ConfigurableByBranch; both are built through Inherit(Me) on every read.
                Return Configuration(Of EshopV9Privacy).Inherit(Me)
            End Get
        End Property

#End Region


    End Class
End Namespace
