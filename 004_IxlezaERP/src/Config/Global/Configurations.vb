' Exposes the program's global settings as one tree of section objects, laid out for showing and
' editing in a property grid. AllConfiguration is the root: each of its read-only properties
' returns a section by calling Configuration(Of T).Inherit with the root instance. Each also
' carries DisplayName, Category, Description and CustomConverter attributes that decide how the
' section is labelled and expanded under its parent. The leaf classes further down inherit
' Configuration(Of T) and map each property onto a numeric key through the base class's typed
' GetValue/SetValue pairs. The getter's second argument is the value returned when nothing is
' stored. Because values are addressed only by key, properties that pass the same key read and
' write one stored value.
Imports System.ComponentModel
Imports Ixleza.ERP.Config.Customs
Imports Newtonsoft.Json

Namespace Config.Global

    ''' <summary>
    ''' Root of the settings tree. It keeps no values of its own, only navigation properties that
    ''' hand out each section, so a new section is added by writing one more property with the same
    ''' attribute set and an Inherit call on the new type.
    ''' </summary>
    Public Class AllConfiguration
        Inherits Configuration(Of AllConfiguration)
        ''' <summary>
        ''' The parameterless constructor sets nothing up, because every section is fetched inside
        ''' its own getter whenever that getter runs.
        ''' </summary>
        Public Sub New()
        End Sub

#Region "Accounting"
        'Namespace: Ixleza.ERP.Config.Global.Accounting

        ''' <summary>
        ''' Automatické účtování OP (Účet pro celé doklady)
        ''' </summary>
        <DisplayName("Účetnictví")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Accounting() As Accounting.AutomaticAccounting
            Get
                ' The getter runs Inherit on every read and passes Me, so the section comes from
                ' the base class's Inherit together with this root. Whether two reads return the
                ' same object is decided there, not here; hold on to the returned reference if one
                ' instance must be kept across several changes.
                Return Configuration(Of Config.Global.Accounting.AutomaticAccounting).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        '''  DPH na položkách a doklady
        ''' </summary>
        <DisplayName("DPH")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property VAT() As Accounting.VAT
            Get
                ' The type argument must match the declared return type. Inherit is generic over
                ' it, so a mismatch would not compile rather than fail at run time.
                Return Configuration(Of Accounting.VAT).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Banking"
        'NameSpace: Ixleza.ERP.Config.Global.Banking

        ''' <summary>
        ''' Banka
        ''' </summary>
        <DisplayName("Banka")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Bank() As Banking.Bank
            Get
                ' ExpandableClassConverter on the section properties is what lets the grid show a
                ' section as a node with its own settings beneath it, instead of as a single
                ' uneditable text value.
                Return Configuration(Of Banking.Bank).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Bankovní příkazy
        ''' </summary>
        <DisplayName("Bankovní příkazy")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property BankReceipts() As Banking.BankReceipts
            Get
                ' Bank, BankReceipts and BankStatements are separate types, each fetched by its
                ' own Inherit call, so the three banking sections do not share an instance through
                ' this root.
                Return Configuration(Of Banking.BankReceipts).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Bankovní výpisy
        ''' </summary>
        <DisplayName("Bankovní výpisy")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property BankStatements() As Banking.BankStatements
            Get
                ' The DisplayName given here is the label the grid shows; the property name
                ' BankStatements stays the name used from code.
                Return Configuration(Of Banking.BankStatements).Inherit(Me)
            End Get
        End Property

#End Region

#Region "BonusPoints"
        'Namespace: Ixleza.ERP.Config.Global.BonusPoints

        ''' <summary>
        ''' Nastavení systému bonusových bodů
        ''' </summary>
        <DisplayName("Bonusové body")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property BonusPoints() As Config.Global.BonusPoints.BonusPoints
            Get
                ' Written with the full Config.Global path, just as the return type above is; both
                ' name the same BonusPoints class inside the BonusPoints namespace.
                Return Configuration(Of Config.Global.BonusPoints.BonusPoints).Inherit(Me)
            End Get
        End Property

#End Region

