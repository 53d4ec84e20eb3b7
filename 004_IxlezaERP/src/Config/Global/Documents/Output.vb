' Holds the settings that govern issued documents such as invoices, simple invoices, credit notes
' and delivery notes, and shows them in a property grid through Czech display names, descriptions
' and categories. Most properties are typed wrappers around the keyed getters and setters
' inherited from Configuration(Of Output), each tied to its own numeric key. VAT and cash-register
' settings are exposed as nested configuration objects built from this instance on every access.
' The two rounding properties first look up a per-currency row in GLOBAL_Meny_Zaokrouhleni and
' fall back to the global keys 12 and 13. A nested converter turns CreditOverloadBehavior values
' into translated labels and back.
Imports Ixleza.ERP.Accounting
Imports Ixleza.ERP.Config.Global.Accounting
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Culture.Translation
Imports Ixleza.ERP.Documents.Orders
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Payments
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.SQLClient
Imports PaymentMethods = Ixleza.ERP.Payments.PaymentMethods
Imports System.ComponentModel

Namespace Config.Global.Documents

    Public Class Output
        Inherits Configuration(Of Output)


        ''' <summary>
        ''' RoundingOtherCurrencies and SCONTOProfiles are auto-implemented properties that do not
        ''' go through the keyed storage, so the constructor starts them as empty strings instead of
        ''' Nothing before their converters and editors read them.
        ''' </summary>
        Public Sub New()
            RoundingOtherCurrencies = ""
            SCONTOProfiles = ""
        End Sub

        ''' <summary>
        ''' The getter has no backing field and calls Configuration(Of VAT).Inherit(Me) each time it
        ''' is read, so every read builds a fresh object from this instance. Being read-only, the
        ''' property can be expanded in the grid but cannot be replaced.
        ''' </summary>
        <DisplayName("Nastavení DPH"), Category("Účetnictví")> <System.ComponentModel.Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property VAT As VAT
            Get
                Return Configuration(Of VAT).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' The getter passes 5 as the second argument to GetValueDouble, the fallback used with key
        ''' 100272. The value is a percentage margin that triggers a warning, not a block.
        ''' </summary>
        <DisplayName("Minimální marže"), System.ComponentModel.Description("Minimální marže mezi prodejní a skladovu cenou pro zobrazení varování v dokladu"), Category("Realizace objednávek")>
        Public Property MarginVerifyPercent As Double
            Get
                Return GetValueDouble(100272, 5)
            End Get
            Set(value As Double)
                SetValueDouble(100272, value)
            End Set
        End Property

        ''' <summary>
        ''' Built the same way as VAT: Configuration(Of CashRegister.CashRegister).Inherit(Me) runs
        ''' on every read and there is no setter, so cash limits and voucher types are edited inside
        ''' the expanded object.
        ''' </summary>
        <DisplayName("Nastavení pokladny"), Category("Úhrady")>
        <System.ComponentModel.Description("Nastavení pokladny (hotovostní limity, druhy pokladního dokladu apd.)")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property CashRegister As CashRegister.CashRegister
            Get
                Return Configuration(Of CashRegister.CashRegister).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' The card-payment keys 60090900050 through 60090900056 form one consecutive block. New
        ''' settings placed in this range must not reuse a number already taken.
        ''' </summary>
        <DisplayName("Jednotný variabilní symbol"), System.ComponentModel.Description("Tisknout na vydaných dokladech jednotný variabilní symbol z karty zákazníka (obsahuje kontrolní součet pro validati správnosti)"), Category("Úhrady")>
        Public Property VariableSymbolSingleMode As Boolean
            Get
                Return GetValueBoolean(60090900050, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(60090900050, value)
            End Set
        End Property

        <DisplayName("Zakázat částečnou úhradu paragonů"), System.ComponentModel.Description("Zakázat částečnou úhradu paragonů"), Category("Úhrady")>
        Public Property DissallowPartialPaymentSimpleInvoice As Boolean
            Get
                Return GetValueBoolean(60090900060, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(60090900060, value)
            End Set
        End Property

        <DisplayName("Poplatek - Automaticky účtovat"), System.ComponentModel.Description("Automaticky účtovat poplatek za platbu kartou"), Category("Platby kartou"), [ReadOnly](False)>
        Public Property AddCreditCardFee As Boolean
            Get
                Return GetValueBoolean(60090900051, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(60090900051, value)
            End Set
        End Property

        ''' <summary>
        ''' Stored as a Double, so fractional percentages such as 1.5 are kept. It only takes effect
        ''' together with AddCreditCardFee and the service chosen in CreditCardAssignedService.
        ''' </summary>
        <DisplayName("Poplatek - hodnota v (%)"), System.ComponentModel.Description("Procento z fakturované částky včetně DPH, které se přidá jako poplatek za platbu kartou"), Category("Platby kartou"), [ReadOnly](False)>
        Public Property CreditCardFeeAmount As Double
            Get
                Return GetValueDouble(60090900052, 0.0)
            End Get
            Set(value As Double)
                SetValueDouble(60090900052, value)
            End Set
        End Property

        ''' <summary>
        ''' Stored as an Integer, so the limit can only be set in whole currency units. The value 0
        ''' is the no-limit case the description refers to.
        ''' </summary>
        <DisplayName("Poplatek - limit pro poplatek"), System.ComponentModel.Description("Limitní částka dokladu včetně DPH od které se neúčtuje poplatek za platbu kartou (0 = Limit není omezen, Větčší než limit = poplatek deaktivován)"), Category("Platby kartou"), [ReadOnly](False)>
        Public Property CreditCardFeeLimit As Integer
            Get
                Return GetValueInteger(60090900053, 0)
            End Get
            Set(value As Integer)
                SetValueInteger(60090900053, value)
            End Set
        End Property

        ''' <summary>
        ''' The value is an identifier picked through the service selector editor and converter. The
        ''' getter falls back to -1 when key 60090900054 has no stored value, so callers must treat
        ''' -1 as "no service assigned" before charging a fee.
        ''' </summary>
        <DisplayName("Poplatek - přiřazená karta"), System.ComponentModel.Description("Volba nezbožové karty, která bude použita pro účtování poplatku v dokladu"), Category("Platby kartou")>
        <CustomEditor(CustomEditors.ServiceSelectorEditor)>
        <CustomConverter(CustomConverters.ServiceSelectorConverter)>
        Public Property CreditCardAssignedService As Integer
            Get
                Return GetValueInteger(60090900054, -1)
            End Get
            Set(value As Integer)
                SetValueInteger(60090900054, value)
            End Set
        End Property


        <DisplayName("Účetní report"), System.ComponentModel.Description("Use report for accounting for card payments"), Category("Platby kartou"), [ReadOnly](False)>
        Public Property AccountingReportCardPayment As Boolean
            Get
                Return GetValueBoolean(60090900055, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(60090900055, value)
            End Set
        End Property

        <DisplayName("Poplatek pro vydané faktury"), System.ComponentModel.Description("Poplatek bude automaticky doplněn i pro vydané faktury"), Category("Platby kartou"), [ReadOnly](False)>
        Public Property CardPaymentForInvoices As Boolean
            Get
                Return GetValueBoolean(60090900056, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(60090900056, value)
            End Set
        End Property

        ''' <summary>
        ''' The value is a daily percentage. The setter stores whatever Double it receives without
        ''' checking its range.
        ''' </summary>
        <DisplayName("Úrok z prodlení"), System.ComponentModel.Description("Denní úrok z prodlení pro vystavení penalizační faktury (%)"), Category("Penalizační faktury")>
        Public Property PenaltyInvoicePercent As Double
            Get
                Return GetValueDouble(80000001, 0)
            End Get
            Set(value As Double)
                SetValueDouble(80000001, value)
            End Set
        End Property

        ''' <summary>
        ''' Keys 28 and 29 are small numbers from the same low range as 5, 6, 12, 13, 23, 24, 27,
        ''' 50, 51 and 71 used elsewhere in this class, so a new key in that range must avoid all of
        ''' them.
        ''' </summary>
        <DisplayName("Uložit pohledávky"), Category("Ostatní"), System.ComponentModel.Description("Uložit aktuální stav pohledávek do vydaného dokladu při vystavení (používá se při tisku)")>
        Public Property SaveDebtsToInvoice As Boolean
            Get
                Return GetValueBoolean(28, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(28, value)
            End Set
        End Property

        <DisplayName("Uložit bonusové body"), Category("Ostatní"), System.ComponentModel.Description("Uložit aktuální stav bonusových bodů do vydaného dokladu při vystavení (používá se při tisku)")>
        Public Property SaveBonusPointsToInvoice As Boolean
            Get
                Return GetValueBoolean(29, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(29, value)
            End Set
        End Property

        <DisplayName("Aktualizovat prodejní cenu"), System.ComponentModel.Description("Aktualizovat prodejní cenu zákazníka při realizaci objednávky (přepsat cenu který byla uvedená v objednávce zákazníka) do vystaveného dokumentu (faktura, dodací list atd.)"), Category("Realizace objednávek")>
        Public Property UpdateCustomerPriceOnDelivery As Boolean
            Get
                Return GetValueBoolean(109909129, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(109909129, value)
            End Set
        End Property


        <DisplayName("Vyžadovat oprávnění pro změnu ceny"), System.ComponentModel.Description("Pro změnu ceny ve vydaných dokladech bude vyžadováno oprávnění číslo 491"), Category("Zabezpečení")>
        Public Property RequireRightForPriceChange As Boolean
            Get
                Return GetValueBoolean(109909131, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(109909131, value)
            End Set
        End Property

        ''' <summary>
        ''' The four maturity settings use keys 5, 10031251, 31251 and 31252, with fallbacks of 14,
        ''' 14, 4 and 0 days. With no stored value, a wire-transfer invoice therefore gets 14 days,
        ''' a cash invoice 4 and a simple invoice 0.
        ''' </summary>
        <DisplayName("Splatnost faktury"), System.ComponentModel.Description("Základní splatnost pro vydané faktury v případě platby převodním příkazem (lze upravit na konkrétní odběratele)"), Category("Úhrady")>
        Public Property BaseMaturityWT As Integer
            Get
                Return GetValueInteger(5, 14)
            End Get
            Set(value As Integer)
                SetValueInteger(5, value)
            End Set
        End Property

        <DisplayName("Splatnost dobropisu"), System.ComponentModel.Description("Základní splatnost pro vydané dobropisy v případě platby převodním příkazem (lze upravit na konkrétní odběratele)"), Category("Úhrady")>
        Public Property BaseMaturityCorrection As Integer
            Get
                Return GetValueInteger(10031251, 14)
            End Get
            Set(value As Integer)
                SetValueInteger(10031251, value)
            End Set
        End Property

        <DisplayName("Splatnost faktury za hotové"), System.ComponentModel.Description("Základní splatnost pro vydané faktury v případě plathy v hotovosti (vhodné ponechat například 2 dny pro případ dobírky)"), Category("Úhrady")>
        Public Property BaseMaturityCASH As Integer
            Get
                Return GetValueInteger(31251, 4)
            End Get
            Set(value As Integer)
                SetValueInteger(31251, value)
            End Set
        End Property

        <DisplayName("Splatnost paragonu"), System.ComponentModel.Description("Základní splatnost pro vydané paragony"), Category("Úhrady")>
        Public Property BaseMaturitySI As Integer
            Get
                Return GetValueInteger(31252, 0)
            End Get
            Set(value As Integer)
                SetValueInteger(31252, value)
            End Set
        End Property


        ''' <summary>
        ''' &amp;H17 is hexadecimal for 23, the key this flag is stored under. It must stay distinct
        ''' from decimal keys such as 24 used by CreatePackingList.
        ''' </summary>
        <DisplayName("Tisknout adresní štítek"), System.ComponentModel.Description("Nabízet tisk adresního štítku při tisku faktury"), Category("Tisk")>
        Public Property PrintAddressLabel As Boolean
            Get
                Return GetValueBoolean(&H17, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(&H17, value)
            End Set
        End Property

        <DisplayName("Tisknout pokladní doklad"), System.ComponentModel.Description("Nabízet tisk pokladního dokladu při tisku faktury"), Category("Tisk")>
        Public Property PrintCashVoucher As Boolean
            Get
                Return GetValueBoolean(1990100194, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(1990100194, value)
            End Set
        End Property

        <DisplayName("Tisknout nákladový list"), System.ComponentModel.Description("Nabízet tisk nákladového listu při tisku faktury"), Category("Tisk")>
        Public Property CreatePackingList As Boolean
            Get
                Return GetValueBoolean(24, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(24, value)
            End Set
        End Property

        ''' <summary>
        ''' When False, a cancellation document reuses the original number with an S suffix instead
        ''' of taking the next number in the standard document series.
        ''' </summary>
        <DisplayName("Storno doklad v běžné řadě"), System.ComponentModel.Description("Při vytvoření storno dokladu použít standardní číslenou řadu dokladů (v opačném případě se vystaví doklad s číslem původního dokladu a písmenem S)"), Category("Ostatní")>
        Public Property StornoDocumentInStandardDocumentLine As Boolean
            Get
                Return GetValueBoolean(24919, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(24919, value)
            End Set
        End Property

        ''' <summary>
        ''' Keys 2491102 through 2491122 hold most realization and shipping flags. Their order does
        ''' not follow the order of properties in this class, so check the whole group before adding
        ''' a key.
        ''' </summary>
        <DisplayName("VS faktury přebírat z čísla objednávek"), System.ComponentModel.Description("Při realizaci objednávek na fakturu bude VS přebírán z čísla nejstarší objednávky (v případě více objednávek) a v případě částečné realizace objednávky bude VS přenesen do všech faktur."), Category("Realizace objednávek")>
        Public Property VSFromOrderNumber As Boolean
            Get
                Return GetValueBoolean(2491118, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491118, value)
            End Set
        End Property

        <DisplayName("Nerealizovat zákazníka s dokladem"), System.ComponentModel.Description("Vynechat z realizace zákazníka, který již má v aktuálním dni vystaven nějaký doklad (pro možnost manuálního přidání do existujícího dokladu)"), Category("Realizace objednávek")>
        Public Property DisableRealizationForPartnerWhoAlreadyHasDocumentToday As Boolean
            Get
                Return GetValueBoolean(2491102, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491102, value)
            End Set
        End Property


        <DisplayName("Nefakturovat zákazníka se zálohovou fakturou"), System.ComponentModel.Description("Vynechat z realizace (kdy je cílový doklad daňový doklad) a fakturace zákazníka, který má nespárovanou zálohovou fakturu."), Category("Realizace objednávek")>
        Public Property DisableRealizationForPartnerWhoHasUnpairedAdvanceInvoice As Boolean
            Get
                Return GetValueBoolean(2491116, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491116, value)
            End Set
        End Property


        <DisplayName("Expedice z jiných středisek"), System.ComponentModel.Description("Umožnit expedici objednávek z jiných středisek"), Category("Expedice")>
        Public Property EnableReleaseOfOrdersFromOtherBranches As Boolean
            Get
                Return GetValueBoolean(2491103, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491103, value)
            End Set
        End Property


        <DisplayName("Neexpedovat objednávky obsahující poznámku"), System.ComponentModel.Description("Objednávky, které obsahují poznámku, nebudou expedovány do skladu."), Category("Expedice")>
        Public Property DisableReleasingOrderWithNote As Boolean
            Get
                Return GetValueBoolean(2491115, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491115, value)
            End Set
        End Property


        <DisplayName("Relizovat pouze kompletní"), System.ComponentModel.Description("Provede realizaci pouze objednávek, kde jsou všechny položky ve stavu připraveno"), Category("Expedice")>
        Public Property EntireOnlyOrdersReleaseOnlyWhenAllItemsArePrepared As Boolean
            Get
                Return GetValueBoolean(2491104, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491104, value)
            End Set
        End Property

        <DisplayName("Nová objednávka jako kompletní"), System.ComponentModel.Description("Nově založená objednávka bude mít nastaven příznak Expedovat pouze kompletní"), Category("Expedice")>
        Public Property NewOrderSetEntireOnly As Boolean
            Get
                Return GetValueBoolean(2491107, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491107, value)
            End Set
        End Property


        <DisplayName("Čekající objednávky"), System.ComponentModel.Description("Uvolnit čekající objednávky až pokud pro zákazníka existuje alespoň jedna objednávka kde je čekání vypnuto (určena k odeslání)"), Category("Expedice")>
        Public Property WaitingOrdersReleaseWhenPreparedAtLeastOneNotWaitingOrder As Boolean
            Get
                Return GetValueBoolean(2491106, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491106, value)
            End Set
        End Property


        ''' <summary>
        ''' When False, the date of taxable supply comes from the oldest issue slip added to the
        ''' document instead of the current day.
        ''' </summary>
        <DisplayName("DUZP k aktuálnímu dni"), System.ComponentModel.Description("Použít den vystavení daňového dokladu jako DUZP (v opačném případě se použije datum vystavení nejstarší výdejky, která se do dokladu přidává)"), Category("Ostatní")>
        Public Property CurrentDayAsDateOfSupply As Boolean
            Get
                Return GetValueBoolean(2491105, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491105, value)
            End Set
        End Property


        <DisplayName("Povolit vytvoření záporné faktury"), Category("UI")>
        Public Property AllowCreateNegativInvoice As Boolean
            Get
                Return GetValueBoolean(2491109, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491109, value)
            End Set
        End Property

        <DisplayName("Povolit vytvoření záporného paragonu"), Category("UI")>
        Public Property AllowCreateNegativParagon As Boolean
            Get
                Return GetValueBoolean(2491111, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491111, value)
            End Set
        End Property


        <DisplayName("Zakázat mínusové položky (faktura)"), System.ComponentModel.Description("Zakázat přidání záporných položek do vydané faktury"), Category("UI")>
        Public Property ForbidToAddNegativeItemIntoInvoice As Boolean
            Get
                Return GetValueBoolean(2491112, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491112, value)
            End Set
        End Property

        <DisplayName("Zakázat mínusové položky (paragon)"), System.ComponentModel.Description("Zakázat přidání záporných položek do vydaného paragonu"), Category("UI")>
        Public Property ForbidToAddNegativeItemIntoSimpleInvoice As Boolean
            Get
                Return GetValueBoolean(2491114, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491114, value)
            End Set
        End Property

        <DisplayName("Nabízet dialog s přidáním služeb"), System.ComponentModel.Description("Po vytvoření a otevření nového dokladu nabízet dialog pro přidání nezbožových položek (například dopravné)"), Category("UI")>
        Public Property ShowAddServiceDialog As Boolean
            Get
                ' &H1B is hexadecimal for 27, the key of this flag.
                Return GetValueBoolean(&H1B, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(&H1B, value)
            End Set
        End Property

        <DisplayName("Zakázat dobropis pro nefakturované položky"), System.ComponentModel.Description("Zakázat nevyfakturovaných položek do dobropisu"), Category("Ostatní")>
        Public Property BlockCorrectionWithNonInvoicedItems As Boolean
            Get
                Return GetValueBoolean(2491113, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491113, value)
            End Set
        End Property

        <DisplayName("Blokovat dodací listy při překročení kreditu"), Category("Zabezpečení")>
        Public Property CreditExceedLockDeliverNotes As Boolean
            Get
                Return GetValueBoolean(24911009, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(24911009, value)
            End Set
        End Property

        <DisplayName("Blokovat doklady převodním příkazem při překročení kreditu"), Category("Zabezpečení")>
        Public Property CreditExceedLockInvoices As Boolean
            Get
                Return GetValueBoolean(24911010, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(24911010, value)
            End Set
        End Property

        <DisplayName("Blokovat vytvoření objednávky při překročení kreditu (Ixleza.ERP)"), Category("Zabezpečení")>
        Public Property CreditExceedLockOrdersOnClient As Boolean
            Get
                Return GetValueBoolean(24911011, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(24911011, value)
            End Set
        End Property

        <DisplayName("Blokovat vytvoření objednávky při překročení kreditu (Ixleza.Client.Eshop)"), Category("Zabezpečení")>
        Public Property CreditExceedLockOrdersOnEshop As Boolean
            Get
                Return GetValueBoolean(24911012, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(24911012, value)
            End Set
        End Property

        ''' <summary>
        ''' The value is a number of days added internally to due dates when overdue credit is
        ''' calculated. It falls back to 0 when nothing is stored, which means no extension.
        ''' </summary>
        <DisplayName("Posun splatnosti pro kredit zákazníka (dny)"), System.ComponentModel.Description("Interní prodloužení splatnosti dokladů zákazníka pro výpočet kreditu po splatnosti"), Category("Zabezpečení")>
        Public Property CreditToleranceDays As Integer
            Get
                Return GetValueInteger(24911019, 0)
            End Get
            Set(value As Integer)
                SetValueInteger(24911019, value)
            End Set
        End Property

        <DisplayName("Uložit úhradu při platbě kartou"), System.ComponentModel.Description("Save payments to invoice/paragon after payment via credit card (in other case after bank document is received)"), Category("Platby kartou")>
        Public Property SavePaymentViaCard As Boolean
            Get
                Return GetValueBoolean(24911880, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(24911880, value)
            End Set
        End Property

        ''' <summary>
        ''' Shown through the enum description converter, and backed by an integer under key 2200351
        ''' that falls back to 1.
        ''' </summary>
        <DisplayName("Překročení kreditu"), System.ComponentModel.Description("Chování fakturace při překročení kreditu odběratele"), Category("Automatizace")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AutoFinisherCreditOverloadBehavior As CreditOverloadBehavior
            Get
                ' The stored integer is converted implicitly to the enum, so any integer read from
                ' storage is accepted even if no enum member has that value.
                Dim value As CreditOverloadBehavior = GetValueInteger(2200351, 1)
                ' _DefaultSystemOption is never handed to callers. It is resolved here to
                ' ExcludeFromFinisher, so reading back a stored default-option value yields
                ' ExcludeFromFinisher.
                If value = CreditOverloadBehavior._DefaultSystemOption Then
                    Return CreditOverloadBehavior.ExcludeFromFinisher
                End If
                Return value
            End Get
            Set(value As CreditOverloadBehavior)
                SetValueInteger(2200351, value)
            End Set
        End Property


        <DisplayName("Překročení hotovostního limitu (paragon)"), System.ComponentModel.Description("Chování fakturace při pekročení limitu pro hotovostní platby za paragony"), Category("Automatizace")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AutoFinisherCashDocOverloadBehavior As CashPaymentLimitOverloadBehavior
            Get
                ' Same pattern as the credit setting, on key 2200352: a stored
                ' _DefaultSystemOption comes back as ExcludeFromFinisher, and any other integer is
                ' returned as the enum.
                Dim value As CashPaymentLimitOverloadBehavior = GetValueInteger(2200352, 1)
                If value = CashPaymentLimitOverloadBehavior._DefaultSystemOption Then Return CashPaymentLimitOverloadBehavior.ExcludeFromFinisher
                Return value
            End Get
            Set(value As CashPaymentLimitOverloadBehavior)
                SetValueInteger(2200352, value)
            End Set
        End Property

        <DisplayName("Překročení hotovostního limitu (faktura)"), System.ComponentModel.Description("Chování fakturace při pekročení limitu pro hotovostní platby za faktury"), Category("Automatizace")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AutoFinisherCashInvoiceOverloadBehavior As CashPaymentLimitOverloadBehavior
            Get
                ' Invoice counterpart of the previous property, on key 2200353, with the same
                ' resolution of _DefaultSystemOption to ExcludeFromFinisher.
                Dim value As CashPaymentLimitOverloadBehavior = GetValueInteger(2200353, 1)
                If value = CashPaymentLimitOverloadBehavior._DefaultSystemOption Then Return CashPaymentLimitOverloadBehavior.ExcludeFromFinisher
                Return value
            End Get
            Set(value As CashPaymentLimitOverloadBehavior)
                SetValueInteger(2200353, value)
            End Set
        End Property

        <DisplayName("Zpracování záporných položek"), System.ComponentModel.Description("Způsob zpracování záporných (mínusových) položek výdejek/dodacích listů"), Category("Automatizace")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AutoFinisherCorrectionItemsBehavior As CorrectionItemsBehavior
            Get
                ' Unlike the three behaviors above, the default option here resolves to
                ' ImportToDocument rather than an exclusion.
                Dim value As CorrectionItemsBehavior = GetValueInteger(2200355, 1)
                If value = CorrectionItemsBehavior._DefaultSystemOption Then
                    Return CorrectionItemsBehavior.ImportToDocument
                Else
                    Return value
                End If
            End Get
            Set(value As CorrectionItemsBehavior)
                SetValueInteger(2200355, value)
            End Set
        End Property

        <DisplayName("Povolit dodací list"), System.ComponentModel.Description("Povolit vystavení dodacího listu u zákazníka, který má nastaven způsob platby na hotovost"), Category("Automatizace")>
        Public Property AutoFinisherAllowIssueOnCashPayment As Boolean
            Get
                Return GetValueBoolean(2200354, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2200354, value)
            End Set
        End Property


        <DisplayName("Přidávat položky objednávky do zálohové faktury"), System.ComponentModel.Description("Přidávat položky objednávky do zálohové faktury při vytváření z objednávky."), Category("Zálohové faktury")>
        Public Property AddOrderItemsIntoProformaInvoice As Boolean
            Get
                Return GetValueBoolean(2491121, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491121, value)
            End Set
        End Property


        <DisplayName("Slučovat položky v zálohové faktuře dle DPH"), System.ComponentModel.Description("Slučovat položky v zálohové faktuře dle DPH při vytváření z objednávky."), Category("Zálohové faktury")>
        Public Property GroupOrderItemsIntoProformaInvoiceByVATRate As Boolean
            Get
                Return GetValueBoolean(2491122, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(2491122, value)
            End Set
        End Property

        ''' <summary>
        ''' The value is a day count, falling back to 25 when key 6 is empty. For example, a
        ''' document due on the 1st with the fallback of 25 is not counted as overdue until after
        ''' the 26th.
        ''' </summary>
        <DisplayName("Tolerance pohledávek (čas)"), System.ComponentModel.Description("Počet dní od data splatnosti dokladu zákanzíka, kdy pohledávky zákazníka nejsou počítány do pohledávek po splatnosti"), Category("Pohledávky")>
        Public Property DebtsToleranceDate As Integer
            Get
                Return GetValueInteger(6, 25)
            End Get
            Set(value As Integer)
                SetValueInteger(6, value)
            End Set
        End Property

        <DisplayName("Tolerance pohledávek (hodnota)"), System.ComponentModel.Description("Tolerance v částce úhrady dokladu, kdy je doklad považován za uhrazený"), Category("Pohledávky")>
        Public Property DebtsToleranceValue As Double
            Get
                Return GetValueDouble(133301, 0)
            End Get
            Set(value As Double)
                SetValueDouble(133301, value)
            End Set
        End Property

        ''' <summary>
        ''' Nothing passed as a Date is Date.MinValue (1 January 0001), the fallback for an unset
        ''' key. Read as a start date, that value excludes no documents.
        ''' </summary>
        <DisplayName("Počáteční datum zpracování pohledávek"), System.ComponentModel.Description("Počáteční datum pro vytváření balíků pohledávek (doklady vystavené před tímto datem nebudou v pohledávkách zohledňovány)"), Category("Pohledávky")>
        Public Property DebtPackagesStartDate As Date
            Get
                Return GetValueDate(133302, Nothing)
            End Get
            Set(value As Date)
                SetValueDate(133302, value)
            End Set
        End Property

        <DisplayName("Počáteční datum zobrazení pohledávek"), System.ComponentModel.Description("Počáteční datum pro zobrazení pohledávek (doklady vystavené před tímto datem nebudou v pohledávkách zobrazovány)"), Category("Pohledávky")>
        Public Property DebtsStartDate As Date
            Get
                Return GetValueDate(133303, Nothing)
            End Get
            Set(value As Date)
                SetValueDate(133303, value)
            End Set
        End Property


        ''' <summary>
        ''' The optional IDMena parameter makes this an indexed property. Without an argument it
        ''' reads the global style under key 12; with a currency it tries that currency's row first.
        ''' The setter always writes the global key 12, whatever IDMena is.
        ''' </summary>
        <DisplayName("Zaokrouhlení (přesnost)"), Category("Zaokrouhlení")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property RoundStyle(Optional IDMena As NSCore.Culture.Currencies = -1) As RoundStyle
            Get
                ' -1 is the parameter default and means "no currency given", so the per-currency
                ' table lookup is skipped.
                If IDMena = -1 Then
                    ' The integer from key 12 is narrowed to Short and then converted to the enum
                    ' on return. No fallback argument is passed here, unlike RoundType's key 13.
                    Dim style As Short = GetValueInteger(12)
                    Return style
                Else
                    Try
                        Using comm As New SQLCommand
                            ' The inner isnull covers a null ID_Hodnota column, and the outer
                            ' Isnull covers a currency with no row, since the scalar subquery then
                            ' yields NULL. Either way the query returns -1. IDMena is concatenated
                            ' into the SQL text as its numeric value.
                            comm.CommandText = "SELECT Isnull((SELECT		isnull(GLOBAL_Meny_Zaokrouhleni.ID_Hodnota,-1) as Hodnota FROM			GLOBAL_Meny_Zaokrouhleni  WHERE		ID_Mena=" & IDMena & "),-1) DTBL "
                            Dim result = comm.ScalarInt32(-1)
                            ' Only a result equal to RoundStyle._NA falls back to the global key
                            ' 12. Any other value, including the -1 produced for a missing row, is
                            ' returned directly as the style unless it equals _NA. RoundType below
                            ' uses a "< 1" test instead.
                            If result = RoundStyle._NA Then
                                Dim style As Short = GetValueInteger(12)
                                Return style
                            Else
                                Return result
                            End If
                        End Using
                    Catch ex As Exception
                        ' Any failure of the lookup is logged and answered with
                        ' RoundStyle.Nezaokrouhlovat instead of the global setting, so a database
                        ' error changes the style callers receive.
                        Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                        Return RoundStyle.Nezaokrouhlovat
                    End Try

                End If
            End Get
            Set(value As RoundStyle)
                SetValueInteger(12, value)
            End Set
        End Property

        ''' <summary>
        ''' Edited through a dedicated editor and converter. Per-currency rounding read by
        ''' RoundStyle and RoundType comes from GLOBAL_Meny_Zaokrouhleni, not from this string.
        ''' </summary>
        <DisplayName("Zaokrouhlení (ostatní měny)"), Category("Zaokrouhlení")>
        <System.ComponentModel.Description("Nastavení zaokrouhlování částek pro ostatní měny")>
        <CustomConverter(CustomConverters.RoundingOtherCurrenciesConverter)>
        <CustomEditor(CustomEditors.RoundingOtherCurrenciesEditor)>
        Public Property RoundingOtherCurrencies As String

        ''' <summary>
        ''' Indexed the same way as RoundStyle, but the global key is 13 with a fallback of 3. The
        ''' setter likewise ignores IDmena and writes only key 13.
        ''' </summary>
        <DisplayName("Zaokrouhlení (směr)"), Category("Zaokrouhlení")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property RoundType(Optional IDmena As Integer = -1) As RoundType
            Get
                ' Without a currency, the value from key 13 is narrowed to Short and converted to
                ' the enum.
                If IDmena = -1 Then
                    Dim type As Short = GetValueInteger(13, 3)
                    Return type
                Else
                    Try
                        Using comm As New SQLCommand
                            ' Same null handling as the RoundStyle query, reading ID_Zpusob
                            ' instead. A missing row or a null column both yield -1.
                            comm.CommandText = "SELECT isnull((SELECT		isnull(GLOBAL_Meny_Zaokrouhleni.ID_Zpusob,-1) as Zpusob FROM			GLOBAL_Meny_Zaokrouhleni  WHERE		ID_Mena=" & IDmena & "),-1) DTBL "
                            Dim result = comm.ScalarInt32(-1)

                            ' Any value below 1 falls back to the global key. For example, a
                            ' currency with no row gives -1, which is less than 1, so the value
                            ' under key 13 (or 3 if unset) is returned. A row holding 2 returns 2
                            ' unchanged.
                            If result < 1 Then

                                Dim type As Short = GetValueInteger(13, 3)
                                Return type
                            Else
                                Return result
                            End If
                        End Using
                    Catch ex As Exception
                        Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                        ' A failed lookup is logged and answered with RoundType.Math rather than
                        ' the global key 13.
                        Return RoundType.Math
                    End Try

                End If
            End Get
            Set(value As RoundType)
                SetValueInteger(13, value)
            End Set
        End Property


        <DisplayName("Používat automatické položky"), Category("Automatické položky"), System.ComponentModel.Description("Automatické přidávání položek dle nastavených pravidel do nových dokladů")>
        Public Property AutomatedItemsEnabled As Boolean
            Get
                ' Called without a fallback argument, unlike most getters here, so the result for
                ' an unset key 50 depends on the one-argument overload. The same applies to key 51
                ' below.
                Return GetValueBoolean(50)
            End Get
            Set(value As Boolean)
                SetValueBoolean(50, value)
            End Set
        End Property

        <DisplayName("Použít celkovou částku dokladu bez DPH"), Category("Automatické položky"),
         System.ComponentModel.Description(
            "Použít celkovou částku dokladu bez DPH (v opačném případě se použije celková částka včetně DPH)")>
        Public Property AutomatedItemsUseNettoValue As Boolean
            Get
                Return GetValueBoolean(51)
            End Get
            Set(value As Boolean)
                SetValueBoolean(51, value)
            End Set
        End Property

        ''' <summary>
        ''' Like RoundingOtherCurrencies, this is an auto-implemented string initialized in the
        ''' constructor and edited only through its custom editor and converter. The empty Category
        ''' string puts it outside the named groups.
        ''' </summary>
        <DisplayName("Profily SCONTO"), System.ComponentModel.Description("Nastavení profilů pro Sconto"), Category("")>
        <CustomConverter(CustomConverters.SCONTOProfilesConverter)>
        <CustomEditor(CustomEditors.SCONTOProfilesEditor)>
        Public Property SCONTOProfiles As String

        ''' <summary>
        ''' The setter stores the value as given and does not enforce the 0.00 to 100.00 range from
        ''' the description, so callers writing it directly must keep it inside that range.
        ''' </summary>
        <DisplayName("Tolerance v úhradě dokladu (%)"), Category("Úhrady"), System.ComponentModel.Description("Procento z částky dokladu při kterém lze při rozdílu úhrady považovat doklad za uhrazený (hodnota může být v rozsahu 0.00 to 100.00)")>
        Public Property PaymentTolerancePercent As Double
            Get
                Return GetValueDouble(71, 0)
            End Get
            Set(value As Double)
                SetValueDouble(71, value)
            End Set
        End Property

        <DisplayName("Výchozí platba dokladu (hotovost)"), System.ComponentModel.Description("Pokud při vystavení dokladu není žádná platná kombinace dopravy a platby, použije se tato přednastavená (pro zákazníky s platbou v hotovosti)"), Category("Doprava a platba")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property DefaultPaymentMethodCashOnly As PaymentMethods
            Get
                ' The stored integer falls back to 1 and converts implicitly to PaymentMethods.
                ' The wire-transfer counterpart below falls back to 2, so the two defaults differ
                ' when nothing is stored.
                Return GetValueInteger(7001001, 1)
            End Get
            Set(value As PaymentMethods)
                SetValueInteger(7001001, value)
            End Set
        End Property


        <DisplayName("Výchozí platba dokladu (převodní příkaz)"), System.ComponentModel.Description("Pokud při vystavení dokladu není žádná platná kombinace dopravy a platby, použije se tato přednastavená (pro zákazníky s platbou převodnem)"), Category("Doprava a platba")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property DefaultPaymentMethodWireTransfer As PaymentMethods
            Get
                Return GetValueInteger(7001002, 2)
            End Get
            Set(value As PaymentMethods)
                SetValueInteger(7001002, value)
            End Set
        End Property

        ''' <summary>
        ''' Maps CreditOverloadBehavior values to translated display strings and back. A value shown
        ''' as "(default options)" comes back as ExcludeFromFinisher, which matches how the
        ''' AutoFinisherCreditOverloadBehavior getter resolves _DefaultSystemOption.
        ''' </summary>
        Friend Class AutoFinisherCreditOverloadBehaviorConverter
            Inherits TypeConverter

            ''' <summary>
            ''' Reports Integer as a supported target. Every other target type is decided by the
            ''' base TypeConverter.
            ''' </summary>
            Public Overloads Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
                If destinationType Is GetType(Integer) Then
                    Return True
                Else
                    Return MyBase.CanConvertTo(context, destinationType)
                End If
            End Function
            ''' <summary>
            ''' Returning False tells a property grid that values outside any standard-values list
            ''' may also be entered.
            ''' </summary>
            Public Overloads Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
                Return False
            End Function
            ''' <summary>
            ''' The culture and destinationType arguments are not consulted. The label always comes
            ''' from Translator.TranslateObject, so it follows the translator's current language
            ''' rather than the culture passed in.
            ''' </summary>
            Public Overloads Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo,
                                                          value As Object, destinationType As Type) As Object
                Try
                    ' The Object is converted implicitly to the enum, which is where an
                    ' incompatible value fails and drops into the Catch block.
                    Dim behavior As CreditOverloadBehavior = value
                    Select Case behavior
                        Case CreditOverloadBehavior.ContinueWithoutChange
                            Return Translator.TranslateObject("Pokračovat beze změny")
                        Case CreditOverloadBehavior.CreateCashInvoice
                            Return Translator.TranslateObject("Vytvořit fakturu za hotové")
                        Case CreditOverloadBehavior.ExcludeFromFinisher
                            Return Translator.TranslateObject("Vynechat z fakturace")
                        Case CreditOverloadBehavior._DefaultSystemOption
                            Return Translator.TranslateObject("(default options)")
                        ' An integer with no matching member returns the literal "(not set)",
                        ' which is not passed through the translator.
                        Case Else
                            Return "(not set)"
                    End Select
                Catch ex As Exception
                    ' Any failure in the conversion or lookup is rethrown as an
                    ' InvalidCastException whose message is the value converted with CStr.
                    Throw New InvalidCastException(CStr(value))
                End Try
            End Function
            ''' <summary>
            ''' Returning False keeps the property grid from offering child properties under this
            ''' value.
            ''' </summary>
            Public Overloads Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
                Return False
            End Function
            ''' <summary>
            ''' Matches by comparing the incoming string with the same translated labels ConvertTo
            ''' produces, so both methods must be changed together. A label translated differently
            ''' between display and entry would not match.
            ''' </summary>
            Public Overloads Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
                Dim selection = CStr(value)
                If selection = Translator.TranslateObject("Pokračovat beze změny") Then
                    Return CreditOverloadBehavior.ContinueWithoutChange
                ElseIf selection = Translator.TranslateObject("Vytvořit fakturu za hotové") Then
                    Return CreditOverloadBehavior.CreateCashInvoice
                ElseIf selection = Translator.TranslateObject("Vynechat z fakturace") Then
                    Return CreditOverloadBehavior.ExcludeFromFinisher
                End If
                ' Any text that matches none of the three labels, including "(default options)",
                ' "(not set)" or an empty string, becomes ExcludeFromFinisher instead of raising
                ' an error.
                Return CreditOverloadBehavior.ExcludeFromFinisher
            End Function
        End Class
    End Class

End Namespace
