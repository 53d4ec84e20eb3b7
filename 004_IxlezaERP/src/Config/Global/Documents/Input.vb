Imports System.ComponentModel

Namespace Config.Global.Documents
''' <summary>
''' Only the class and its Warehouse property carry ConfigurableByBranch. The other properties in
''' this class do not.
''' </summary>
<ConfigurableByBranch>
Public Class Input
Inherits Config.Configuration(Of Input)

#Region "Warehouse"
    ''' <summary>Přednastavené sklady pro doklady. Příjem na vedlejší sklad. Načítání adresáře dokladů do vybraného skladu</summary>
    <ConfigurableByBranch>
    <DisplayName("Možnosti skladů")>
    <Category("Nastavení skladů")>
    <Description("Přednastavené sklady, příjem na vedlejší sklad a další.")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Warehouse As Config.[Global].Warehouse.WarehousesOptions
        Get
            ' There is no setter and no key of its own here. Every read calls Inherit(Me) again
            ' and returns the WarehousesOptions configuration, so nothing is cached in this class.
            Return Config.Configuration(Of Config.[Global].Warehouse.WarehousesOptions).Inherit(Me)
        End Get
    End Property
#End Region
    ''' <summary>Automaticky update ceny zboží na kartě zboží na základě vstupního dokladu</summary>
    <DisplayName("Update sell price")>
    <Description("Actual sell price of products will updated by current sell price on delivery. Only predefined value, user can change during delivery not creation process.")>
    <Category("Warehouse income")>
    <[ReadOnly](False)>
    Public Property UpdateProductPriceByDeliveryNote As Boolean
        Get
            ' Off unless set. The description says this only presets the choice: the user can
            ' change it while receiving the delivery, not while creating the document.
            Return Me.GetValueBoolean(100129, False)
        End Get
        Set(value As Boolean)
            Me.SetValueBoolean(100129, value)
        End Set
    End Property


    ''' <summary>Podmínky pro update prodejní ceny zboží na základě vstupního dokladu</summary>
    <DisplayName("Update sell price condition")>
    <Description("Only predefined value, user can change during delivery not creation process")>
    <Category("Warehouse income")>
    <[ReadOnly](False)>
    Public Property UpdateProductPriceByDeliveryNoteConditions As ERP.Prices.Product.UpdatePriceCondition
        Get
            ' The value is stored as an integer and cast back to the enum. When nothing is stored,
            ' the default is the UpdatePriceCondition member whose value is 1. Renumbering the
            ' enum would change the meaning of values already stored.
            Return CType(Me.GetValueInteger(6009090021, 1), ERP.Prices.Product.UpdatePriceCondition)
        End Get
        Set(value As ERP.Prices.Product.UpdatePriceCondition)
            Me.SetValueInteger(6009090021, value)
        End Set
    End Property

    ''' <summary>Automaticky tvorba podřízených karet. Pokud se za nákupní kartu doplňuje plná hlavní karta, budou podřízené karty doplňovány na nákup, prodej a sklad automaticky i v případě, že uživatel nebude nic zaznačovat</summary>
    <DisplayName("Create chained items")>
    <Description("Automaticly create chainded items in process of document items adding")>
    <Category("Import or create items")>
    <[ReadOnly](False)>
    Public Property CreateChainedItems As Boolean
        Get
            Return Me.GetValueBoolean(2402901, False)
        End Get
        Set(value As Boolean)
            Me.SetValueBoolean(2402901, value)
        End Set
    End Property

    ''' <summary>Při tvorbě a změně zboží se porovnávají kódy dodavatele. Pokud je aktivován parametr exaktní, porovnává se i značka.</summary>
    <DisplayName("Exact code compare")>
    <Description("Supplier codes are compared include item brand")>
    <Category("Import or create items")>
    <[ReadOnly](False)>
    Public Property CompareCodesExact As Boolean
        Get
            ' VB reads a leading zero as a plain decimal digit, not as octal, so this key is
            ' 24901.
            Return Me.GetValueBoolean(024901, False)
        End Get
        Set(value As Boolean)
            Me.SetValueBoolean(024901, value)
        End Set
    End Property


    ''' <summary>Nastavení které nastavuje, jestli je variabilní symbol povinný. Nelze zakázat vazbu na běžné účetní doklady</summary>
    <DisplayName("Variable symbol required")>
    <Category("Document necessity")>
    <[ReadOnly](False)>
    Public Property VariableSymbolRequire() As Boolean
        Get
            Return Me.GetValueBoolean(6009090035, False)
        End Get
        Set(value As Boolean)
            Me.SetValueBoolean(6009090035, value)
        End Set
    End Property


    ''' <summary>Nastavení které nastavuje, jestli je povolena delší délka variabilního symbolu než je stanoveno platnou legislativou. 
    ''' Varování na vydávání faktur s variabilním symbolem delším než 10 znaků</summary>
    <DisplayName("Variable symbol limitation")>
    <Category("Document necessity")>
    <[ReadOnly](False)>
    Public Property VariableSymbolLimited() As Boolean
        Get
            Return Me.GetValueBoolean(6009090036, False)
        End Get
        Set(value As Boolean)
            Me.SetValueBoolean(6009090036, value)
            ' Changing this flag also changes whether VariableSymbolLenghtLimit can be edited:
            ' True unlocks it and False locks it. The property is found by its name as a string,
            ' so renaming VariableSymbolLenghtLimit means changing this literal too.
            If value = True Then Me.SetReadOnlyProperty("VariableSymbolLenghtLimit", False) Else Me.SetReadOnlyProperty("VariableSymbolLenghtLimit", True)
        End Set
    End Property

    ''' <summary>Nastavení které nastavuje povolenou délku variabilního symbolu mimo variabilní symbol vytvářený a spravovaný systémem</summary>
    <DisplayName("Variable symbol limitation lenght")>
    <Category("Document necessity")>
    <[ReadOnly](False)>
    Public Property VariableSymbolLenghtLimit() As Integer
        Get
            ' Defaults to 20 characters when nothing is stored. The setter of
            ' VariableSymbolLimited decides whether this can be edited. The setter here does no
            ' range check, so zero or negative values are stored as given.
            Return Me.GetValueInteger(6009090037, 20)
        End Get
        Set(value As Integer)
            Me.SetValueInteger(6009090037, value)
        End Set
    End Property

    ''' <summary>Nastavení které nastavuje zda se při účtování nákupních dokladů na skladové karty ukládá i procentualní navýšení</summary>
    <DisplayName("Procentuální navýšení nákupní ceny na položkách dokaldu")>
    <Category("Import or create items")>
    <[ReadOnly](False)>
    Public Property PercentAddIncomDocumnetsToItem() As Boolean
        Get
            ' Like the other keys of ten or more digits here, this one is larger than
            ' Int32.MaxValue (2147483647). It only works because the key parameter is Long, which
            ' BooleanSetting in EshopV8 shows with settingCode.
            Return GetValueBoolean(60090900057, False)
        End Get
        Set(Value As Boolean)
            SetValueBoolean(60090900057, Value)
        End Set
    End Property

    ''' <summary>
    ''' The three percent-increase flags for document items, product cards and stock cards use
    ''' consecutive keys 57, 58 and 59, and each one is stored on its own.
    ''' </summary>
    <DisplayName("Procentuální navýšení nákupní ceny na produktových kartách")>
    <Category("Import or create items")>
    <[ReadOnly](False)>
    Public Property PercentAddIncomDocumnetsToProduct() As Boolean
        Get
            Return GetValueBoolean(60090900058, False)
        End Get
        Set(Value As Boolean)
            SetValueBoolean(60090900058, Value)
        End Set
    End Property

    <DisplayName("Procentuální navýšení nákupní ceny na skladových kartách")>
    <Category("Import or create items")>
    <[ReadOnly](False)>
    Public Property PercentAddIncomDocumnetsToStock() As Boolean
        Get
            Return GetValueBoolean(60090900059, False)
        End Get
        Set(Value As Boolean)
            SetValueBoolean(60090900059, Value)
        End Set
    End Property



End Class

End Namespace