#Region "CashRegister"
        'Namespace:  Ixleza.ERP.Config.Global.CashRegister

        ''' <summary>
        ''' Pokladna
        ''' </summary>
        <DisplayName("Pokladna")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property CashRegister() As CashRegister.CashRegister
            Get
                ' The property and its type share the name CashRegister; the type reference is
                ' qualified with its namespace, so the two stay apart.
                Return Configuration(Of CashRegister.CashRegister).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Catalogs"
        'Namespace: Ixleza.ERP.Config.Global.Catalogs

        ''' <summary>
        ''' Katalogy - podřízené konfigurace (ACI, FilExt, Laximo, TecDoc)
        ''' </summary>
        <DisplayName("Katalogy")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property AllCatalogs() As Catalogs.AllCatalogs
            Get
                ' AllCatalogs is fetched here as its own section, and the ACI, FullText, Laximo,
                ' TecDoc and TecRMI sections below are also exposed straight on the root, each
                ' through its own Inherit call.
                Return Configuration(Of Catalogs.AllCatalogs).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' There is no XML summary here, so the grid label comes only from DisplayName; Category
        ''' and Description are empty strings, as on all the other root properties.
        ''' </summary>
        <DisplayName("ACI")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ACI() As Catalogs.ACI
            Get
                ' Reaches the same ACI type that the catalog grouping refers to, but through a
                ' separate Inherit call made from the root.
                Return Configuration(Of Catalogs.ACI).Inherit(Me)
            End Get
        End Property

        <DisplayName("Fulltext")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property FullText() As Catalogs.FullText
            Get
                ' The property name FullText and the display label "Fulltext" differ only in
                ' letter case; the grid shows the DisplayName text.
                Return Configuration(Of Catalogs.FullText).Inherit(Me)
            End Get
        End Property

        <DisplayName("Laximo")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Laximo() As Catalogs.Laximo
            Get
                ' Laximo follows the same pattern: one Inherit call with the root, no state kept
                ' in this class.
                Return Configuration(Of Catalogs.Laximo).Inherit(Me)
            End Get
        End Property

        <DisplayName("TecDOC")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecDoc() As Catalogs.TecDoc
            Get
                ' VB names are case-insensitive, so the casing differences between property names
                ' such as TecDoc and type names such as TecDOCAmazon have no effect on how they
                ' resolve.
                Return Configuration(Of Catalogs.TecDoc).Inherit(Me)
            End Get
        End Property

        <DisplayName("TecDOC-Amazon")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecDocAmazon() As Catalogs.TecDOCAmazon
            Get
                ' TecDocAmazon, TecDocAtos and TecDOCOffline each have their own type, so their
                ' settings are separate sections and not one shared TecDoc section.
                Return Configuration(Of Catalogs.TecDOCAmazon).Inherit(Me)
            End Get
        End Property

        <DisplayName("TecDOC-Atos")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecDocAtos() As Catalogs.TecDOCAtos
            Get
                ' The label "TecDOC-Atos" comes only from the attribute, so it can be renamed
                ' without touching any code that reads the property.
                Return Configuration(Of Catalogs.TecDOCAtos).Inherit(Me)
            End Get
        End Property

        <DisplayName("TecDOC-OffLine")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecDOCOffline() As Catalogs.TecDOCOffline
            Get
                ' Offline TecDOC has its own section type, just like the Amazon and Atos variants.
                Return Configuration(Of Catalogs.TecDOCOffline).Inherit(Me)
            End Get
        End Property

        <DisplayName("TecRMI")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecRMI() As Catalogs.TecRMI
            Get
                ' TecRMI closes the catalog group; it follows the same fetch-on-read pattern as
                ' the properties above it.
                Return Configuration(Of Catalogs.TecRMI).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Communication"
        'Namespace: Ixleza.ERP.Config.Global.Communication

        <DisplayName("Email")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Email() As Communication.Email
            Get
                ' The only communication section on the root; its settings live in
                ' Communication.Email.
                Return Configuration(Of Communication.Email).Inherit(Me)
            End Get
        End Property

#End Region

