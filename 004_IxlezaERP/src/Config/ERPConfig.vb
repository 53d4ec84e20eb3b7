' Declares typed configuration sections, each a class that derives from Configuration(Of itself)
' and stores no fields of its own. Every stored property maps to one numeric key: the getter reads
' through the base's typed GetValue calls, and the setter writes through the matching SetValue
' call with that same key. Enums are persisted as integers through CInt and read back with CType,
' and lists and per-language strings have their own accessors. System.ComponentModel attributes,
' together with the CustomEditor and CustomConverter attributes, decide how each property is
' labelled, grouped and edited in a property grid. ConfigurableByBranch marks the sections and
' settings that may vary per branch. Read-only properties either format the current clock for
' preview or hand out another section through Configuration(Of T).Inherit(Me), which is how All,
' Print and Action nest other sections.
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.Logistics
Imports Ixleza.ElvaLia.Documents
Imports Ixleza.ElvaLia.External.Google
Imports Ixleza.ElvaLia.DirectoryServices

Namespace Config

#Region " GLOBAL "

    Namespace [Global]

#Region " Licence "

        Namespace Licence

            ''' <summary>
            ''' Declares no settings of its own, so everything it exposes comes from
            ''' Configuration(Of LicenceOwner); any property added here needs its own key, because
            ''' two properties of one class using the same key would read and write the same stored
            ''' value.
            ''' </summary>
            Public Class LicenceOwner
                Inherits Configuration(Of LicenceOwner)

            End Class

        End Namespace

#End Region

