' Maps the B2B e-shop configuration onto typed properties: each getter reads one numeric setting
' code from the store inherited from Config.Configuration with a fallback default, and each setter
' writes that same code, so a property and its code must stay paired. Category, Description,
' editor and converter attributes decide how a property grid groups and edits the values.
' DefaultViewTypeStock and StockViewType share one code and therefore one value. The indexed
' StringSetting and BooleanSetting reach any code by number, and the nested enums supply the
' integers stored for the catalogue display modes.
Imports System.ComponentModel
Imports Ixleza.ElvaLia

Namespace Config.Global.Internet
''' <summary>
''' Eshop - Nastavení
''' </summary>
''' <remarks>Položky jsou dogenerovány podle hodnot v DB uložených. Při hledání jména parametru je potřeba na to dbát
''' znaky používané v []  se nahrazují jinými:
''' [Pouzivat] -> "_Pouzivat"
''' [UmoznitFreeLogin] -> "Umoznit"
''' a podobně</remarks>
Public Class EshopV8
    Inherits Config.Configuration(Of EshopV8)

    '**Poznámka:Uložení konfigurace
    Private Sub EshopV8_ConfigurationSaved() Handles MyBase.ConfigurationSaved

    End Sub

    '*************************
    ' vlastnosti (properties)
    '*************************

    <Category("Specific (DORVONIA)")>
    Public Property KatalogItemNumberViewMode As WebKatalogItemNumberViewModes
        Get
            ' The stored Integer is converted implicitly to the enum without validation, so values
            ' other than GroupNumber and ItemNumber are not rejected. An unset code gives
            ' GroupNumber (1).
            Return Me.GetValueInteger(20000001, WebKatalogItemNumberViewModes.GroupNumber)
        End Get
        Set(ByVal value As WebKatalogItemNumberViewModes)
            ' The enum is saved as its underlying Integer through SetValueInteger, so the numeric
            ' values of the enum members must not be renumbered once data is stored.
            Me.SetValueInteger(20000001, value)
        End Set
    End Property
    <Category("Specific (DORVONIA)")>
    Public Property KatalogItemSupplierViewMode As WebKatalogItemSupplierViewModes
        Get
            ' An unset code yields HideSupplier (1). Any stored integer, inside or outside 1 to 5,
            ' is handed back as the enum unchecked.
            Return Me.GetValueInteger(20000002, WebKatalogItemSupplierViewModes.HideSupplier)
        End Get
        Set(ByVal value As WebKatalogItemSupplierViewModes)
            Me.SetValueInteger(20000002, value)
        End Set
    End Property
    ''' <summary>
    ''' Returns an empty string when nothing is stored. The long variant below uses its own code, so
    ''' the short and long texts are edited independently.
    ''' </summary>
    <Category("Specific (DORVONIA)")>
    Public Property KatalogItemSupplierAlternateTextShort As String
        Get
            Return Me.GetValueString(20000003, "")
        End Get
        Set(ByVal value As String)
            Me.SetValueString(20000003, value)
        End Set
    End Property
    <Category("Specific (DORVONIA)")>
    Public Property KatalogItemSupplierAlternateTextLong As String
        Get
            Return Me.GetValueString(20000004, "")
        End Get
        Set(ByVal value As String)
            Me.SetValueString(20000004, value)
        End Set
    End Property

    ''' <summary>
    ''' Reads False while the code has never been stored.
    ''' </summary>
    <Category("Specific (DORVONIA)")>
    Public Property ZobrazovatCislaSkupinvElektroKatalogu As Boolean
        Get
            Return Me.GetValueBoolean(20000031, False)
        End Get
        Set(ByVal value As Boolean)
            Me.SetValueBoolean(20000031, value)
        End Set
    End Property

    ''' <summary>
    ''' There is no setter, so this class can only read the value. With nothing stored, it reports
    ''' 1.
    ''' </summary>
    <Category("Base options")>
    Public ReadOnly Property ConnectIDProvozovna As Integer
        Get
            Return Me.GetValueInteger(20000006, 1)
        End Get
    End Property
    ''' <summary>
    ''' The branch selector editor and converter let the grid offer a branch choice while the
    ''' property itself holds an integer id. It returns -1 when nothing is stored.
    ''' </summary>
    <Category("Base options")>
    <CustomEditor(CustomEditors.BranchSelectorEditor)>
    <CustomConverter(CustomConverters.BranchSelectorConverter)>
    Public Property EndUserBranch() As Integer
        Get
            Return Me.GetValueInteger(20000007, -1)
        End Get
        Set(ByVal Value As Integer)
            Me.SetValueInteger(20000007, Value)
        End Set
    End Property
    ''' <summary>
    ''' Follows the same pattern as EndUserBranch but uses the warehouse selector. An unset value
    ''' reads as -1.
    ''' </summary>
    <Category("Base options")>
    <CustomEditor(CustomEditors.WarehouseSelectorEditor)>
    <CustomConverter(CustomConverters.WarehouseSelectorConverter)>
    Public Property EndUserWarehouse() As Integer
        Get
            Return Me.GetValueInteger(20000008, -1)
        End Get
        Set(ByVal Value As Integer)
            Me.SetValueInteger(20000008, Value)
        End Set
    End Property
    ''' <summary>
    ''' The customer-registration defaults live under codes separate from EndUserBranch and
    ''' EndUserWarehouse, so the two branch and warehouse pairs can hold different values.
    ''' </summary>
    <DisplayName("Default customer branch")>
    <Category("Customer registration")>
    <CustomEditor(CustomEditors.BranchSelectorEditor)>
    <CustomConverter(CustomConverters.BranchSelectorConverter)>
    Public Property DefaultCustomerBranch() As Integer
        Get
            Return Me.GetValueInteger(700100101, -1)
        End Get
        Set(ByVal Value As Integer)
            Me.SetValueInteger(700100101, Value)
        End Set
    End Property
    <DisplayName("Default customer warehouse")>
    <Category("Customer registration")>
    <CustomEditor(CustomEditors.WarehouseSelectorEditor)>
    <CustomConverter(CustomConverters.WarehouseSelectorConverter)>
    Public Property DefaultCustomerWarehouse() As Integer
        Get
            Return Me.GetValueInteger(700100102, -1)
        End Get
        Set(ByVal Value As Integer)
            Me.SetValueInteger(700100102, Value)
        End Set
    End Property
    ''' <summary>
    ''' The price level is chosen through its own selector editor and converter. It reads as -1 when
    ''' unset.
    ''' </summary>
    <DisplayName("Default price level")>
    <Category("Customer registration")>
    <CustomEditor(CustomEditors.PriceLevelSelectorEditor)>
    <CustomConverter(CustomConverters.PriceLevelSelectorConverter)>
    Public Property DefaultPriceLevel() As Integer
        Get
            Return Me.GetValueInteger(700100103, -1)
        End Get
        Set(ByVal Value As Integer)
            Me.SetValueInteger(700100103, Value)
        End Set
    End Property
    ''' <summary>
    ''' It has no Category attribute, so the grid shows it under its default category. An unset
    ''' value reads as -1.
    ''' </summary>
    Public Property IDVychoziDopravniSluzba() As Integer
        Get
            Return Me.GetValueInteger(700100100, -1)
        End Get
        Set(ByVal Value As Integer)
            Me.SetValueInteger(700100100, Value)
        End Set
    End Property
    ''' <summary>
    ''' It carries no attributes and defaults to False.
    ''' </summary>
    Public Property UmoznitFreeLogin As Boolean
        Get
            Return Me.GetValueBoolean(20000028, False)
        End Get
        Set(ByVal value As Boolean)
            Me.SetValueBoolean(20000028, value)
        End Set
    End Property

    '*********************
    ' potvrzování dodávek
    '*********************
    <Category("Delivery confirmation")>
    Public Property DeliveryConfirmationShow() As Boolean
        Get
            Return Me.GetValueBoolean(6009090017, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(6009090017, Value)
        End Set
    End Property
    ''' <summary>
    ''' Show and Enforce are independent stored flags. Nothing in this class turns Enforce off when
    ''' Show is False.
    ''' </summary>
    <Category("Delivery confirmation")>
    Public Property DeliveryConfirmationEnforce() As Boolean
        Get
            Return Me.GetValueBoolean(6009090018, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(6009090018, Value)
        End Set
    End Property
    <Category("Delivery confirmation")>
    Public Property DeliveryConfirmationStartDate() As Date
        Get
            ' An unset code yields Date.MinValue advanced by 2014 years, not Date.MinValue itself.
            ' A test for emptiness against MinValue therefore never matches the default.
            Return Me.GetValueDate(6009090019, Date.MinValue.AddYears(2014))
        End Get
        Set(ByVal Value As Date)
            Me.SetValueDate(6009090019, Value)
        End Set
    End Property
    '********
    ' EMAIL
    '********
    <Category("Email")>
    <Description("SMTP server name for eshop email")>
    Public Property SMTPServer() As String
        Get
            Return Me.GetValueString(20000019, "")
        End Get
        Set(ByVal Value As String)
            Me.SetValueString(20000019, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("SMTP server port for eshop email")>
    Public Property SMTPServerPort() As Integer
        Get
            ' Port 25 is returned when no port has been stored, regardless of the SSL and STARTTLS
            ' flags below.
            Return Me.GetValueInteger(20000020, 25)
        End Get
        Set(ByVal Value As Integer)
            Me.SetValueInteger(20000020, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("SMTP server login for eshop email")>
    Public Property SMTPServerLogin() As String
        Get
            ' Login, password and sender default to a single space rather than an empty string.
            ' String.IsNullOrEmpty therefore reports them as filled in even when nothing was
            ' stored.
            Return Me.GetValueString(20000022, " ")
        End Get
        Set(ByVal Value As String)
            Me.SetValueString(20000022, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("SMTP server password for eshop email")>
    <PasswordPropertyText(True)>
    Public Property SMTPServerPass() As String
        Get
            ' PasswordPropertyText only masks the value in the property grid. The property reads
            ' and writes the string through the same accessors as the other text settings.
            Return Me.GetValueString(20000023, " ")
        End Get
        Set(ByVal Value As String)
            Me.SetValueString(20000023, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("SMTP server sender adress for eshop email")>
    Public Property SMTPServerMailFrom() As String
        Get
            Return Me.GetValueString(20000024, " ")
        End Get
        Set(ByVal Value As String)
            Me.SetValueString(20000024, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("Subject for customer order confirmation")>
    Public Property EmailSubject() As String
        Get
            ' The subject and body of the order confirmation are stored under separate codes, and
            ' each is empty when unset.
            Return Me.GetValueString(20000025, "")
        End Get
        Set(ByVal Value As String)
            Me.SetValueString(20000025, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("Text content for customer order confirmation")>
    Public Property EmailText() As String
        Get
            Return Me.GetValueString(20000026, "")
        End Get
        Set(ByVal Value As String)
            Me.SetValueString(20000026, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("Use SSL authentication")>
    Public Property SMTPUseSSL() As Boolean
        Get
            ' SSL and STARTTLS are two independent flags, and this class does not stop both from
            ' being True at once.
            Return Me.GetValueBoolean(20000021, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(20000021, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("Use Start TLS")>
    Public Property SMTPStartTLS() As Boolean
        Get
            Return Me.GetValueBoolean(20000032, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(20000032, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("Send copy of customer order confirmation to provider")>
    Public Property ProviderEmailSend() As Boolean
        Get
            ' The copy flag, the by-branch flag and the address are stored separately. Nothing
            ' here checks that an address exists when either flag is on, and the address reads as
            ' empty when unset.
            Return Me.GetValueBoolean(700100035, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100035, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("Send copy of customer order confirmation on email by destination branch")>
    Public Property ProviderEmailSendByBranch() As Boolean
        Get
            Return Me.GetValueBoolean(700100037, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100037, Value)
        End Set
    End Property
    <Category("Email")>
    <Description("Provider email adress to send copy of customer order confirmation")>
    Public Property ProviderEmailSendAdress() As String
        Get
            Return Me.GetValueString(700100036, "")
        End Get
        Set(ByVal Value As String)
            Me.SetValueString(700100036, Value)
        End Set
    End Property

    '******************
    ' ZOBRAZENÍ NA WEB
    '******************
    <Category("UI")>
    <Description("View customer discount in percent")>
    Public Property ViewDiscount() As Boolean
        Get
            ' The discount view defaults to False, unlike the orders and invoices lists, which
            ' default to True.
            Return Me.GetValueBoolean(200000290, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(200000290, Value)
        End Set
    End Property
    <Category("UI")>
    <Description("View customer orders list")>
    Public Property ViewOrders() As Boolean
        Get
            Return Me.GetValueBoolean(700100025, True)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100025, Value)
        End Set
    End Property
    <Category("UI")>
    <Description("View customer invoices (or other issued documents) list")>
    Public Property ViewInvoices() As Boolean
        Get
            Return Me.GetValueBoolean(700100026, True)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100026, Value)
        End Set
    End Property
    <Category("UI")>
    <Description("View customer turnover informations")>
    Public Property ViewSellInfo() As Boolean
        Get
            ' Turnover information defaults to False, like the discount view.
            Return Me.GetValueBoolean(700100027, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100027, Value)
        End Set
    End Property

    ''' <summary>
    ''' It is stored under its own code and reads as False when unset.
    ''' </summary>
    <Category("UI")>
    <Description("View customer bonus program informations")>
    Public Property ViewBonusInfo() As Boolean
        Get
            Return Me.GetValueBoolean(700100050, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueString(700100050, Value)
        End Set
    End Property

    '*************
    ' FRONT END
    '*************
    <Category("Front end")>
    Public Property PovolenPristupKatalogAutoelektrika() As Boolean
        Get
            ' Electrical-catalogue access defaults to False while mechanical access at the next
            ' code defaults to True. An unconfigured store therefore reports only the mechanical
            ' catalogue as enabled.
            Return Me.GetValueBoolean(700100029, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100029, Value)
        End Set
    End Property
    <Category("Front end")>
    Public Property PovolenPristupKatalogMechanika() As Boolean
        Get
            Return Me.GetValueBoolean(700100030, True)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100030, Value)
        End Set
    End Property
    <Category("Front end")>
    <Description("Allw new customers to create registration (show registration form link)")>
    Public Property ShowRegistrationLink() As Boolean
        Get
            ' Defaults to False, so the link stays off until the setting is stored.
            Return Me.GetValueBoolean(20000029, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(20000029, Value)
        End Set
    End Property

    <Category("Front end")>
    <Description("Allows customer to restore password")>
    Public Property AllowRestorePassword As Boolean
        Get
            ' Reads False until a value is stored.
            Return Me.GetValueBoolean(20000030, False)
        End Get
        Set(ByVal value As Boolean)
            Me.SetValueString(20000030, value)
        End Set
    End Property

    <Category("Front end")>
    <Description("")>
    Public Property EshopName() As String
        Get
            ' Unlike the other text settings, the default here is a fixed name rather than an
            ' empty or single-space string.
            Return Me.GetValueString(20000027, "Ixleza B2B")
        End Get
        Set(ByVal Value As String)
            Me.SetValueString(20000027, Value)
        End Set
    End Property

    <Category("Front end")>
    <Description("B2B eshop URL list")>
    <CustomEditor(CustomEditors.ValueStringListEditor)>
    <CustomConverter(CustomConverters.ValueStringListConverter)>
    Public Property EshopURL() As List(Of String)
        Get
            ' The whole list is loaded and saved in one piece through GetValueStringList and
            ' SetValueStringList. The grid edits it with the string-list editor and converter.
            Return Me.GetValueStringList(20000101)
        End Get
        Set(ByVal Value As List(Of String))
            Me.SetValueStringList(20000101, Value)
        End Set
    End Property

    <Category("Front end")>
    <Description("Allows customer to select order type (warehouse, base etc.)")>
    Public Property ViewOrderTypeSelection() As Boolean
        Get
            ' Off by default.
            Return Me.GetValueBoolean(500101, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(500101, Value)
        End Set
    End Property
    '*************
    ' FRONT END - ITEMS
    '*************
    <DisplayName("Zobrazit rozpis dodavatelů u položky")>
    <Category("Front end - items")>
    <Description("")>
    Public Property ViewMechanicalItemsDetail() As Boolean
        Get
            Return Me.GetValueBoolean(700100028, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100028, Value)
        End Set
    End Property
    <Category("Front end - items")>
    <Description("Default method to show item stock states (yes/no,>5,>10, real qty)")>
    Public Property DefaultViewTypeStock As ERP.Ecommerce.StockViewTypes
        Get
            ' Shares code 700100077 with StockViewType further down, so setting either property
            ' changes what both return. The unset default of 0 is converted to StockViewTypes as
            ' value 0.
            Return Me.GetValueInteger(700100077, 0)
        End Get
        Set(ByVal Value As ERP.Ecommerce.StockViewTypes)
            Me.SetValueInteger(700100077, Value)
        End Set
    End Property
    <Category("Front end - items")>
    <Description("Default page size for search result")>
    Public Property DefaultPageSize() As Integer
        Get
            ' Ten results per page when nothing is stored. The value is not range-checked, so zero
            ' or negative sizes pass through.
            Return Me.GetValueInteger(20000010, 10)
        End Get
        Set(ByVal Value As Integer)
            Me.SetValueInteger(20000010, Value)
        End Set
    End Property

    '**************************
    ' CHOVÁNÍ SYSTÉMU
    '**************************
    <Category("System behavior")>
    <Description("Auto split ordered items betwwen suppliers")>
    Public Property AutoSplitOrderItems() As Boolean
        Get
            ' The two split flags are independent and both default to False. Nothing here makes
            ' the WoGPC variant depend on AutoSplitOrderItems.
            Return Me.GetValueBoolean(920000001, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(920000001, Value)
        End Set
    End Property
    <Category("System behavior")>
    <Description("Auto split ordered items betwwen suppliers (include suppliers w/o group price policy)")>
    Public Property AutoSplitOrderItemsWoGPC() As Boolean
        Get
            Return Me.GetValueBoolean(920000002, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(920000002, Value)
        End Set
    End Property

    '*******
    ' TecDoc
    '*******
    <Category("TecDoc")>
    <Description("Information about TecDoc (is enabled in system or not)")>
    Public Property UseTecDoc() As Boolean
        Get
            ' TecDoc use is off by default, while the marks and parameters flags below default to
            ' True. Those flags therefore report True even when UseTecDoc is False.
            Return Me.GetValueBoolean(20000017, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(20000017, Value)
        End Set
    End Property
    <Category("TecDoc")>
    <Description("")>
    Public Property ShowTecDocMarks() As Boolean
        Get
            Return Me.GetValueBoolean(700100075, True)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100075, Value)
        End Set
    End Property

    <Category("TecDoc")>
    <Description("")>
    Public Property ShowTecDocParams() As Boolean
        Get
            Return Me.GetValueBoolean(700100076, True)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100076, Value)
        End Set
    End Property
    '****************
    ' Zabezpečení
    '****************
    <Category("Zabezpečení")>
    <Description("Use system block user requests from IP black list")>
    Public Property IPBlackList_Pouzivat() As Boolean
        Get
            ' The blacklist check defaults to on (True).
            Return Me.GetValueBoolean(700100031, True)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100031, Value)
        End Set
    End Property

    <Category("Zabezpečení")>
    <Description("Use system block user requests from IP black list")>
    Public Property SerchRequestsDayLimit() As Integer
        Get
            ' The limit is 100 search requests per day when unset, and it is not bounded by this
            ' class.
            Return Me.GetValueInteger(700100034, 100)
        End Get
        Set(ByVal Value As Integer)
            Me.SetValueInteger(700100034, Value)
        End Set
    End Property
    <Category("Zabezpečení")>
    <Description("Use CAPTCHA")>
    Public Property UseCaptcha() As Boolean
        Get
            ' CAPTCHA defaults to on.
            Return Me.GetValueBoolean(999875603, True)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(999875603, Value)
        End Set
    End Property

    ''' <summary>
    ''' Each discount setting pairs an on/off flag with a Double value at the following code. The
    ''' all-days pair uses 700100001 and 700100002. Day N stores its flag at 700100003 + 2N and its
    ''' value at the next code; for example, N = 3 gives Sleva_Den3 at 700100009 and
    ''' Sleva_Den3_Hodnota at 700100010.
    ''' </summary>
    Public Property Sleva_VsechnyDny() As Boolean
        Get
            Return Me.GetValueBoolean(700100001, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100001, Value)
        End Set
    End Property

    Public Property Sleva_VsechnyDny_Hodnota() As Double
        Get
            ' Discount values default to 0, and this class sets no upper or lower bound on them.
            Return Me.GetValueDouble(700100002, 0)
        End Get
        Set(ByVal Value As Double)
            Me.SetValueDouble(700100002, Value)
        End Set
    End Property

    ''' <summary>
    ''' Eight day slots, numbered 0 through 7, follow. The number is only the suffix of the property
    ''' name, and no mapping to DayOfWeek is made here.
    ''' </summary>
    Public Property Sleva_Den0() As Boolean
        Get
            Return Me.GetValueBoolean(700100003, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100003, Value)
        End Set
    End Property

    Public Property Sleva_Den0_Hodnota() As Double
        Get
            Return Me.GetValueDouble(700100004, 0)
        End Get
        Set(ByVal Value As Double)
            Me.SetValueDouble(700100004, Value)
        End Set
    End Property
    Public Property Sleva_Den1() As Boolean
        Get
            Return Me.GetValueBoolean(700100005, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100005, Value)
        End Set
    End Property

    Public Property Sleva_Den1_Hodnota() As Double
        Get
            Return Me.GetValueDouble(700100006, 0)
        End Get
        Set(ByVal Value As Double)
            Me.SetValueDouble(700100006, Value)
        End Set
    End Property
    Public Property Sleva_Den2() As Boolean
        Get
            Return Me.GetValueBoolean(700100007, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100007, Value)
        End Set
    End Property

    Public Property Sleva_Den2_Hodnota() As Double
        Get
            Return Me.GetValueDouble(700100008, 0)
        End Get
        Set(ByVal Value As Double)
            Me.SetValueDouble(700100008, Value)
        End Set
    End Property

    Public Property Sleva_Den3() As Boolean
        Get
            Return Me.GetValueBoolean(700100009, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100009, Value)
        End Set
    End Property

    Public Property Sleva_Den3_Hodnota() As Double
        Get
            Return Me.GetValueDouble(700100010, 0)
        End Get
        Set(ByVal Value As Double)
            Me.SetValueDouble(700100010, Value)
        End Set
    End Property

    Public Property Sleva_Den4() As Boolean
        Get
            Return Me.GetValueBoolean(700100011, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100011, Value)
        End Set
    End Property

    Public Property Sleva_Den4_Hodnota() As Double
        Get
            Return Me.GetValueDouble(700100012, 0)
        End Get
        Set(ByVal Value As Double)
            Me.SetValueDouble(700100012, Value)
        End Set
    End Property

    Public Property Sleva_Den5() As Boolean
        Get
            Return Me.GetValueBoolean(700100013, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100013, Value)
        End Set
    End Property

    Public Property Sleva_Den5_Hodnota() As Double
        Get
            Return Me.GetValueDouble(700100014, 0)
        End Get
        Set(ByVal Value As Double)
            Me.SetValueDouble(700100014, Value)
        End Set
    End Property

    Public Property Sleva_Den6() As Boolean
        Get
            Return Me.GetValueBoolean(700100015, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100015, Value)
        End Set
    End Property

    Public Property Sleva_Den6_Hodnota() As Double
        Get
            Return Me.GetValueDouble(700100016, 0)
        End Get
        Set(ByVal Value As Double)
            Me.SetValueDouble(700100016, Value)
        End Set
    End Property

    ''' <summary>
    ''' Den7 closes the day pairs at 700100017 and 700100018. The description flag and the text that
    ''' follow take the next two codes.
    ''' </summary>
    Public Property Sleva_Den7() As Boolean
        Get
            Return Me.GetValueBoolean(700100017, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100017, Value)
        End Set
    End Property

    Public Property Sleva_Den7_Hodnota() As Double
        Get
            Return Me.GetValueDouble(700100018, 0)
        End Get
        Set(ByVal Value As Double)
            Me.SetValueDouble(700100018, Value)
        End Set
    End Property

    Public Property Sleva_Den_ZobrazitPopis() As Boolean
        Get
            Return Me.GetValueBoolean(700100019, False)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValueBoolean(700100019, Value)
        End Set
    End Property

    Public Property Sleva_Den_Popis() As String
        Get
            ' The description text reads as an empty string when unset and is stored separately
            ' from Sleva_Den_ZobrazitPopis.
            Return Me.GetValueString(700100020, "")
        End Get
        Set(ByVal Value As String)
            Me.SetValueString(700100020, Value)
        End Set
    End Property


    Public Property StockViewType As ERP.Ecommerce.StockViewTypes
        Get
            ' Holds the same stored value as DefaultViewTypeStock, and both default to 0.
            Return Me.GetValueInteger(700100077, 0)
        End Get
        Set(ByVal Value As ERP.Ecommerce.StockViewTypes)
            Me.SetValueInteger(700100077, Value)
        End Set
    End Property
    Public Property StockViewControl As ERP.Ecommerce.StockControlTypes
        Get
            ' The stock control type defaults to 1 and is converted implicitly to
            ' StockControlTypes.
            Return Me.GetValueInteger(700100078, 1)
        End Get
        Set(ByVal Value As ERP.Ecommerce.StockControlTypes)
            Me.SetValueInteger(700100078, Value)
        End Set
    End Property


    Public Property UzamykaniUctu_Pouzivat As Boolean
        Get
            ' Account locking and permanent locking are two independent flags, both False by
            ' default.
            Return Me.GetValueBoolean(700100032, False)
        End Get
        Set(ByVal value As Boolean)
            Me.SetValueBoolean(700100032, value)
        End Set
    End Property
    Public Property UzamykaniUctu_UzamykatTrvale As Boolean
        Get
            Return Me.GetValueBoolean(700100033, False)
        End Get
        Set(ByVal value As Boolean)
            Me.SetValueBoolean(700100033, value)
        End Set
    End Property

    Public Property DefaultSearchType As ERP.Ecommerce.SearchModeNumbers
        Get
            ' The default search mode of 0 is converted to SearchModeNumbers. DefaultSearchTypeAll
            ' at the next code defaults to True.
            Return Me.GetValueInteger(700100070, 0)
        End Get
        Set(ByVal value As ERP.Ecommerce.SearchModeNumbers)
            Me.SetValueInteger(700100070, value)
        End Set
    End Property
    Public Property DefaultSearchTypeAll As Boolean
        Get
            Return Me.GetValueBoolean(700100071, True)
        End Get
        Set(ByVal value As Boolean)
            Me.SetValueBoolean(700100071, value)
        End Set
    End Property

    ''' <summary>
    ''' Each of the four nested enums starts at 1, so an integer 0 read from storage matches no
    ''' member of any of them.
    ''' </summary>
    Public Enum WebKatalogItemNumberViewModes As Integer
        GroupNumber = 1
        ItemNumber = 2
    End Enum
    ''' <summary>
    ''' Five supplier display modes, numbered 1 to 5. KatalogItemSupplierViewMode falls back to
    ''' HideSupplier.
    ''' </summary>
    Public Enum WebKatalogItemSupplierViewModes As Integer
        HideSupplier = 1
        ViewSupplierShort = 2
        ViewSupplierShortOnlyHead = 3
        ViewSupplierLong = 4
        ViewSupplierLongOnlyHead = 5
    End Enum
    Public Enum WebKatalogShowAfterLogin As Integer
        SelectCatalog = 1
        CatalogMechanika = 2
        CatalogElektro = 3
        CatalogKarosarina = 4
        WelcomePage = 5
    End Enum
    ''' <summary>
    ''' Eleven visual styles, numbered consecutively from 1 to 11.
    ''' </summary>
    Public Enum WebVisualStyles As Integer
        RedPlanet = 1
        Mint = 2
        Pear = 3
        RubberBlack = 4
        Trendy = 5
        Caribbean = 6
        Claymation = 7
        Harvest = 8
        Appletini = 9
        Nautilus = 10
        ElectricBlue = 11
    End Enum

    '******************************************************** 
#Region "Metody designer"
    '********************************************************
    Default Public Property StringSetting(ByVal settingCode As Long, ByVal defaultValue As String) As String
        Get
            ' As the Default property, it lets callers write config(code, fallback) to read or
            ' assign any string setting by its numeric code, without going through the typed
            ' properties above.
            Return Me.GetValueString(settingCode, defaultValue)
        End Get
        Set(ByVal value As String)
            Me.SetValueString(settingCode, value)
        End Set
    End Property

    ''' <summary>
    ''' The Boolean counterpart of StringSetting. It is not marked Default, so it must be called by
    ''' name with both the code and the fallback.
    ''' </summary>
    Public Property BooleanSetting(ByVal settingCode As Long, ByVal defaultValue As Boolean) As Boolean
        Get
            Return Me.GetValueBoolean(settingCode, defaultValue)
        End Get
        Set(ByVal value As Boolean)
            Me.SetValueBoolean(settingCode, value)
        End Set
    End Property
#End Region
End Class
End Namespace
