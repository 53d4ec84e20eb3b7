' Holds the option set for a database maintenance run: which cleanup deletions to perform, which
' index groups to reindex, statistics updates, lock killing and shrinking, plus retention-day
' counts, fragmentation thresholds and timeouts. Every option is a private field with a default
' initializer, exposed through a plain get/set property. The properties carry
' System.ComponentModel Category, Description and DisplayName attributes, so a PropertyGrid can
' group and label them. The only logic is the Profile setter. It stores the chosen profile and
' then overwrites a fixed subset of the boolean flags with preset values; every other option keeps
' whatever it held. Because of that cascade, assignment order matters: preset flags assigned after
' Profile survive, while those assigned before it are replaced.
Imports System.ComponentModel
Imports Ixleza.ERP.Config

Namespace Database.Maintenance

    ''' <summary>
    ''' A new instance starts under _Custom with only the field initializers applied; no profile
    ''' cascade runs at construction, and no setter validates or clamps its value.
    ''' </summary>
    Public Class EngineConfiguration
        Inherits TaskInfoConfiguration

        ''' <summary>
        ''' _Custom is 0, so it is also the value of an uninitialized Profiles variable. The Profile
        ''' setter has no case for it, so selecting it changes no flag. Each of the other three maps
        ''' to one preset case in that setter.
        ''' </summary>
        Public Enum Profiles As Integer

            _Custom = 0
            _FullMaintenance = 1
            _WeekMaintenance = 2
            _DailyMaintenance = 3

        End Enum

#Region "Private properties"

        ''' <summary>
        ''' Records only the last profile assigned. Later edits to individual flags do not update
        ''' it, so a configuration can report _DailyMaintenance while its flags no longer match that
        ''' preset.
        ''' </summary>
        Private iProfile As Profiles = Profiles._Custom

        ''' <summary>
        ''' Warehouse cleanup defaults are all True except ClearProductWithoutPrice. A fresh
        ''' instance therefore enables nearly every warehouse cleanup without any profile being
        ''' chosen.
        ''' </summary>
        Private _ClearInvalidProducts As Boolean = True
        Private _ClearInvalidUniparts As Boolean = True
        Private _ClearUnusedNames As Boolean = True
        Private _ClearUnusedSortiments As Boolean = True
        Private _ClearUnusedSubGroups As Boolean = True
        Private _ClearUnusedGroups As Boolean = True
        Private _ClearUnusedPrices As Boolean = True
        Private _ClearProductWithoutSupplier As Boolean = True
        ''' <summary>
        ''' False by default and never assigned by any profile, so it becomes True only through an
        ''' explicit assignment.
        ''' </summary>
        Private _ClearProductWithoutPrice As Boolean = False
        Private _ClearInvalidReplacing As Boolean = True
        ''' <summary>
        ''' The only timeout in the cleanup group. No profile touches it, and the class does not
        ''' state its unit; it is stored as given.
        ''' </summary>
        Private _ClearInvalidReplacingTimeout As Integer = 300
        Private _ClearInvalidMinicross As Boolean = True

        ''' <summary>
        ''' Set False by the daily preset and True by the weekly and full presets.
        ''' </summary>
        Private _ClearShopBasket As Boolean = True

        ''' <summary>
        ''' All four user-history flags default to True. Both the daily and weekly presets set them
        ''' False, so only the full preset or an explicit assignment turns them back on.
        ''' </summary>
        Private _ClearUserRightsHistory As Boolean = True
        Private _ClearUserLoginHistory As Boolean = True
        Private _ClearChangeLog As Boolean = True
        Private _ClearManagerSearchHistory As Boolean = True

        ''' <summary>
        ''' Neither the messenger flag nor its day count is touched by any profile. Both keep their
        ''' initializer values (True, 90) unless they are assigned directly.
        ''' </summary>
        Private _ClearMessengerHistory As Boolean = True
        Private _ClearMessengerHistoryLeaveDays As Integer = 90

        ''' <summary>
        ''' Defaults keep the content window (15) shorter than the history window (90). Nothing
        ''' enforces that relation or rejects zero or negative day counts. Profiles set both email
        ''' flags True but never change either day count.
        ''' </summary>
        Private _ClearEmailHistory As Boolean = True
        Private _ClearEmailHistoryLeaveDays As Integer = 90
        Private _ClearEmailHistoryContent As Boolean = True
        Private _ClearEmailHistoryContentLeaveDays As Integer = 15

        ''' <summary>
        ''' Defaults to Rebuild, and no profile changes it. The two thresholds below are stored as
        ''' given: nothing checks that Minor stays below Major or that either lies within a
        ''' particular range.
        ''' </summary>
        Private _IndexMaintenanceMethod As Engine.IndexMaintenanceMethods = Engine.IndexMaintenanceMethods.Rebuild
        Private _ReindexFragmentationMinor As Double = 5.0
        Private _ReindexFragmentationMajor As Double = 30.0

        ''' <summary>
        ''' Eighteen per-area reindex flags, all True by default. Every non-custom profile assigns
        ''' all eighteen, so choosing one always replaces any manual selection here.
        ''' </summary>
        Private _ReindexOther As Boolean = True
        Private _ReindexOtherBank As Boolean = True
        Private _ReindexCross As Boolean = True
        Private _ReindexDocuments As Boolean = True
        Private _ReindexTransport As Boolean = True
        Private _ReindexFiles As Boolean = True
        Private _ReindexGlobal As Boolean = True
        Private _ReindexIntrastat As Boolean = True
        Private _ReindexProperty As Boolean = True
        Private _ReindexMobile As Boolean = True
        Private _ReindexNetcom As Boolean = True
        Private _ReindexOrders As Boolean = True
        Private _ReindexPrint As Boolean = True
        Private _ReindexProject As Boolean = True
        Private _ReindexShop As Boolean = True
        Private _ReindexPartners As Boolean = True
        Private _ReindexAccounting As Boolean = True
        Private _ReindexWarehouse As Boolean = True
        ''' <summary>
        ''' Only five reindex areas have their own timeout. Defaults range from 300 for files to
        ''' 3600 for warehouse, twelve times larger. The unit is not stated here, and no profile
        ''' changes these values.
        ''' </summary>
        Private _ReindexDocumentsTimeout As Integer = 1800
        Private _ReindexFilesTimeout As Integer = 300
        Private _ReindexOrdersTimeout As Integer = 900
        Private _ReindexAccountingTimeout As Integer = 1800
        Private _ReindexWarehouseTimeout As Integer = 3600

        ''' <summary>
        ''' Sits apart from the eighteen area flags: no profile assigns it, so it keeps its default
        ''' True or its explicit value.
        ''' </summary>
        Private _ReindexExtensions As Boolean = True

        ''' <summary>
        ''' The statistics options are outside every profile preset.
        ''' </summary>
        Private _UpdateStatistics As Boolean = True
        Private _UpdateStatisticsOption As UpdateStatisticsOptions = UpdateStatisticsOptions._DEFAULT
        Private _ClearUnusedStatistics As Boolean = True

        ''' <summary>
        ''' Every profile sets these three lock and shrink flags to True, which matches their
        ''' defaults, so no profile ever disables them. AutoShrinkDBData (default False) and
        ''' AutoShrinkDBTimeout (default 1500) are never touched by a profile.
        ''' </summary>
        Private _KillLocksOnStart As Boolean = True
        Private _KillLocksBeforeShrink As Boolean = True
        Private _AutoShrinkDB As Boolean = True
        Private _AutoShrinkDBData As Boolean = False
        Private _AutoShrinkDBTimeout As Integer = 1500

        ''' <summary>
        ''' No profile assigns this flag.
        ''' </summary>
        Private _ClearTriggerExceptions As Boolean = True