#Region " Localization "

        Namespace Localization

            ''' <summary>
            ''' Holds regional settings that are stored under keys, plus six read-only previews that
            ''' have no key, read the clock on every access and persist nothing.
            ''' </summary>
            Public Class CountryOptions
                Inherits Configuration(Of CountryOptions)

                ''' <summary>
                ''' The editor and converter pair lets the grid edit the integer list as a
                ''' multi-select of countries, while storage stays a plain List(Of Integer) under
                ''' one key.
                ''' </summary>
                <CustomEditor(CustomEditors.CountryMultiSelectorEditor)>
                <CustomConverter(CustomConverters.CountryMultiSelectorConverter)>
                <System.ComponentModel.DisplayName("Povolené státy")>
                <System.ComponentModel.Category("Regionální nastavení")>
                <System.ComponentModel.Description("Státy, které se zobrazí například při registraci v eshopu")>
                Public Property SupportedCountries As List(Of Integer)
                    Get
                        ' Unlike the scalar getters in this document, no fallback argument is
                        ' passed here, so what an unset key yields depends on GetValueIntegerList
                        ' alone.
                        Return Me.GetValueIntegerList(6009091001)
                    End Get
                    Set(ByVal value As List(Of Integer))
                        ' To record a change, assign the whole list; the setter passes it to
                        ' SetValueIntegerList under the same key the getter reads.
                        Me.SetValueIntegerList(6009091001, value)
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Split payment aktivní")>
                <System.ComponentModel.Category("Regionální nastavení")>
                <System.ComponentModel.Description("Split payment aktivní")>
                Public Property SplitPaymentActive As Boolean
                    Get
                        ' False is the fallback, so split payment stays off until someone
                        ' explicitly stores True.
                        Return Me.GetValueBoolean(6009090011, False)
                    End Get
                    Set(ByVal value As Boolean)
                        Me.SetValueBoolean(6009090011, value)
                    End Set
                End Property

                ''' <summary>
                ''' Only the threshold is stored here, and it is an Integer, so it can hold only
                ''' whole amounts; this property does not compare it against any document amount.
                ''' </summary>
                <System.ComponentModel.DisplayName("Split payment od částky")>
                <System.ComponentModel.Category("Regionální nastavení")>
                <System.ComponentModel.Description("Split payment bude aktivní pouze pro doklady přesahující nastavenou částku")>
                Public Property SplitPaymentPriceCond As Integer
                    Get
                        ' Reads 0 when nothing is stored.
                        Return Me.GetValueInteger(6009090012, 0)
                    End Get
                    Set(ByVal value As Integer)
                        Me.SetValueInteger(6009090012, value)
                    End Set
                End Property

                ''' <summary>
                ''' EnumDescConverter lets the grid show the enum members by their description text
                ''' rather than their raw integer.
                ''' </summary>
                <CustomConverter(CustomConverters.EnumDescConverter)>
                <System.ComponentModel.DisplayName("Regionální nastavení dokladů")>
                <System.ComponentModel.Category("Regionální nastavení")>
                <System.ComponentModel.Description("Nastaví chování systému platné pro daný region (zakrouhlení cen, způsoby výpočtu DPH)")>
                Public Property DocumentsCountryModel As CountryModels
                    Get
                        ' The value is persisted as an integer and cast back with CType, which
                        ' does not check membership; a stored integer that matches no
                        ' CountryModels member comes back as an undefined enum value instead of
                        ' failing. When the key is unset, the result is the member whose value is
                        ' 0.
                        Return CType(Me.GetValueInteger(6009090015, 0), CountryModels)
                    End Get
                    Set(ByVal value As CountryModels)
                        ' CInt writes the enum's underlying number, so renumbering CountryModels
                        ' members would change the meaning of values that are already stored.
                        Me.SetValueInteger(6009090015, CInt(value))
                    End Set
                End Property

                ''' <summary>
                ''' The language editor and converter pair lets the grid pick from the Languages
                ''' enum, while storage stays an integer under one key.
                ''' </summary>
                <CustomEditor(CustomEditors.LanguagePropertyEditor)>
                <CustomConverter(CustomConverters.LanguagePropertyConverter)>
                <System.ComponentModel.DisplayName("Výchozí jazyk systému")>
                <System.ComponentModel.Category("Regionální nastavení")>
                <System.ComponentModel.Description("")>
                Public Property DefaultLanguage As Languages
                    Get
                        ' Same integer round trip as DocumentsCountryModel: an unset key gives the
                        ' Languages member whose value is 0, and an unknown stored number is cast
                        ' without any check.
                        Return CType(Me.GetValueInteger(6009090120, 0), Languages)
                    End Get
                    Set(ByVal value As Languages)
                        Me.SetValueInteger(6009090120, CInt(value))
                    End Set
                End Property

                ''' <summary>
                ''' This is a .NET custom date format string used for accounting exchange. It is
                ''' kept apart from the EDI and transport formats, so each exchange can use a
                ''' different pattern.
                ''' </summary>
                <System.ComponentModel.DisplayName("Datum pro účetní export a import")>
                <System.ComponentModel.Category("Formát data a času")>
                <System.ComponentModel.Description("")>
                Public Property AccountingDateFormat As String
                    Get
                        ' The fallback "dd.MM.yyyy" gives a two-digit day, a two-digit month and a
                        ' four-digit year, separated by dots and padded with leading zeros.
                        Return Me.GetValueString(199000560, "dd.MM.yyyy")
                    End Get
                    Set(ByVal value As String)
                        ' Any text is stored unchecked; a malformed pattern only shows up when it
                        ' is later used to format or parse a date.
                        Me.SetValueString(199000560, value)
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Datum pro EDI export a import")>
                <System.ComponentModel.Category("Formát data a času")>
                <System.ComponentModel.Description("")>
                Public Property EDIDateFormat As String
                    Get
                        ' Separate key from the accounting format, but the same fallback, so both
                        ' read identically until one of them is changed.
                        Return Me.GetValueString(199000568, "dd.MM.yyyy")
                    End Get
                    Set(ByVal value As String)
                        Me.SetValueString(199000568, value)
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Datum pro seznamy dopravců")>
                <System.ComponentModel.Category("Formát data a času")>
                <System.ComponentModel.Description("")>
                Public Property TransportationDateFormat As String
                    Get
                        ' Third independent date format key, again falling back to "dd.MM.yyyy"
                        ' when unset.
                        Return Me.GetValueString(199000569, "dd.MM.yyyy")
                    End Get
                    Set(ByVal value As String)
                        Me.SetValueString(199000569, value)
                    End Set
                End Property

                ''' <summary>
                ''' This preview and the five below it have no setter and no key, so the grid shows
                ''' them as read-only and they always reflect the pattern of the currently active
                ''' language.
                ''' </summary>
                <System.ComponentModel.DisplayName("Datum - dlouhý")>
                <System.ComponentModel.Category("Formát data a času (aktivní jazyk)")>
                <System.ComponentModel.Description("")>
                Public ReadOnly Property CurrentLongDatePreview As String
                    Get
                        ' The type is fully qualified because Imports Ixleza.ElvaLia.Culture
                        ' brings a DateTime into scope that would otherwise be ambiguous with the
                        ' system DateTime. Date.Now is local time, re-evaluated on each read, so
                        ' refreshing the grid updates the shown value.
                        Return Date.Now.ToString(Ixleza.ElvaLia.Culture.DateTime.LongDate)
                    End Get
                End Property

                <System.ComponentModel.DisplayName("Čas - dlouhý")>
                <System.ComponentModel.Category("Formát data a času (aktivní jazyk)")>
                <System.ComponentModel.Description("")>
                Public ReadOnly Property CurrentLongTimePreview As String
                    Get
                        ' Formats the current local time with the long time pattern held by the
                        ' culture DateTime type.
                        Return Date.Now.ToString(Ixleza.ElvaLia.Culture.DateTime.LongTime)
                    End Get
                End Property

                <System.ComponentModel.DisplayName("Datum a čas - dlouhý")>
                <System.ComponentModel.Category("Formát data a času (aktivní jazyk)")>
                <System.ComponentModel.Description("")>
                Public ReadOnly Property CurrentLongDateTimePreview As String
                    Get
                        ' Combines date and time using the long combined pattern from the same
                        ' culture type.
                        Return Date.Now.ToString(Ixleza.ElvaLia.Culture.DateTime.LongDateTime)
                    End Get
                End Property

                <System.ComponentModel.DisplayName("Datum - krátký")>
                <System.ComponentModel.Category("Formát data a času (aktivní jazyk)")>
                <System.ComponentModel.Description("")>
                Public ReadOnly Property CurrentShortDatePreview As String
                    Get
                        ' Short date pattern of the active language, computed on each read.
                        Return Date.Now.ToString(Ixleza.ElvaLia.Culture.DateTime.ShortDate)
                    End Get
                End Property

                <System.ComponentModel.DisplayName("Čas - krátký")>
                <System.ComponentModel.Category("Formát data a času (aktivní jazyk)")>
                <System.ComponentModel.Description("")>
                Public ReadOnly Property CurrentShortTimePreview As String
                    Get
                        ' Short time pattern, computed on each read, so the seconds, if the
                        ' pattern has them, move between refreshes.
                        Return Date.Now.ToString(Ixleza.ElvaLia.Culture.DateTime.ShortTime)
                    End Get
                End Property

                <System.ComponentModel.DisplayName("Datum a čas - krátký")>
                <System.ComponentModel.Category("Formát data a času (aktivní jazyk)")>
                <System.ComponentModel.Description("")>
                Public ReadOnly Property CurrentShortDateTimePreview As String
                    Get
                        ' Short combined date and time pattern, computed on each read.
                        Return Date.Now.ToString(Ixleza.ElvaLia.Culture.DateTime.ShortDateTime)
                    End Get
                End Property

            End Class

            ''' <summary>
            ''' Carries no DisplayName or Category attributes, so a property grid lists these two
            ''' properties under their code names in its default category.
            ''' </summary>
            Public Class Translation
                Inherits Configuration(Of Translation)

                Public Property MicrosoftBINGClientID As String
                    Get
                        ' When nothing is stored, the getter returns the literal text given in the
                        ' call rather than an empty string, so a caller cannot use an empty check
                        ' to tell whether a value was ever saved.
                        Return Me.GetValueString(6009090031, "YOUR_BING_CLIENT_ID")
                    End Get
                    Set(ByVal value As String)
                        Me.SetValueString(6009090031, value)
                    End Set
                End Property

                Public Property MicrosoftBINGClientSecret As String
                    Get
                        ' Same fallback rule as the client ID: an unset key yields the fixed
                        ' literal text, not an empty string.
                        Return Me.GetValueString(6009090032, "YOUR_BING_CLIENT_SECRET")
                    End Get
                    Set(ByVal value As String)
                        Me.SetValueString(6009090032, value)
                    End Set
                End Property

            End Class

            ''' <summary>
            ''' Decimal-place settings used for rounding: a general currency digit count, which has
            ''' a floor, and a separate VAT digit count, which has none.
            ''' </summary>
            Public Class Rounding
                Inherits Configuration(Of Rounding)

                <System.ComponentModel.Browsable(True)>
                <System.ComponentModel.DisplayName("Desetinné místa (obecně)")>
                <System.ComponentModel.Category("")>
                <System.ComponentModel.Description("")>
                Public Property CurrencyDigits As Integer
                    Get
                        ' The getter clamps the stored value rather than trusting it.
                        Dim result As Integer
                        Dim digits As Integer = Me.GetValueInteger(1990100193, 2)
                        ' Worked example: a stored 3 returns 3, while a stored 0 or -1 returns 2,
                        ' as does an unset key through the fallback of 2. The getter therefore
                        ' never returns less than 1.
                        If digits > 0 Then
                            result = digits
                        Else
                            result = 2
                        End If
                        Return result
                    End Get
                    Set(ByVal value As Integer)
                        ' The raw value is stored unclamped, so writing 0 and reading it back
                        ' gives 2, not 0.
                        Me.SetValueInteger(1990100193, value)
                    End Set
                End Property

                ''' <summary>
                ''' Overloads the property by a currency parameter, which Visual Basic allows, but
                ''' the currency argument is not used: every currency gets the general
                ''' CurrencyDigits value.
                ''' </summary>
                Public Property CurrencyDigits(ByVal Currency As Ixleza.ElvaLia.Culture.Currencies) As Integer
                    Get
                        Return Me.CurrencyDigits
                    End Get
                    Set(ByVal value As Integer)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <System.ComponentModel.DisplayName("Desetinné místa (DPH)")>
                <System.ComponentModel.Category("")>
                <System.ComponentModel.Description("")>
                Public Property RoundingDigitsVAT As Integer
                    Get
                        ' Unlike CurrencyDigits, this value is not clamped, so a stored 0 or
                        ' negative number is returned exactly as stored; 2 is returned only when
                        ' the key is unset.
                        Return Me.GetValueInteger(199020001, 2)
                    End Get
                    Set(ByVal value As Integer)
                        Me.SetValueInteger(199020001, value)
                    End Set
                End Property

            End Class

        End Namespace