#Region "ContactCenter"
        'Namespace:  Ixleza.ERP.Config.Global.ContactCenter

        ''' <summary>
        ''' Uživatelské rozhraní kontaktního centra
        ''' </summary>
        <DisplayName("Uživatelské rozhraní")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property UserInterface() As ContactCenter.UserInterface
            Get
                ' Returns the contact-center UserInterface class defined later in this file, so
                ' the grid reaches its basket-dialog, online-state and margin settings through
                ' this node.
                Return Configuration(Of ContactCenter.UserInterface).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Currencies"
        'Namespace: Ixleza.ERP.Config.Global.Currencies

        ''' <summary>
        ''' Měny a kurzy
        ''' </summary>
        <DisplayName("Měny a kurzy")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property abw() As Currencies.AllConfiguration
            Get
                ' The type argument is Currencies.AllConfiguration, a different class that only
                ' shares its simple name with this root; written without its namespace,
                ' AllConfiguration would name the enclosing root class itself.
                Return Configuration(Of Config.Global.Currencies.AllConfiguration).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Alternativní kurzy
        ''' </summary>
        <DisplayName("Alternativní kurzy")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property AlternativeExchangeRates() As Currencies.AlternativeExchangeRates
            Get
                ' Alternative exchange rates form their own section, separate from the
                ' ExchangeRate section below.
                Return Configuration(Of Currencies.AlternativeExchangeRates).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Vlastní měna a měny v modulech
        ''' </summary>
        <DisplayName("Měny")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Currency() As Currencies.Currency
            Get
                ' The Currency section sits under the same region as the other currency sections,
                ' each fetched separately.
                Return Configuration(Of Currencies.Currency).Inherit(Me)
            End Get
        End Property

        <DisplayName("Kurzy a kurzovní lístky")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ExchangeRate() As Currencies.ExchangeRate
            Get
                ' There is no XML summary; the label "Kurzy a kurzovní lístky" comes from
                ' DisplayName alone.
                Return Configuration(Of Currencies.ExchangeRate).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Development"
        'Namespace: Ixleza.ERP.Config.Global.Development

        ''' <summary>
        ''' Nastavení pro vývojy
        ''' </summary>
        <DisplayName("[Vývojáři]")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Options() As Config.Global.Development.Options
            Get
                ' The brackets in the label "[Vývojáři]" are part of the display text only; the
                ' property is still read from code as Options.
                Return Configuration(Of Config.Global.Development.Options).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Documents"
        'Namespace: Ixleza.ERP.Config.Global.Documents

        ''' <summary>
        ''' Nastavení přijatých dokladů
        ''' </summary>
        <DisplayName("Přijaté doklady")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Input() As Documents.Input
            Get
                ' Received documents (Input) and issued documents (Output) are two distinct
                ' section types.
                Return Configuration(Of Documents.Input).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Nastavení vydaných dokladů
        ''' </summary>
        <DisplayName("Vydané doklady")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Output() As Documents.Output
            Get
                ' Written with its full Config.Global path, while Input above uses the shorter
                ' path; both resolve to sections in the same Documents namespace.
                Return Configuration(Of Config.Global.Documents.Output).Inherit(Me)
            End Get
        End Property

#End Region

#Region "EET"

        ''' <summary>
        ''' The EET region has no namespace note, unlike the other regions, but the type still comes
        ''' from the EET namespace.
        ''' </summary>
        <DisplayName("EET")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property EETSettings() As EET.EETSettings
            Get
                ' EETSettings is fetched with the same Inherit pattern as every other section.
                Return Configuration(Of EET.EETSettings).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Files"
        'Namespace: Ixleza.ERP.Config.Global.Files
        <DisplayName("DMS (soubory)")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Files() As Files.Files
            Get
                ' Returns the Files class defined later in this file, whose one setting is
                ' AutoOriginDelete; the full path keeps the type apart from this property, which
                ' is also named Files.
                Return Configuration(Of Config.Global.Files.Files).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Hardware"
        'Namespace: Ixleza.ERP.Config.Global.Hardware.SMSServices

        ''' <summary>
        ''' GSM brána pro odesílání SMS
        ''' </summary>
        <DisplayName("SMS brána")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property IxlezaSMSGate() As Hardware.SMSServices.IxlezaSMSGate
            Get
                ' Only the IxlezaSMSGate and OpenVox gateway sections are exposed on the root;
                ' each is backed by keys in the 3015xxxx block defined below.
                Return Configuration(Of Hardware.SMSServices.IxlezaSMSGate).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' GSM brána pro udesílání SMS
        ''' </summary>
        <DisplayName("OpenVOX (telefonní ústředna)")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property OpenVoxGSMGatewy() As Hardware.SMSServices.OpenVoxGSMGatewy
            Get
                ' OpenVoxGSMGatewy is spelled the same way in the property name and the type name;
                ' renaming one without the other breaks the lookup.
                Return Configuration(Of Hardware.SMSServices.OpenVoxGSMGatewy).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Internet"
        'Namespace: Ixleza.ERP.Config.Global.Internet

        ''' <summary>
        ''' Nastavení pro eshop V9
        ''' </summary>
        <DisplayName("Eshop V9")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property EshopV9() As Internet.EshopV9
            Get
                ' EshopV9 and EshopV9B2BSpecific are separate types, so the B2B settings are not
                ' part of the EshopV9 section itself.
                Return Configuration(Of Internet.EshopV9).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Nastavení pro eshop V9 B2B
        ''' </summary>
        <DisplayName("Eshop V9 B2B")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property EshopV9B2BSpecific() As Internet.EshopV9B2BSpecific
            Get
                ' The B2B section is fetched on its own; changing EshopV9 does not pass through it
                ' in this code.
                Return Configuration(Of Internet.EshopV9B2BSpecific).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Nastavení pro SEO Search
        ''' </summary>
        <DisplayName("SEO")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property SEO() As Internet.SEO
            Get
                ' SEO settings follow the same fetch-on-read pattern as the eshop sections.
                Return Configuration(Of Internet.SEO).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' EshopV8 has no DisplayName, Category or Description attributes, so a property grid
        ''' labels it by its property name, EshopV8.
        ''' </summary>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property EshopV8() As Internet.EshopV8
            Get
                ' It is still fetched through Inherit with the root, just like the labelled
                ' sections.
                Return Configuration(Of Internet.EshopV8).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Localization"
        'Namespace: Ixleza.ERP.Config.Global.Localization

        <DisplayName("Regionální nastavení")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property CountryOptions() As Localization.CountryOptions
            Get
                ' The regional settings (CountryOptions), Rounding and Translation are three
                ' separate section types.
                Return Configuration(Of Localization.CountryOptions).Inherit(Me)
            End Get
        End Property

        <DisplayName("Zaokrouhlování")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Rounding() As Localization.Rounding
            Get
                ' Rounding settings are read from their own section, not from CountryOptions.
                Return Configuration(Of Localization.Rounding).Inherit(Me)
            End Get
        End Property

        <DisplayName("Lokalizace (jazyky)")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Translation As Localization.Translation
            Get
                ' Declared without parentheses after the name, unlike most of the other
                ' properties; in VB that makes no difference for a parameterless property.
                Return Configuration(Of Localization.Translation).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Logistic"
        'Namespace: Ixleza.ERP.Config.Global.Logistics

        <DisplayName("Plánování tras")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property RoutePlanner() As Logistics.RoutePlanner
            Get
                ' The region is labelled "Logistic" while the type comes from the Logistics
                ' namespace; only the type reference matters to the compiler.
                Return Configuration(Of Logistics.RoutePlanner).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Mobile"
        'Namespace: Ixleza.ERP.Config.Global.Mobile

        <DisplayName("Mobilní aplikace")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Mobile() As Mobile.Mobile
            Get
                ' The Mobile property returns Mobile.Mobile, the class of that name inside the
                ' Mobile namespace.
                Return Configuration(Of Mobile.Mobile).Inherit(Me)
            End Get
        End Property

        <DisplayName("Mobilní logistika")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property MobileLogistic() As Mobile.MobileLogistic
            Get
                ' Mobile logistics is a separate section from the general Mobile one.
                Return Configuration(Of Mobile.MobileLogistic).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Orders"
        'Namespace: Ixleza.ERP.Config.Global.Orders

        <DisplayName("Objednávky - zákazníci")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property CustomerOrder() As Orders.CustomerOrder
            Get
                ' Customer orders and supplier orders have distinct section types.
                Return Configuration(Of Orders.CustomerOrder).Inherit(Me)
            End Get
        End Property

        <DisplayName("Objednávky - dodavatelé")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property SupplierOrder() As Orders.SupplierOrder
            Get
                ' SupplierOrder follows the same pattern as CustomerOrder.
                Return Configuration(Of Orders.SupplierOrder).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Partners"
        'Namespace: Ixleza.ERP.Config.Global.Partners

        ''' <summary>
        ''' Nastavení dekvátu (partneři a kontaktní osoby)
        ''' </summary>
        <DisplayName("Partneři (adresář)")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Partner() As Partners.Partner
            Get
                ' The Partner section covers the settings this root exposes for partners and
                ' contact persons.
                Return Configuration(Of Partners.Partner).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Privacy"
        'Namespace: Ixleza.ERP.Config.Global.Privacy

        ''' <summary>
        ''' Nastavení soukromí
        ''' </summary>
        <DisplayName("Nastavení soukromí")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Privacy() As Privacy.Privacy
            Get
                ' The Privacy property returns Privacy.Privacy, the class inside the Privacy
                ' namespace of the same name.
                Return Configuration(Of Privacy.Privacy).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Products"
        'NameSPace: Ixleza.ERP.Config.Global.Products

        ''' <summary>
        ''' Katalogové karty 
        ''' </summary>
        <DisplayName("Katalogové karty")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Products() As Products.General
            Get
                ' The property is named Products but returns Products.General, so code that reads
                ' Products gets the General class.
                Return Configuration(Of Products.General).Inherit(Me)
            End Get
        End Property

        <DisplayName("Export")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Export() As Products.Export
            Get
                ' Export is a separate Products section with its own type.
                Return Configuration(Of Products.Export).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Security"
        'Namespace: Ixleza.ERP.Config.Global.Security

        ''' <summary>
        ''' Nastavení zámku dokladů
        ''' </summary>
        <DisplayName("Uzamykání dokladů")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property AutoLock As Security.AutoLock
            Get
                ' AutoLock is fetched like the others; Security.AutoLock holds the
                ' document-locking settings.
                Return Configuration(Of Security.AutoLock).Inherit(Me)
            End Get
        End Property