#End Region

#Region "Public properties"

        ''' <summary>
        ''' Assigning this property is a bulk operation, not just a stored value: see the cascade in
        ''' its setter.
        ''' </summary>
        <Category("BASE"), Description("Preselect configuration by specific profile")>
        Public Property Profile() As Profiles
            Get
                Return iProfile
            End Get
            Set(value As Profiles)
                ' The profile is recorded before the cascade. The cascaded setters only write
                ' fields, so they neither read iProfile nor trigger another cascade.
                iProfile = value

                ' There is no Case Else. _Custom, and any integer cast to Profiles outside 1 to 3,
                ' only updates iProfile. For example, CType(7, Profiles) stores 7 and leaves every
                ' flag unchanged.
                Select Case value

                    ' The lightest preset. It turns off the product-structure cleanups, the shop
                    ' basket cleanup and the user-history cleanups, keeps email cleanup on, and
                    ' reindexes 7 of the 18 areas: Cross, Transport, Netcom, Orders, Shop,
                    ' Accounting and Warehouse.
                    Case Profiles._DailyMaintenance

                        ' ClearInvalidUniparts, ClearInvalidReplacing and ClearInvalidMinicross
                        ' are not assigned in any case. Under this preset they keep their default
                        ' True, so those warehouse cleanups still run unless they are switched off
                        ' separately.
                        Me.ClearInvalidProducts = False

                        Me.ClearUnusedNames = False
                        Me.ClearUnusedSortiments = False
                        Me.ClearUnusedSubGroups = False
                        Me.ClearUnusedGroups = False
                        Me.ClearUnusedPrices = False
                        Me.ClearProductWithoutSupplier = False

                        Me.ClearShopBasket = False

                        Me.ClearUserRightsHistory = False
                        Me.ClearUserLoginHistory = False
                        Me.ClearChangeLog = False
                        Me.ClearManagerSearchHistory = False

                        ' Email cleanup stays on even in the daily preset. The retention days come
                        ' from whatever ClearEmailHistoryLeaveDays and
                        ' ClearEmailHistoryContentLeaveDays currently hold.
                        Me.ClearEmailHistory = True
                        Me.ClearEmailHistoryContent = True

                        ' This reindex selection is identical to the weekly preset's. The two
                        ' presets differ only in the warehouse and shop basket cleanup flags.
                        Me.ReindexOther = False
                        Me.ReindexOtherBank = False
                        Me.ReindexCross = True
                        Me.ReindexDocuments = False
                        Me.ReindexTransport = True
                        Me.ReindexFiles = False
                        Me.ReindexGlobal = False
                        Me.ReindexIntrastat = False
                        Me.ReindexProperty = False
                        Me.ReindexMobile = False
                        Me.ReindexNetcom = True
                        Me.ReindexOrders = True
                        Me.ReindexPrint = False
                        Me.ReindexProject = False
                        Me.ReindexShop = True
                        Me.ReindexPartners = False
                        Me.ReindexAccounting = True
                        Me.ReindexWarehouse = True

                        ' All three are set True here, exactly as in the other two presets.
                        Me.KillLocksOnStart = True
                        Me.KillLocksBeforeShrink = True
                        Me.AutoShrinkDB = True

                    ' Differs from the daily preset by exactly eight flags. ClearInvalidProducts,
                    ' the five ClearUnused flags, ClearProductWithoutSupplier and ClearShopBasket
                    ' all go from False to True. The user-history flags and the reindex selection
                    ' stay the same.
                    Case Profiles._WeekMaintenance

                        Me.ClearInvalidProducts = True

                        Me.ClearUnusedNames = True
                        Me.ClearUnusedSortiments = True
                        Me.ClearUnusedSubGroups = True
                        Me.ClearUnusedGroups = True
                        Me.ClearUnusedPrices = True
                        Me.ClearProductWithoutSupplier = True

                        Me.ClearShopBasket = True

                        ' User history is still kept in the weekly preset; only the full preset
                        ' clears it.
                        Me.ClearUserRightsHistory = False
                        Me.ClearUserLoginHistory = False
                        Me.ClearChangeLog = False
                        Me.ClearManagerSearchHistory = False

                        Me.ClearEmailHistory = True
                        Me.ClearEmailHistoryContent = True

                        ' The same 7-of-18 reindex set as the daily preset; the eleven remaining
                        ' areas are set False.
                        Me.ReindexOther = False
                        Me.ReindexOtherBank = False
                        Me.ReindexCross = True
                        Me.ReindexDocuments = False
                        Me.ReindexTransport = True
                        Me.ReindexFiles = False
                        Me.ReindexGlobal = False
                        Me.ReindexIntrastat = False
                        Me.ReindexProperty = False
                        Me.ReindexMobile = False
                        Me.ReindexNetcom = True
                        Me.ReindexOrders = True
                        Me.ReindexPrint = False
                        Me.ReindexProject = False
                        Me.ReindexShop = True
                        Me.ReindexPartners = False
                        Me.ReindexAccounting = True
                        Me.ReindexWarehouse = True

                        Me.KillLocksOnStart = True
                        Me.KillLocksBeforeShrink = True
                        Me.AutoShrinkDB = True

                    ' Sets every flag in the preset subset to True, which equals the field
                    ' defaults, so on a fresh instance it changes no value. Its effect is undoing
                    ' an earlier preset. Switching from the weekly preset flips 15 flags: the four
                    ' user-history flags and the eleven reindex areas that the weekly preset turns
                    ' off.
                    Case Profiles._FullMaintenance

                        Me.ClearInvalidProducts = True

                        Me.ClearUnusedNames = True
                        Me.ClearUnusedSortiments = True
                        Me.ClearUnusedSubGroups = True
                        Me.ClearUnusedGroups = True
                        Me.ClearUnusedPrices = True
                        Me.ClearProductWithoutSupplier = True

                        Me.ClearShopBasket = True

                        Me.ClearUserRightsHistory = True
                        Me.ClearUserLoginHistory = True
                        Me.ClearChangeLog = True
                        Me.ClearManagerSearchHistory = True

                        Me.ClearEmailHistory = True
                        Me.ClearEmailHistoryContent = True

                        ' All eighteen reindex areas are enabled, so the per-area timeouts for
                        ' documents, files, orders, accounting and warehouse all come into play
                        ' under this preset.
                        Me.ReindexOther = True
                        Me.ReindexOtherBank = True
                        Me.ReindexCross = True
                        Me.ReindexDocuments = True
                        Me.ReindexTransport = True
                        Me.ReindexFiles = True
                        Me.ReindexGlobal = True
                        Me.ReindexIntrastat = True
                        Me.ReindexProperty = True
                        Me.ReindexMobile = True
                        Me.ReindexNetcom = True
                        Me.ReindexOrders = True
                        Me.ReindexPrint = True
                        Me.ReindexProject = True
                        Me.ReindexShop = True
                        Me.ReindexPartners = True
                        Me.ReindexAccounting = True
                        Me.ReindexWarehouse = True

                        Me.KillLocksOnStart = True
                        Me.KillLocksBeforeShrink = True
                        Me.AutoShrinkDB = True

                End Select

            End Set
        End Property

        ''' <summary>
        ''' The Czech Description strings appear as help text under their Category group in a
        ''' property grid. The string text does not affect the stored value.
        ''' </summary>
        <Category("CLEANUP - Warehouse"), Description("Odstranění nekorektně založených karet skupin (bez jakýchkoliv informací)")>
        Public Property ClearInvalidProducts() As Boolean
            Get
                Return _ClearInvalidProducts
            End Get
            Set(value As Boolean)
                _ClearInvalidProducts = value
            End Set
        End Property
        ''' <summary>
        ''' Not assigned by any profile, so it stays True unless it is set directly.
        ''' </summary>
        <Category("CLEANUP - Warehouse"), Description("Odstranění zařazení v univerzálních dílech bez vazby na existující produkty")>
        Public Property ClearInvalidUniparts() As Boolean
            Get
                Return _ClearInvalidUniparts
            End Get
            Set(value As Boolean)
                _ClearInvalidUniparts = value
            End Set
        End Property

        ''' <summary>
        ''' The four ClearUnused name and grouping flags below are always switched together by the
        ''' profiles: all False for daily, all True for weekly and full.
        ''' </summary>
        <Category("CLEANUP - Warehouse"), Description("Odstranění názvů bez vazby na existující karty (s vyjímkou schválených názvů)")>
        Public Property ClearUnusedNames() As Boolean
            Get
                Return _ClearUnusedNames
            End Get
            Set(value As Boolean)
                _ClearUnusedNames = value
            End Set
        End Property
        <Category("CLEANUP - Warehouse"), Description("Odstranění sortimentů bez vazby na existující karty (s vyjímkou schválených názvů)")>
        Public Property ClearUnusedSortiments() As Boolean
            Get
                Return _ClearUnusedSortiments
            End Get
            Set(value As Boolean)
                _ClearUnusedSortiments = value
            End Set
        End Property
        <Category("CLEANUP - Warehouse"), Description("Odstranění produktových podskupin bez vazby na existující karty (s vyjímkou schválených názvů)")>
        Public Property ClearUnusedSubGroups() As Boolean
            Get
                Return _ClearUnusedSubGroups
            End Get
            Set(value As Boolean)
                _ClearUnusedSubGroups = value
            End Set
        End Property
        <Category("CLEANUP - Warehouse"), Description("Odstranění produktových skupin bez vazby na existující karty (s vyjímkou schválených názvů)")>
        Public Property ClearUnusedGroups() As Boolean
            Get
                Return _ClearUnusedGroups
            End Get
            Set(value As Boolean)
                _ClearUnusedGroups = value
            End Set
        End Property

        <Category("CLEANUP - Warehouse"), Description("Odstranění vypočtených cen bez vazby na existující produkty")>
        Public Property ClearUnusedPrices() As Boolean
            Get
                Return _ClearUnusedPrices
            End Get
            Set(value As Boolean)
                _ClearUnusedPrices = value
            End Set
        End Property
        <Category("CLEANUP - Warehouse"), Description("Odstranění karet produktů bez vazby na existujícího dodavatele")>
        Public Property ClearProductWithoutSupplier() As Boolean
            Get
                Return _ClearProductWithoutSupplier
            End Get
            Set(value As Boolean)
                _ClearProductWithoutSupplier = value
            End Set
        End Property
        ''' <summary>
        ''' Off by default and outside every profile, the only warehouse cleanup that must be
        ''' enabled by hand.
        ''' </summary>
        <Category("CLEANUP - Warehouse"), Description("Odstranění karet produktů (level 2) bez nákupní ceny a skladových karet které zároveň nějsou obsažené v žádném dokladu nebo objednávce")>
        Public Property ClearProductWithoutPrice() As Boolean
            Get
                Return _ClearProductWithoutPrice
            End Get
            Set(value As Boolean)
                _ClearProductWithoutPrice = value
            End Set
        End Property

        <Category("CLEANUP - Warehouse"), Description("Odstranění náhrad bez vazby na existující kartu skupiny")>
        Public Property ClearInvalidReplacing() As Boolean
            Get
                Return _ClearInvalidReplacing
            End Get
            Set(value As Boolean)
                _ClearInvalidReplacing = value
            End Set
        End Property
        ''' <summary>
        ''' Carries no Category or Description attribute, so a PropertyGrid lists it under its
        ''' default Misc group rather than beside ClearInvalidReplacing.
        ''' </summary>
        Public Property ClearInvalidReplacingTimeout() As Integer
            Get
                Return _ClearInvalidReplacingTimeout
            End Get
            Set(value As Integer)
                _ClearInvalidReplacingTimeout = value
            End Set
        End Property
        ''' <summary>
        ''' No profile assigns this flag; it keeps its default True unless it is set explicitly.
        ''' </summary>
        <Category("CLEANUP - Warehouse"), Description("Odstranění minicrosu bez vazby na existující kartu skupiny nebo bez vazby na existujícícho dodavatele")>
        Public Property ClearInvalidMinicross() As Boolean
            Get
                Return _ClearInvalidMinicross
            End Get
            Set(value As Boolean)
                _ClearInvalidMinicross = value
            End Set
        End Property
        ''' <summary>
        ''' The age limit in this Description has no matching setting in this class. Only the on/off
        ''' flag is stored here.
        ''' </summary>
        <Category("CLEANUP - Customers"), Description("Odstranění starých položek košíků zákazníků v eshopu (starší než 1 měsíc)")>
        Public Property ClearShopBasket() As Boolean
            Get
                Return _ClearShopBasket
            End Get
            Set(value As Boolean)
                _ClearShopBasket = value
            End Set
        End Property
        ''' <summary>
        ''' The age limits in the user-history Descriptions are fixed text. Unlike messenger and
        ''' email cleanup, there is no LeaveDays property for them.
        ''' </summary>
        <Category("CLEANUP - Users"), Description("Zkrácení protokolu využívání práv uživateli (starší než 3 měsíce)")>
        Public Property ClearUserRightsHistory() As Boolean
            Get
                Return _ClearUserRightsHistory
            End Get
            Set(value As Boolean)
                _ClearUserRightsHistory = value
            End Set
        End Property
        <Category("CLEANUP - Users"), Description("Zkrácení protokolu přihlášení uživatelů (starší než 2 roky)")>
        Public Property ClearUserLoginHistory() As Boolean
            Get
                Return _ClearUserLoginHistory
            End Get
            Set(value As Boolean)
                _ClearUserLoginHistory = value
            End Set
        End Property
        <Category("CLEANUP - Users"), Description("Zkrácení protokolu změn provedených uživateli (starší než 1 rok)")>
        Public Property ClearChangeLog() As Boolean
            Get
                Return _ClearChangeLog
            End Get
            Set(value As Boolean)
                _ClearChangeLog = value
            End Set
        End Property
        <Category("CLEANUP - Users"), Description("Zkrácení historie hledání v kontaktním centru (starší než 3 měsíce)")>
        Public Property ClearManagerSearchHistory() As Boolean
            Get
                Return _ClearManagerSearchHistory
            End Get
            Set(value As Boolean)
                _ClearManagerSearchHistory = value
            End Set
        End Property

        <Category("CLEANUP - System"), Description("Zkrácení historie zpráv v komunikátoru")>
        Public Property ClearMessengerHistory() As Boolean
            Get
                Return _ClearMessengerHistory
            End Get
            Set(value As Boolean)
                _ClearMessengerHistory = value
            End Set
        End Property
        ''' <summary>
        ''' Stored independently of ClearMessengerHistory, so turning that flag off keeps the
        ''' current day count for when it is turned back on.
        ''' </summary>
        <Category("CLEANUP - System"), Description("Počet dní pro zachování historie zpráv v komunikátoru")>
        Public Property ClearMessengerHistoryLeaveDays() As Integer
            Get
                Return _ClearMessengerHistoryLeaveDays
            End Get
            Set(value As Integer)
                _ClearMessengerHistoryLeaveDays = value
            End Set
        End Property

        <Category("CLEANUP - System"), Description("Smazání historie e-mailů")>
        Public Property ClearEmailHistory() As Boolean
            Get
                Return _ClearEmailHistory
            End Get
            Set(value As Boolean)
                _ClearEmailHistory = value
            End Set
        End Property
        ''' <summary>
        ''' Independent of ClearEmailHistoryContentLeaveDays. The defaults, 90 here and 15 for
        ''' content, are not kept in any required order.
        ''' </summary>
        <Category("CLEANUP - System"), Description("Počet dní pro zachování historie e-mailů")>
        Public Property ClearEmailHistoryLeaveDays() As Integer
            Get
                Return _ClearEmailHistoryLeaveDays
            End Get
            Set(value As Integer)
                _ClearEmailHistoryLeaveDays = value
            End Set
        End Property
        <Category("CLEANUP - System"), Description("Smazání obsahu e-mailu v historii e-mailů")>
        Public Property ClearEmailHistoryContent() As Boolean
            Get
                Return _ClearEmailHistoryContent
            End Get
            Set(value As Boolean)
                _ClearEmailHistoryContent = value
            End Set
        End Property
        <Category("CLEANUP - System"), Description("Počet dní pro zachování obsahu emailu v historii e-mailů")>
        Public Property ClearEmailHistoryContentLeaveDays() As Integer
            Get
                Return _ClearEmailHistoryContentLeaveDays
            End Get
            Set(value As Integer)
                _ClearEmailHistoryContentLeaveDays = value
            End Set
        End Property

        ''' <summary>
        ''' Its own "Reindex method" category keeps it in a separate grid group from the "Reindex"
        ''' flags and thresholds.
        ''' </summary>
        <Category("Reindex method")>
        Public Property IndexMaintenanceMethod() As Engine.IndexMaintenanceMethods
            Get
                Return _IndexMaintenanceMethod
            End Get
            Set(value As Engine.IndexMaintenanceMethods)
                _IndexMaintenanceMethod = value
            End Set
        End Property
        ''' <summary>
        ''' DisplayName replaces the property name in the grid, so the label users see differs from
        ''' the name used in code and serialized data.
        ''' </summary>
        <Category("Reindex"), DisplayName("Fragmentation ratio (to reorganize)")>
        Public Property ReindexFragmentationMinor() As Double
            Get
                Return _ReindexFragmentationMinor
            End Get
            Set(value As Double)
                _ReindexFragmentationMinor = value
            End Set
        End Property
        ''' <summary>
        ''' Holds the rebuild threshold, default 30.0. It is compared with nothing in this class, so
        ''' a value below ReindexFragmentationMinor is accepted.
        ''' </summary>
        <Category("Reindex"), DisplayName("Fragmentation ratio (to rebuild)")>
        Public Property ReindexFragmentationMajor() As Double
            Get
                Return _ReindexFragmentationMajor
            End Get
            Set(value As Double)
                _ReindexFragmentationMajor = value
            End Set
        End Property

        ''' <summary>
        ''' Each of the eighteen area flags below is overwritten by every non-custom profile, so a
        ''' manual choice here lasts only until the next profile assignment.
        ''' </summary>
        <Category("Reindex")>
        Public Property ReindexOther() As Boolean
            Get
                Return _ReindexOther
            End Get
            Set(value As Boolean)
                _ReindexOther = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexOtherBank() As Boolean
            Get
                Return _ReindexOtherBank
            End Get
            Set(value As Boolean)
                _ReindexOtherBank = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexCross() As Boolean
            Get
                Return _ReindexCross
            End Get
            Set(value As Boolean)
                _ReindexCross = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexDocuments() As Boolean
            Get
                Return _ReindexDocuments
            End Get
            Set(value As Boolean)
                _ReindexDocuments = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexTransport() As Boolean
            Get
                Return _ReindexTransport
            End Get
            Set(value As Boolean)
                _ReindexTransport = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexFiles() As Boolean
            Get
                Return _ReindexFiles
            End Get
            Set(value As Boolean)
                _ReindexFiles = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexGlobal() As Boolean
            Get
                Return _ReindexGlobal
            End Get
            Set(value As Boolean)
                _ReindexGlobal = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexIntrastat() As Boolean
            Get
                Return _ReindexIntrastat
            End Get
            Set(value As Boolean)
                _ReindexIntrastat = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexProperty() As Boolean
            Get
                Return _ReindexProperty
            End Get
            Set(value As Boolean)
                _ReindexProperty = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexMobile() As Boolean
            Get
                Return _ReindexMobile
            End Get
            Set(value As Boolean)
                _ReindexMobile = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexNetcom() As Boolean
            Get
                Return _ReindexNetcom
            End Get
            Set(value As Boolean)
                _ReindexNetcom = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexOrders() As Boolean
            Get
                Return _ReindexOrders
            End Get
            Set(value As Boolean)
                _ReindexOrders = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexPrint() As Boolean
            Get
                Return _ReindexPrint
            End Get
            Set(value As Boolean)
                _ReindexPrint = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexProject() As Boolean
            Get
                Return _ReindexProject
            End Get
            Set(value As Boolean)
                _ReindexProject = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexShop() As Boolean
            Get
                Return _ReindexShop
            End Get
            Set(value As Boolean)
                _ReindexShop = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexPartners() As Boolean
            Get
                Return _ReindexPartners
            End Get
            Set(value As Boolean)
                _ReindexPartners = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexAccounting() As Boolean
            Get
                Return _ReindexAccounting
            End Get
            Set(value As Boolean)
                _ReindexAccounting = value
            End Set
        End Property
        <Category("Reindex")>
        Public Property ReindexWarehouse() As Boolean
            Get
                Return _ReindexWarehouse
            End Get
            Set(value As Boolean)
                _ReindexWarehouse = value
            End Set
        End Property
        ''' <summary>
        ''' The five timeouts share their own grid category. They have no Description, and no
        ''' profile changes them.
        ''' </summary>
        <Category("Reindex (timeouts)")>
        Public Property ReindexDocumentsTimeout() As Integer
            Get
                Return _ReindexDocumentsTimeout
            End Get
            Set(value As Integer)
                _ReindexDocumentsTimeout = value
            End Set
        End Property
        <Category("Reindex (timeouts)")>
        Public Property ReindexFilesTimeout() As Integer
            Get
                Return _ReindexFilesTimeout
            End Get
            Set(value As Integer)
                _ReindexFilesTimeout = value
            End Set
        End Property
        <Category("Reindex (timeouts)")>
        Public Property ReindexOrdersTimeout() As Integer
            Get
                Return _ReindexOrdersTimeout
            End Get
            Set(value As Integer)
                _ReindexOrdersTimeout = value
            End Set
        End Property
        <Category("Reindex (timeouts)")>
        Public Property ReindexAccountingTimeout() As Integer
            Get
                Return _ReindexAccountingTimeout
            End Get
            Set(value As Integer)
                _ReindexAccountingTimeout = value
            End Set
        End Property
        <Category("Reindex (timeouts)")>
        Public Property ReindexWarehouseTimeout() As Integer
            Get
                Return _ReindexWarehouseTimeout
            End Get
            Set(value As Integer)
                _ReindexWarehouseTimeout = value
            End Set
        End Property
        ''' <summary>
        ''' Listed in the Reindex category beside the area flags but excluded from every profile
        ''' preset, so profile changes never affect it.
        ''' </summary>
        <Category("Reindex")>
        Public Property ReindexExtensions() As Boolean
            Get
                Return _ReindexExtensions
            End Get
            Set(value As Boolean)
                _ReindexExtensions = value
            End Set
        End Property

        ''' <summary>
        ''' The three statistics settings are outside every profile and keep their initializer
        ''' values (True, _DEFAULT, True) unless they are assigned directly.
        ''' </summary>
        <Category("Update statistics")>
        Public Property UpdateStatistics() As Boolean
            Get
                Return _UpdateStatistics
            End Get
            Set(value As Boolean)
                _UpdateStatistics = value
            End Set
        End Property
        <Category("Update statistics")>
        Public Property UpdateStatisticsOption() As UpdateStatisticsOptions
            Get
                Return _UpdateStatisticsOption
            End Get
            Set(value As UpdateStatisticsOptions)
                _UpdateStatisticsOption = value
            End Set
        End Property
        <Category("Update statistics")>
        Public Property ClearUnusedStatistics() As Boolean
            Get
                Return _ClearUnusedStatistics
            End Get
            Set(value As Boolean)
                _ClearUnusedStatistics = value
            End Set
        End Property

        ''' <summary>
        ''' Every profile forces this True, matching the default, so it is False only after an
        ''' explicit assignment that comes after any Profile assignment.
        ''' </summary>
        <Category("SQL options")>
        Public Property KillLocksOnStart() As Boolean
            Get
                Return _KillLocksOnStart
            End Get
            Set(value As Boolean)
                _KillLocksOnStart = value
            End Set
        End Property
        <Category("SQL options")>
        Public Property KillLocksBeforeShrink() As Boolean
            Get
                Return _KillLocksBeforeShrink
            End Get
            Set(value As Boolean)
                _KillLocksBeforeShrink = value
            End Set
        End Property
        ''' <summary>
        ''' Like both KillLocks flags, forced True by every profile.
        ''' </summary>
        <Category("SQL options")>
        Public Property AutoShrinkDB() As Boolean
            Get
                Return _AutoShrinkDB
            End Get
            Set(value As Boolean)
                _AutoShrinkDB = value
            End Set
        End Property
        ''' <summary>
        ''' The only False default in the SQL options, and no profile turns it on.
        ''' </summary>
        <Category("SQL options")>
        Public Property AutoShrinkDBData() As Boolean
            Get
                Return _AutoShrinkDBData
            End Get
            Set(value As Boolean)
                _AutoShrinkDBData = value
            End Set
        End Property
        ''' <summary>
        ''' Default 1500; no profile changes it, and its unit is not stated here.
        ''' </summary>
        <Category("SQL options")>
        Public Property AutoShrinkDBTimeout() As Integer
            Get
                Return _AutoShrinkDBTimeout
            End Get
            Set(value As Integer)
                _AutoShrinkDBTimeout = value
            End Set
        End Property
        ''' <summary>
        ''' Sits alone in the GLOBAL category, and no profile assigns it.
        ''' </summary>
        <Category("GLOBAL"), Description("Odstranění vyjímek pro triggery")>
        Public Property ClearTriggerExceptions() As Boolean
            Get
                Return _ClearTriggerExceptions
            End Get
            Set(value As Boolean)
                _ClearTriggerExceptions = value
            End Set
        End Property

#End Region

    End Class

End Namespace