#End Region

#Region " Routes "

        Namespace Logistics

            ''' <summary>
            ''' Default parameters for route planning: calculation mode and data source, waypoint
            ''' addressing, licence credentials, an option for the mobile app, and route calculation
            ''' defaults.
            ''' </summary>
            Public Class RoutePlanner
                Inherits Configuration(Of RoutePlanner)

                <System.ComponentModel.DisplayName("Výchozí režim výpočtu času")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("Nastavení režimu pro výpočet času trasy")>
                <CustomConverter(CustomConverters.EnumDescConverter)>
                Public Property CalcTimeMode As CalcTimeType
                    Get
                        ' Falls back to -1 rather than 0, cast with CType without a membership
                        ' check, so an unset key yields whatever CalcTimeType value -1 is. Code
                        ' reading this property should handle that value as well as the named
                        ' members.
                        Return CType(Me.GetValueInteger(61190900011, -1), CalcTimeType)
                    End Get
                    Set(ByVal value As CalcTimeType)
                        Me.SetValueInteger(61190900011, CInt(value))
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Zdroj dat")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("Nastavení typu výpočtu")>
                <CustomConverter(CustomConverters.EnumDescConverter)>
                Public Property LogisticAlgorithmSource As AlgorithmSource
                    Get
                        ' Falls back to 0, so an unset key gives the AlgorithmSource member whose
                        ' value is 0.
                        Return CType(Me.GetValueInteger(61190900023, 0), AlgorithmSource)
                    End Get
                    Set(ByVal value As AlgorithmSource)
                        Me.SetValueInteger(61190900023, CInt(value))
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Výchozí parametr pro určení adresy bodu")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("Nastavení výchozího parametru pro určení adresy bodu")>
                <CustomConverter(CustomConverters.EnumDescConverter)>
                Public Property WaypointDefaultParameter As Ixleza.ElvaLia.Logistics.WaypointDefaultParameterType
                    Get
                        ' Also falls back to -1, the same as CalcTimeMode, so both behave alike
                        ' when unset.
                        Return CType(Me.GetValueInteger(61190900005, -1), Ixleza.ElvaLia.Logistics.WaypointDefaultParameterType)
                    End Get
                    Set(ByVal value As Ixleza.ElvaLia.Logistics.WaypointDefaultParameterType)
                        Me.SetValueInteger(61190900005, CInt(value))
                    End Set
                End Property

                <System.ComponentModel.DisplayName("ID licence")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("ID licence")>
                Public Property LicenseID As Integer
                    Get
                        ' Uses a different key from Mobile.LicenseID and falls back to 0 where
                        ' that one falls back to -1, so the two licence IDs are stored and
                        ' defaulted independently.
                        Return Me.GetValueInteger(330000011, 0)
                    End Get
                    Set(ByVal value As Integer)
                        Me.SetValueInteger(330000011, value)
                    End Set
                End Property

                ''' <summary>
                ''' PasswordPropertyText makes the property grid mask the value as it is typed and
                ''' displayed; the value itself is stored through the same plain GetValueString and
                ''' SetValueString calls as any other string.
                ''' </summary>
                <System.ComponentModel.DisplayName("Heslo k licenci")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("Heslo k licenci")>
                <System.ComponentModel.PasswordPropertyText(True)>
                Public Property LicensePassword As String
                    Get
                        ' An empty string means no password has been stored.
                        Return Me.GetValueString(330000012, "")
                    End Get
                    Set(ByVal value As String)
                        Me.SetValueString(330000012, value)
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Možnost změnit pořadí zaváženého bodu")>
                <System.ComponentModel.Category("Mobilní aplikace")>
                <System.ComponentModel.Description("Možnost změnit pořadí zaváženého bodu")>
                <CustomConverter(CustomConverters.EnumDescConverter)>
                Public Property PossibilityToMoveRoutePlanTargets As Ixleza.ElvaLia.Logistics.PossibilityToMoveRoutePlanTargets
                    Get
                        ' Falls back to 0, so an unset key gives the
                        ' PossibilityToMoveRoutePlanTargets member whose value is 0.
                        Return CType(Me.GetValueInteger(61190900007, 0), Ixleza.ElvaLia.Logistics.PossibilityToMoveRoutePlanTargets)
                    End Get
                    Set(ByVal value As Ixleza.ElvaLia.Logistics.PossibilityToMoveRoutePlanTargets)
                        Me.SetValueInteger(61190900007, CInt(value))
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Průměrná doba nakládky/vykládky (min)")>
                <System.ComponentModel.Category("Výpočet trasy")>
                <System.ComponentModel.Description("Průměrná doba nakládky/vykládky v minutách")>
                Public Property AverageDurationLoadingAndDischarge As Integer
                    Get
                        ' The value is in minutes and falls back to 10. No range is enforced, so 0
                        ' or a negative number is stored and returned as given.
                        Return Me.GetValueInteger(61190900016, 10)
                    End Get
                    Set(ByVal value As Integer)
                        Me.SetValueInteger(61190900016, value)
                    End Set
                End Property

                ''' <summary>
                ''' The departure time is kept as text, not as a date; ValueDateTimeConverter
                ''' governs how the grid presents and edits it.
                ''' </summary>
                <System.ComponentModel.DisplayName("Výchozí čas výjezdu")>
                <System.ComponentModel.Category("Výpočet trasy")>
                <System.ComponentModel.Description("Výchozí čas výjezdu na trasu")>
                <CustomConverter(CustomConverters.ValueDateTimeConverter)>
                Public Property DefaultTimeofDeparture As String
                    Get
                        ' Falls back to "7:00": hour without a leading zero, a colon, then
                        ' two-digit minutes. Any consumer that needs a time value has to parse
                        ' this text itself.
                        Return Me.GetValueString(61190900006, "7:00")
                    End Get
                    Set(ByVal value As String)
                        ' The setter stores any string unchecked, so a value that is not a time is
                        ' only noticed by whoever parses it.
                        Me.SetValueString(61190900006, value)
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Nezahrnovat mýtné")>
                <System.ComponentModel.Category("Výpočet trasy")>
                <System.ComponentModel.Description("Nastavení výchozí hodnoty parametru pro výpočet trasy - mýtné")>
                Public Property TollsAvoid As Boolean
                    Get
                        ' All three avoid flags fall back to False, so unless changed, route
                        ' calculation defaults allow tolls, highways and ferries.
                        Return Me.GetValueBoolean(61190900002, False)
                    End Get
                    Set(ByVal value As Boolean)
                        Me.SetValueBoolean(61190900002, value)
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Nezahrnovat dálnice")>
                <System.ComponentModel.Category("Výpočet trasy")>
                <System.ComponentModel.Description("Nastavení výchozí hodnoty parametru pro výpočet trasy - dálnice")>
                Public Property HighwaysAvoid As Boolean
                    Get
                        ' Separate key from the toll flag, so highways can be avoided
                        ' independently of tolls.
                        Return Me.GetValueBoolean(61190900003, False)
                    End Get
                    Set(ByVal value As Boolean)
                        Me.SetValueBoolean(61190900003, value)
                    End Set
                End Property

                <System.ComponentModel.DisplayName("Nezahrnovat trajekt")>
                <System.ComponentModel.Category("Výpočet trasy")>
                <System.ComponentModel.Description("Nastavení výchozí hodnoty parametru pro výpočet trasy - trajekt")>
                Public Property FerriesAvoid As Boolean
                    Get
                        ' Third independent avoid flag, again False when unset.
                        Return Me.GetValueBoolean(61190900004, False)
                    End Get
                    Set(ByVal value As Boolean)
                        Me.SetValueBoolean(61190900004, value)
                    End Set
                End Property

            End Class

        End Namespace