#End Region

#Region "TaskScheduler"

        'Namespace:  Ixleza.ERP.Config.Global.TaskScheduler

        <DisplayName("Naplánované úlohy")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Tasks() As TaskScheduler.Tasks
            Get
                ' Returns the TaskScheduler.Tasks class defined just below, which holds the
                ' manual-start option and the Servers value.
                Return Configuration(Of TaskScheduler.Tasks).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Users"
        'Namespace: Ixleza.ERP.Config.Global.Users

        ''' <summary>
        ''' Nastavení uživatelů
        ''' </summary>
        <DisplayName("Uživatelé")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property User() As Users.User
            Get
                ' The User section comes from the Users namespace, just as the other section types
                ' come from their own namespaces.
                Return Configuration(Of Users.User).Inherit(Me)
            End Get
        End Property

#End Region

#Region "Warehouse"
        'Namespace: Ixleza.ERP.Config.Global.Warehouse

        ''' <summary>
        ''' Nastavení skladu
        ''' </summary>
        <DisplayName("Sklad")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Warehouse() As Warehouse.Warehouse
            Get
                ' The Warehouse property returns Warehouse.Warehouse, the class inside the
                ' Warehouse namespace of the same name.
                Return Configuration(Of Warehouse.Warehouse).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Nastavení výchozích skladů
        ''' </summary>
        <DisplayName("Sklad - výczozí sklady")>
        <Category("")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property WarehouseDefault() As Warehouse.Warehouse
            Get
                Return Configuration(Of Warehouse.Warehouse).Inherit(Me)
            End Get
        End Property

#End Region


    End Class

    Namespace TaskScheduler
        ''' <summary>
        ''' Task-scheduler settings: one keyed enum value, plus one string kept on the instance.
        ''' </summary>
        Public Class Tasks
            Inherits Configuration(Of Tasks)

            ''' <summary>
            ''' The Description tells the person editing whether a manually started task runs in the
            ''' client that started it or in the server application.
            ''' </summary>
            <DisplayName("Manuální spuštění úlohy")>
            <Category("Spouštění úloh")>
            <Description("Nastavení, zda při ručním spuštění úlohy ji bude provádět přímo klient, kde byla spuštěna nebo serverová aplikace Ixleza.NTSS")>
            <CustomConverter(CustomConverters.EnumDescConverter)>
            Public Property ManuallyStartTaskOn As ManuallyTaskStartOptions

                Get
                    ' Returns 0 when nothing is stored under the key; the stored integer is
                    ' returned as a ManuallyTaskStartOptions value.
                    Return GetValueInteger(7509090001L, 0)
                End Get
                Set(value As ManuallyTaskStartOptions)
                    ' The enum is stored through SetValueInteger as its underlying integer, so the
                    ' getter above reads back the same member.
                    SetValueInteger(7509090001L, value)
                End Set
            End Property

            ''' <summary>
            ''' Unlike the keyed properties, Servers is an auto-implemented read-only property
            ''' initialised to an empty string, so its value lives in the instance and not in the
            ''' keyed store; SecondaryDatabasesConverter and SecondaryDatabasesEditor decide how the
            ''' grid shows and edits it.
            ''' </summary>
            <DisplayName("Sekundární databáze")>
            <Category("Spouštění úloh")>
            <Description("Seznam sekundárních databází, kde lze spouštět naplánované úlohy (Mirror, Cluster, AlwaysOn etc.).")>
            <CustomConverter(CustomConverters.SecondaryDatabasesConverter)>
            <CustomEditor(CustomEditors.SecondaryDatabasesEditor)>
            Public ReadOnly Property Servers As String = ""
        End Class
    End Namespace

    Namespace Files
        ''' <summary>
        ''' Holds the DMS file settings reached through the root's Files property.
        ''' </summary>
        Public Class Files
            Inherits Configuration(Of Files)

            ''' <summary>
            ''' Has no DisplayName or Category, so the grid labels it AutoOriginDelete;
            ''' EnumDescConverter controls how the enum values are shown.
            ''' </summary>
            <CustomConverter(CustomConverters.EnumDescConverter)>
            Public Property AutoOriginDelete As OriginDeleteType

                Get
                    ' Returns 1 when key 22001 has no stored value, so the setting never comes
                    ' back empty; the integer is returned as OriginDeleteType.
                    Return GetValueInteger(22001L, 1)
                End Get
                Set(value As OriginDeleteType)
                    ' Stores the enum's underlying integer under the same key the getter reads.
                    SetValueInteger(22001L, value)
                End Set

            End Property
        End Class
    End Namespace

    Namespace ContactCenter
        ''' <summary>
        ''' Contact-center UI settings. Every property here is marked ReadOnly(False), so the grid
        ''' lets the user edit it.
        ''' </summary>
        Public Class UserInterface
            Inherits Configuration(Of UserInterface)


            ''' <summary>
            ''' The square brackets in &lt;[ReadOnly](False)&gt; escape the VB keyword ReadOnly so
            ''' it can be used as the attribute name ReadOnlyAttribute.
            ''' </summary>
            <DisplayName("Nabízet přidání položky v košíku")>
            <Category("")>
            <Description("Po výběru dodavatele v kontaktním centru nabízed ihned dialog pro zadání požadovaného množství")>
            <[ReadOnly](False)>
            Public Property SupposeAddItemDialog As Boolean
                Get
                    ' Defaults to True, so the quantity dialog is offered until someone stores
                    ' False under key 16.
                    Return GetValueBoolean(16L, True)
                End Get
                Set(value As Boolean)
                    ' Writes through SetValueBoolean under the same key the getter reads, so a
                    ' read right after a write sees the new value through the base class's store.
                    SetValueBoolean(16L, value)
                End Set
            End Property

            ''' <summary>
            ''' Whether supplier stock states can be shown at all depends on the supplier, as the
            ''' Description says; this flag only turns showing them on or off.
            ''' </summary>
            <DisplayName("Zobrazovat on-line stavy skladů")>
            <Category("")>
            <Description("Zobrazovat on-line stavy skladů dodavatelů (pokud to dodavatel umožňuje)")>
            <[ReadOnly](False)>
            Public Property ShowOnlineStates As Boolean
                Get
                    ' Defaults to True when key 16000101 is unset.
                    Return GetValueBoolean(16000101L, True)
                End Get
                Set(value As Boolean)
                    SetValueBoolean(16000101L, value)
                End Set
            End Property

            ''' <summary>
            ''' The only property in this class that has a Category; the grid files it under
            ''' "Položka košíku".
            ''' </summary>
            <DisplayName("Zobrazení marže")>
            <Category("Položka košíku")>
            <Description("")>
            <CustomConverter(CustomConverters.EnumDescConverter)>
            <[ReadOnly](False)>
            Public Property BasketItemMargin As ERP.Prices.MarginCalculatorModes
                Get
                    ' Returns 2 when nothing is stored under the key; the integer is returned as a
                    ' MarginCalculatorModes value, so the default is whichever member has the
                    ' underlying value 2.
                    Return GetValueInteger(16000102L, 2)
                End Get
                Set(value As ERP.Prices.MarginCalculatorModes)
                    ' Saves the chosen mode as its integer value under key 16000102.
                    SetValueInteger(16000102L, value)
                End Set
            End Property

        End Class
    End Namespace

    Namespace Hardware.SMSServices
        ''' <summary>
        ''' BulkSMS
        ''' </summary>
        Public Class BulkgateSMSGate
            Inherits Configuration(Of BulkgateSMSGate)

            ''' <summary>
            ''' The Bulkgate gateway uses keys in the 3016xxxx block, apart from the 3015xxxx block
            ''' used by the other two gateways.
            ''' </summary>
            <Browsable(True)>
            <DisplayName("Apptoken")>
            <Category("")>
            <Description("SMS gateway AppToken")>
            Public Property AppToken As String
                Get
                    ' Returns an empty string when no app token is stored.
                    Return GetValueString(30160001L, "")
                End Get
                Set(value As String)
                    SetValueString(30160001L, value)
                End Set
            End Property

            <Browsable(True)>
            <DisplayName("AppID")>
            <Category("")>
            <Description("SMS gateway Application ID")>
            Public Property AppID As Integer
                Get
                    ' Returns -1 when no application ID is stored, so callers see -1 until a value
                    ' has been saved.
                    Return GetValueInteger(30160002L, -1)
                End Get
                Set(value As Integer)
                    SetValueInteger(30160002L, value)
                End Set
            End Property

            <Browsable(True)>
            <DisplayName("Sender name")>
            <Category("")>
            <Description("Sender name instead of number")>
            Public Property SenderName As String
                Get
                    ' An empty default means no sender name is set.
                    Return GetValueString(30160003L, "")
                End Get
                Set(value As String)
                    SetValueString(30160003L, value)
                End Set
            End Property

            ''' <summary>
            ''' Localized text defined in singleton object Comm.Telephony.Telephony
            ''' </summary>
            <Browsable(True)>
            <DisplayName("CRM Type ID for Outgoing SMS")>
            <Category("")>
            <Description("CRM Type ID for Outgoing SMS")>
            Public Property SendSMSCRMTypeID As Integer
                Get
                    ' Key 30160004 is Bulkgate's own, so its CRM type ID is stored apart from the
                    ' one the other two gateways use.
                    Return GetValueInteger(30160004L, -1)
                End Get
                Set(value As Integer)
                    SetValueInteger(30160004L, value)
                End Set
            End Property
        End Class
        ''' <summary>
        ''' Nastavení pro GSM bránu pro odesílání SMS (Ixleza.SMSgate)
        ''' </summary>
        Public Class IxlezaSMSGate
            Inherits Configuration(Of IxlezaSMSGate)

            ''' <summary>
            ''' The properties are marked Browsable(True), so the grid lists them.
            ''' </summary>
            <Browsable(True)>
            <DisplayName("SMS Gate Login")>
            <Category("")>
            <Description("SMS Gate Login")>
            Public Property SMSGateLogin As String
                Get
                    ' Login, password, prefix and endpoint use keys 30150002 through 30150005 in
                    ' order.
                    Return GetValueString(30150002L, "")
                End Get
                Set(value As String)
                    SetValueString(30150002L, value)
                End Set
            End Property

            <Browsable(True)>
            <DisplayName("SMS Gate Password")>
            <Category("")>
            <Description("SMS Gate Password")>
            Public Property SMSGatePassword As String
                Get
                    ' The password goes through the same GetValueString/SetValueString pair as
                    ' every other string setting in this file.
                    Return GetValueString(30150003L, "")
                End Get
                Set(value As String)
                    SetValueString(30150003L, value)
                End Set
            End Property

            <Browsable(True)>
            <DisplayName("Phone Default Prefix")>
            <Category("")>
            <Description("Phone Default Prefix")>
            Public Property PhoneDefaultPrefix As String
                Get
                    ' An empty default means no prefix is set.
                    Return GetValueString(30150004L, "")
                End Get
                Set(value As String)
                    SetValueString(30150004L, value)
                End Set
            End Property

            <Browsable(True)>
            <DisplayName("SMS Gate WebService Endpoint")>
            <Category("")>
            <Description("SMS Gate WebService Endpoint")>
            Public Property SMSGateWebServiceEndPoint As String
                Get
                    ' Unlike the other string settings in this class, the endpoint has a non-empty
                    ' default, so a caller always gets an address even before one is saved.
                    Return GetValueString(30150005L, "http://smsgate.example:88/smsgate.svc")
                End Get
                Set(value As String)
                    SetValueString(30150005L, value)
                End Set
            End Property

            ''' <summary>
            ''' Localized text defined in singleton object Comm.Telephony.Telephony
            ''' </summary>
            <Browsable(True)>
            <DisplayName("CRM Type ID for Outgoing SMS")>
            <Category("")>
            <Description("CRM Type ID for Outgoing SMS")>
            Public Property SendSMSCRMTypeID As Integer
                Get
                    ' Returns -1 until a CRM type ID has been stored under key 30150011.
                    Return GetValueInteger(30150011L, -1)
                End Get
                Set(value As Integer)
                    ' This key, 30150011, is the same one IxlezaSMSGate.SendSMSCRMTypeID uses,
                    ' so both gateways share one stored CRM type ID. Setting it on either section
                    ' changes what the other reads.
                    SetValueInteger(30150011L, value)
                End Set
            End Property
        End Class

        ''' <summary>
        ''' GSM brána pro odesílání SMS pomocí HTTP API
        ''' </summary>
        Public Class OpenVoxGSMGatewy
            Inherits Configuration(Of OpenVoxGSMGatewy)

            <Browsable(True)>
            <DisplayName("WEB API Login")>
            <Category("")>
            <Description("WEB API Login")>
            Public Property APISMSLogin As String
                Get
                    ' OpenVox keys 07–10 follow IxlezaSMSGate's 02–05 in the same 3015xxxx
                    ' block. Key 06 is not used by either class here.
                    Return GetValueString(30150007L, "")
                End Get
                Set(value As String)
                    SetValueString(30150007L, value)
                End Set
            End Property

            <Browsable(True)>
            <DisplayName("WEB API Password")>
            <Category("")>
            <Description("WEB API Password")>
            Public Property APISMSPassword As String
                Get
                    ' Stored under key 30150008, next to the login key 30150007.
                    Return GetValueString(30150008L, "")
                End Get
                Set(value As String)
                    SetValueString(30150008L, value)
                End Set
            End Property

            <Browsable(True)>
            <DisplayName("WEB API URL Address")>
            <Category("")>
            <Description("WEB URL Address in format : http://a.b.c.d:80")>
            Public Property APIHTTPUrl As String
                Get
                    Return GetValueString(30150009L, "http://")
                End Get
                Set(value As String)
                    SetValueString(30150009L, value)
                End Set
            End Property

            <Browsable(True)>
            <DisplayName("Additional settings")>
            <Category("")>
            <Description("Additional settings ( &&port=gsm-x.x. eg: gsm-1.1 )")>
            Public Property APIAdditionalParameters As String
                Get
                    ' Returns an empty string when no extra parameters are stored; the expected
                    ' format appears only in the Description text shown in the grid.
                    Return GetValueString(30150010L, "")
                End Get
                Set(value As String)
                    SetValueString(30150010L, value)
                End Set
            End Property

            ''' <summary>
            ''' Localized text defined in singleton object Comm.Telephony.Telephony
            ''' </summary>
            <Browsable(True)>
            <DisplayName("CRM Type ID for Outgoing SMS")>
            <Category("")>
            <Description("CRM Type ID for Outgoing SMS")>
            Public Property SendSMSCRMTypeID As Integer
                Get
                    ' OpenVoxGSMGatewy.SendSMSCRMTypeID reads the same key, 30150011, as
                    ' IxlezaSMSGate.SendSMSCRMTypeID, so editing either property changes what both
                    ' sections show.
                    Return GetValueInteger(30150011L, -1)
                End Get
                Set(value As Integer)
                    ' Writes to the key shared with IxlezaSMSGate, so the value saved here is what
                    ' that gateway reads too.
                    SetValueInteger(30150011L, value)
                End Set
            End Property

        End Class


    End Namespace

    Namespace Information
        ''' <summary>
        ''' Holds a single text setting, read through a function.
        ''' </summary>
        Public Class GeneralInformation
            Inherits Configuration(Of GeneralInformation)

            ''' <summary>
            ''' Written as a Function rather than a property, so a property grid does not list it
            ''' and it can only be read from code.
            ''' </summary>
            Public Function GeneralTermsAndConditions() As String
                ' Any exception from the read is caught here, so callers never see it.
                Try
                    ' Reads key 777 through GetValueNString and returns an empty string when
                    ' nothing is stored.
                    Return GetValueNString(777L, "")
                Catch ex As Exception
                    ' Logs the exception together with the current method, which the code gets
                    ' through reflection.
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' A failed read returns the same empty string as an unset value, so callers
                    ' cannot tell the two cases apart from the result.
                    Return ""
                End Try

            End Function
        End Class
    End Namespace

End Namespace