#End Region

#Region " Prices "

        Namespace Prices

            ''' <summary>
            ''' Stores nothing itself; it only groups two other sections so the grid shows them as
            ''' expandable nodes under one heading.
            ''' </summary>
            Public Class All
                Inherits Configuration(Of All)

                ''' <summary>
                ''' ExpandableClassConverter lets the grid unfold the returned section and edit its
                ''' properties in place.
                ''' </summary>
                <System.ComponentModel.Browsable(True)>
                <System.ComponentModel.DisplayName("Nastavení měny produktů")>
                <System.ComponentModel.Category("")>
                <System.ComponentModel.Description("")>
                <CustomConverter(CustomConverters.ExpandableClassConverter)>
                Public ReadOnly Property Currencies As Ixleza.ERP.Config.[Global].Products.Currencies
                    Get
                        ' The name is fully qualified because Currencies would otherwise resolve
                        ' to the Culture namespace's Currencies type, which Rounding uses. The
                        ' section is produced through Inherit, with this instance passed in, each
                        ' time the property is read.
                        Return Configuration(Of Ixleza.ERP.Config.[Global].Products.Currencies).Inherit(Me)
                    End Get
                End Property

                <System.ComponentModel.Browsable(True)>
                <System.ComponentModel.DisplayName("Nastavení přepočtů cen")>
                <System.ComponentModel.Category("")>
                <System.ComponentModel.Description("")>
                <CustomConverter(CustomConverters.ExpandableClassConverter)>
                Public ReadOnly Property Calculation As Calculations
                    Get
                        ' Calculations is declared just below; it is obtained the same way as
                        ' Currencies, through Inherit with this instance.
                        Return Configuration(Of Calculations).Inherit(Me)
                    End Get
                End Property

            End Class

            ''' <summary>
            ''' Holds the price recalculation behaviours, each an enum nested in DocumentItemBase
            ''' and stored as an integer.
            ''' </summary>
            Public Class Calculations
                Inherits Configuration(Of Calculations)

                <System.ComponentModel.Browsable(True)>
                <System.ComponentModel.DisplayName("Změna maloobchodní ceny")>
                <System.ComponentModel.Category("")>
                <System.ComponentModel.Description("Určuje chování prodejní ceny při změně maloobchodní ceny")>
                <CustomConverter(CustomConverters.EnumDescConverter)>
                Public Property RetailPriceBehavior As DocumentItemBase.RetailPriceBehaviors
                    Get
                        ' This one falls back to 1, not 0, so an unset key yields the
                        ' RetailPriceBehaviors member whose value is 1, unlike the other two
                        ' settings in this class.
                        Return CType(Me.GetValueInteger(2000003, 1), DocumentItemBase.RetailPriceBehaviors)
                    End Get
                    Set(ByVal value As DocumentItemBase.RetailPriceBehaviors)
                        ' Stored through CInt, so reordering or renumbering RetailPriceBehaviors
                        ' would change what saved settings mean.
                        Me.SetValueInteger(2000003, CInt(value))
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <System.ComponentModel.DisplayName("Změna kurzu cizí měny")>
                <System.ComponentModel.Category("")>
                <System.ComponentModel.Description("Určuje chování ceny v základní a cizí měně při změně kurzu ")>
                <CustomConverter(CustomConverters.EnumDescConverter)>
                Public Property ExRateBehavior As DocumentItemBase.ExRateBehaviors
                    Get
                        ' Falls back to 0 when unset; the value is cast with CType without a
                        ' membership check.
                        Return CType(Me.GetValueInteger(2000004, 0), DocumentItemBase.ExRateBehaviors)
                    End Get
                    Set(ByVal value As DocumentItemBase.ExRateBehaviors)
                        Me.SetValueInteger(2000004, CInt(value))
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <System.ComponentModel.DisplayName("Změna sazby DPH")>
                <System.ComponentModel.Category("")>
                <System.ComponentModel.Description("Určuje chování maloobchodní ceny a prodejní ceny při změně sazby DPH")>
                <CustomConverter(CustomConverters.EnumDescConverter)>
                Public Property VatRateBehavior As DocumentItemBase.VatRateBehaviors
                    Get
                        ' Falls back to 0 when unset, cast the same way as the exchange rate
                        ' behaviour.
                        Return CType(Me.GetValueInteger(2000005, 0), DocumentItemBase.VatRateBehaviors)
                    End Get
                    Set(ByVal value As DocumentItemBase.VatRateBehaviors)
                        Me.SetValueInteger(2000005, CInt(value))
                    End Set
                End Property

            End Class

        End Namespace

#End Region

#Region " Printer "

        Namespace Printing

            ''' <summary>
            ''' The class-level ConfigurableByBranch marks the whole section as branch-dependent,
            ''' and the same attribute is repeated on each member.
            ''' </summary>
            <ConfigurableByBranch()>
            Public Class Print
                Inherits Configuration(Of Print)

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <CustomConverter(CustomConverters.EnumDescConverter)>
                <System.ComponentModel.DisplayName("Zobrazování reportů")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("Způsob výběru nabízených tiskopisů")>
                Public Property ReportVisibility As ReportVisibilities
                    Get
                        ' Worked example: an unset key returns 0, which is GlobalAndByBranch in
                        ' the enum below.
                        Return CType(Me.GetValueInteger(10009001, 0), ReportVisibilities)
                    End Get
                    Set(ByVal value As ReportVisibilities)
                        Me.SetValueInteger(10009001, CInt(value))
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Fiskální modul")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("")>
                <CustomConverter(CustomConverters.ExpandableClassConverter)>
                Public ReadOnly Property CashRegister As CashRegister
                    Get
                        ' Exposes the cash register section as an expandable child, obtained
                        ' through Inherit with this instance on each read.
                        Return Configuration(Of CashRegister).Inherit(Me)
                    End Get
                End Property

                ''' <summary>
                ''' The values are explicit because they are persisted as integers under the
                ''' ReportVisibility key, so changing a number would reinterpret settings that are
                ''' already stored. Each member carries a Description attribute that supplies its
                ''' display text.
                ''' </summary>
                Public Enum ReportVisibilities As Integer
                    <System.ComponentModel.Description("Globální + Středisko")>
                    GlobalAndByBranch = 0
                    <System.ComponentModel.Description("Středisko (pokud není potom globální")>
                    ByBranchElseGlobal = 1
                    <System.ComponentModel.Description("Středisko [jako samostatná firma] (pokud není potom globální)")>
                    ByBranchElseGlobalIfSeparated = 2
                End Enum

            End Class

            ''' <summary>
            ''' Three per-branch print switches for the fiscal module, each under its own small key
            ''' and each falling back to True, so printing stays on until it is switched off.
            ''' </summary>
            Public Class CashRegister
                Inherits Configuration(Of CashRegister)

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Tisknout hlavičku odběratele")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("")>
                Public Property FiskalFillCustomerHeader As Boolean
                    Get
                        ' True when unset, so the customer header is printed by default.
                        Return Me.GetValueBoolean(916, True)
                    End Get
                    Set(ByVal value As Boolean)
                        Me.SetValueBoolean(916, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Tisknout dodací list (k daňovému dokladu)")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("")>
                Public Property FiskalPrintDodaciList As Boolean
                    Get
                        ' Key 917 is next to the header key but independent of it; this one also
                        ' falls back to True.
                        Return Me.GetValueBoolean(917, True)
                    End Get
                    Set(ByVal value As Boolean)
                        Me.SetValueBoolean(917, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Tisknout pokladní doklad")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("")>
                Public Property FiskalPrintStandartniPokladniDoklad As Boolean
                    Get
                        ' Key 918, True when unset, like the other two switches.
                        Return Me.GetValueBoolean(918, True)
                    End Get
                    Set(ByVal value As Boolean)
                        Me.SetValueBoolean(918, value)
                    End Set
                End Property

            End Class

        End Namespace

#End Region

#Region "Mobile app"

        Namespace Mobile

            ''' <summary>
            ''' Holds a single licence number for the mobile app.
            ''' </summary>
            Public Class Mobile
                Inherits Configuration(Of Mobile)

                <System.ComponentModel.DisplayName("LicenseID")>
                <System.ComponentModel.Category("Mobile")>
                <System.ComponentModel.Description("")>
                Public Property LicenseID As Integer
                    Get
                        ' Falls back to -1, unlike RoutePlanner's LicenseID, which falls back to
                        ' 0, so callers of the two properties cannot use the same check for an
                        ' unset value.
                        Return Me.GetValueInteger(330000001, -1)
                    End Get
                    Set(ByVal value As Integer)
                        Me.SetValueInteger(330000001, value)
                    End Set
                End Property

            End Class

            ''' <summary>
            ''' Declares no settings of its own; all it exposes comes from Configuration(Of
            ''' MobileLogistic).
            ''' </summary>
            Public Class MobileLogistic
                Inherits Configuration(Of MobileLogistic)

            End Class

        End Namespace

#End Region

#Region "LabelPrinting"

        Namespace LabelPrinter

            ''' <summary>
            ''' Connection settings for a label printing web service, all branch-dependent strings
            ''' that fall back to an empty string.
            ''' </summary>
            <ConfigurableByBranch()>
            Public Class LabelPrinter
                Inherits Configuration(Of LabelPrinter)

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Adresa REST API webové služby")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("Adresa REST API webové služby ve tvaru http://server:port")>
                Public Property ServiceURL As String
                    Get
                        ' An empty result means no service address has been stored for the branch
                        ' being read.
                        Return Me.GetValueString(76670700001, "")
                    End Get
                    Set(ByVal value As String)
                        Me.SetValueString(76670700001, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Klientské ID")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("Přidělená hodnota pro ""Client ID""")>
                Public Property ClientID As String
                    Get
                        ' Empty when unset, like the other three strings in this class.
                        Return Me.GetValueString(76670700002, "")
                    End Get
                    Set(ByVal value As String)
                        Me.SetValueString(76670700002, value)
                    End Set
                End Property

                ''' <summary>
                ''' Displayed without PasswordPropertyText, so the grid shows it as ordinary text.
                ''' </summary>
                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Klientské heslo")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("Přidělená hodnota pro ""Client Secret""")>
                Public Property ClientSecret As String
                    Get
                        ' Stored and read as a plain string under its own key.
                        Return Me.GetValueString(76670700003, "")
                    End Get
                    Set(ByVal value As String)
                        Me.SetValueString(76670700003, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("API Rozsah")>
                <System.ComponentModel.Category("Obecné")>
                <System.ComponentModel.Description("Přidělená hodnota pro ""Scope""")>
                Public Property Scope As String
                    Get
                        ' Empty when unset; the value is passed through unchanged.
                        Return Me.GetValueString(76670700004, "")
                    End Get
                    Set(ByVal value As String)
                        Me.SetValueString(76670700004, value)
                    End Set
                End Property

            End Class

        End Namespace

#End Region

        Namespace Internet

            ''' Nastavení internetových stránek
            <System.ComponentModel.Browsable(True)>
            <ConfigurableByBranch()>
            Public Class Category
                Inherits Configuration(Of Category)

                ''' <summary>
                ''' Every page text here is a SortedList keyed by Languages, so each language holds
                ''' its own string and lookups come back in enum order. The LocalizedString editor
                ''' and converter pair make it editable in the grid.
                ''' </summary>
                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Titulek stránky")>
                <System.ComponentModel.Category("Category")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property Title As SortedList(Of Languages, String)
                    Get
                        ' The getter passes the key as an Integer literal and the setter passes it
                        ' as the Long literal 8110738L; both are the same number, so they address
                        ' the same entry, and the two must be kept equal when a key is changed.
                        Return Me.GetValueLocalizedString(8110738)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        ' Writes the whole per-language map at once, so to change one language,
                        ' read the map, change that entry, and assign the map back.
                        Me.SetValueLocalizedString(8110738L, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Popis stránky")>
                <System.ComponentModel.Category("Category")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property Description As SortedList(Of Languages, String)
                    Get
                        ' Next key in the 8110738 to 8110740 block used by Category; the getter
                        ' and setter literals must match.
                        Return Me.GetValueLocalizedString(8110739)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110739L, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Nadpis stránky")>
                <System.ComponentModel.Category("Category")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property ContentTitle As SortedList(Of Languages, String)
                    Get
                        ' Last key of the Category block, for the page heading as opposed to the
                        ' page title.
                        Return Me.GetValueLocalizedString(8110740)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110740L, value)
                    End Set
                End Property

            End Class

            ''' Nastavení internetových stránek
            <System.ComponentModel.Browsable(True)>
            <ConfigurableByBranch()>
            Public Class Post
                Inherits Configuration(Of Post)

                ''' <summary>
                ''' Post uses the same three text slots as Category, under its own keys 8110741 to
                ''' 8110743, so post pages and category pages are configured separately.
                ''' </summary>
                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Titulek stránky")>
                <System.ComponentModel.Category("Post")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property Title As SortedList(Of Languages, String)
                    Get
                        ' The Integer literal here and the Long literal in the setter must carry
                        ' the same number.
                        Return Me.GetValueLocalizedString(8110741)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110741L, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Popis stránky")>
                <System.ComponentModel.Category("Post")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property Description As SortedList(Of Languages, String)
                    Get
                        ' Second key of the Post block.
                        Return Me.GetValueLocalizedString(8110742)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110742L, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Nadpis stránky")>
                <System.ComponentModel.Category("Post")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property ContentTitle As SortedList(Of Languages, String)
                    Get
                        ' Third key of the Post block.
                        Return Me.GetValueLocalizedString(8110743)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110743L, value)
                    End Set
                End Property

            End Class


            ''' Nastavení internetových stránek
            <System.ComponentModel.Browsable(True)>
            <ConfigurableByBranch()>
            Public Class Action
                Inherits Configuration(Of Action)

                ''' <summary>
                ''' Action stores nothing itself; it exposes the action page and the action product
                ''' page as two expandable child sections.
                ''' </summary>
                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Detail akce")>
                <System.ComponentModel.Category("Action detail")>
                <System.ComponentModel.Description("")>
                <CustomConverter(CustomConverters.ExpandableClassConverter)>
                Public ReadOnly Property ActionDetail As ActionDetail
                    Get
                        ' Obtained through Inherit with this instance each time the property is
                        ' read.
                        Return Configuration(Of ActionDetail).Inherit(Me)
                    End Get
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Produkt detail")>
                <System.ComponentModel.Category("Action product detail")>
                <System.ComponentModel.Description("")>
                <CustomConverter(CustomConverters.ExpandableClassConverter)>
                Public ReadOnly Property ActionProductDetail As ActionProductDetail
                    Get
                        ' Same pattern for the product detail section declared further below.
                        Return Configuration(Of ActionProductDetail).Inherit(Me)
                    End Get
                End Property

            End Class

            ''' Nastavení internetových stránek
            <System.ComponentModel.Browsable(True)>
            <ConfigurableByBranch()>
            Public Class ActionDetail
                Inherits Configuration(Of ActionDetail)

                ''' <summary>
                ''' ActionDetail uses keys 8110744 to 8110746, right after the Post block, so every
                ''' page type in this namespace has distinct keys.
                ''' </summary>
                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Titulek stránky")>
                <System.ComponentModel.Category("Action detail")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property Title As SortedList(Of Languages, String)
                    Get
                        ' The getter's Integer literal must match the setter's Long literal
                        ' 8110744L.
                        Return Me.GetValueLocalizedString(8110744)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110744L, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Popis stránky")>
                <System.ComponentModel.Category("Action detail")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property Description As SortedList(Of Languages, String)
                    Get
                        ' Middle key of the ActionDetail block.
                        Return Me.GetValueLocalizedString(8110745)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110745L, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Nadpis stránky")>
                <System.ComponentModel.Category("Action detail")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property ContentTitle As SortedList(Of Languages, String)
                    Get
                        ' Last key of the ActionDetail block.
                        Return Me.GetValueLocalizedString(8110746)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110746L, value)
                    End Set
                End Property

            End Class

            ''' Nastavení internetových stránek
            <System.ComponentModel.Browsable(True)>
            <ConfigurableByBranch()>
            Public Class ActionProductDetail
                Inherits Configuration(Of ActionProductDetail)

                ''' <summary>
                ''' ActionProductDetail uses the final block, 8110747 to 8110749, continuing the
                ''' sequence without overlap.
                ''' </summary>
                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Titulek stránky")>
                <System.ComponentModel.Category("Action product detail")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property Title As SortedList(Of Languages, String)
                    Get
                        ' Keep this literal equal to 8110747L in the setter.
                        Return Me.GetValueLocalizedString(8110747)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110747L, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Popis stránky")>
                <System.ComponentModel.Category("Action product detail")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property Description As SortedList(Of Languages, String)
                    Get
                        ' Middle key of the ActionProductDetail block.
                        Return Me.GetValueLocalizedString(8110748)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110748L, value)
                    End Set
                End Property

                <System.ComponentModel.Browsable(True)>
                <ConfigurableByBranch()>
                <System.ComponentModel.DisplayName("Nadpis stránky")>
                <System.ComponentModel.Category("Action product detail")>
                <System.ComponentModel.Description("")>
                <CustomEditor(CustomEditors.LocalizedStringEditor)>
                <CustomConverter(CustomConverters.LocalizedStringConverter)>
                Public Property ContentTitle As SortedList(Of Languages, String)
                    Get
                        ' Last key of the ActionProductDetail block and the highest key in this
                        ' namespace.
                        Return Me.GetValueLocalizedString(8110749)
                    End Get
                    Set(ByVal value As SortedList(Of Languages, String))
                        Me.SetValueLocalizedString(8110749L, value)
                    End Set
                End Property

            End Class

        End Namespace

    End Namespace

#End Region

End Namespace
