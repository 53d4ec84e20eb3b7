Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet
    ''' <summary>
    ''' Root of the external-tools tree. It stores no values of its own; each read-only property
    ''' returns a section built by Configuration(Of T).Inherit with this instance passed in. No
    ''' getter keeps the result in a field, so every read calls Inherit again. A caller making
    ''' several changes to one section can hold the returned object in a local.
    ''' </summary>
    <ConfigurableByBranch>
    <Browsable(True)>
    Public Class ExternalTools
        Inherits Configuration(Of ExternalTools)
        'Nástroje pro webmastery
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastevní Webmaster Tools")>
        <Category("Webmaster Tools")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property WebmasterTools As WebmasterTools
            Get
                ' There is no setter, so the section is never replaced as a whole. Values are
                ' changed through the setters of the returned object.
                Return Configuration(Of WebmasterTools).Inherit(Me)
            End Get
        End Property

        'Google analytics
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení Google Analytics")>
        <Category("Google Analytics")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property GoogleAnalytics As GoogleAnalytics
            Get
                ' This follows the same Inherit(Me) pattern as the other sections. Adding a new
                ' service means adding a class that inherits Configuration(Of itself) and a getter
                ' like this one.
                Return Configuration(Of GoogleAnalytics).Inherit(Me)
            End Get
        End Property

        'Google ads
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení Google Ads - PREMIUM")>
        <Category("Google Ads")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property GoogleAds As GoogleAds
            Get
                ' PREMIUM in the display name is only text shown in the editor. Nothing in this
                ' getter or in the GoogleAds class checks it.
                Return Configuration(Of GoogleAds).Inherit(Me)
            End Get
        End Property

        'Google tag manager
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení Google Tag Manager")>
        <Category("Google Tag Manager")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property GoogleTagManager As GoogleTagManager
            Get
                Return Configuration(Of GoogleTagManager).Inherit(Me)
            End Get
        End Property

        'Heureka
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení heureky")>
        <Category("Heureka")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Heureka As Heureka
            Get
                Return Configuration(Of Heureka).Inherit(Me)
            End Get
        End Property

        'Facebook
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení Facebook Pixel - PREMIUM")>
        <Category("Facebook")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Facebook As Facebook
            Get
                ' The property name matches its type name, Facebook. Inside this class the name
                ' therefore refers to the property, and Configuration(Of Facebook) still binds to
                ' the type because a type argument is expected there.
                Return Configuration(Of Facebook).Inherit(Me)
            End Get
        End Property

        'Seznam Pixel
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení Seznam - PREMIUM")>
        <Category("Seznam")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Seznam As Seznam
            Get
                Return Configuration(Of Seznam).Inherit(Me)
            End Get
        End Property

        'Zbozi PIXEL
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení Zbozi - PREMIUM")>
        <Category("Zbozi")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Zbozi As Zbozi
            Get
                Return Configuration(Of Zbozi).Inherit(Me)
            End Get
        End Property

        'BaseLinker FEED
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení BaseLinker - PREMIUM")>
        <Category("BaseLinker")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property BaseLinker As BaseLinkerFeed
            Get
                ' The property is named BaseLinker, but its type is BaseLinkerFeed, which holds
                ' only the two feed templates. It has no ID setting, unlike the Zbozi or Heureka
                ' sections.
                Return Configuration(Of BaseLinkerFeed).Inherit(Me)
            End Get
        End Property

        'Ceneo
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení Ceneo - PREMIUM")>
        <Category("Ceneo")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Ceneo As Ceneo
            Get
                Return Configuration(Of Ceneo).Inherit(Me)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Holds one verification string per search-engine webmaster console. Each property is a plain
    ''' pass-through to GetValueString/SetValueString under its own key, with no nested sections.
    ''' </summary>
    <ConfigurableByBranch>
    <Browsable(True)>
    Public Class WebmasterTools
        Inherits Configuration(Of WebmasterTools)

        'Google webmaster tools Verification code
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Google webmaster tools")>
        <Category("Webmaster Tools")>
        <Description("")>
        Public Property GoogleWebMasterTools As String
            Get
                ' The same key literal appears in the getter and the setter. If one is changed
                ' without the other, reads and writes go to different stored values.
                Return GetValueString(8110561L, "")
            End Get
            Set(ByVal Value As String)
                ' The value is passed on as given. Nothing here trims, validates or rejects it,
                ' including Nothing.
                SetValueString(8110561L, Value)
            End Set
        End Property

        'Bing webmaster tools Verification code
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Bing webmaster tools")>
        <Category("Webmaster Tools")>
        <Description("")>
        Public Property BingWebMasterTools As String
            Get
                Return GetValueString(8110562L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110562L, Value)
            End Set
        End Property

        'Seznam webmaster tools Verification code
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Seznam webmaster tools")>
        <Category("Webmaster Tools")>
        <Description("")>
        Public Property SeznamWebMasterTools As String
            Get
                ' The keys do not follow the display order. Seznam uses the key ending in 64 and
                ' Yandex the one ending in 63, so keep each property's pair intact when moving
                ' properties around.
                Return GetValueString(8110564L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110564L, Value)
            End Set
        End Property

        'Yandex webmaster tools Verification code
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Yandex webmaster tools")>
        <Category("Webmaster Tools")>
        <Description("")>
        Public Property YandexWebMasterTools As String
            Get
                Return GetValueString(8110563L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110563L, Value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Mixes three plain string settings with a nested HeurekaFeed section, which is fetched with
    ''' Inherit(Me) in the same way as the root's sections.
    ''' </summary>
    <ConfigurableByBranch>
    <Browsable(True)>
    Public Class Heureka
        Inherits Configuration(Of Heureka)

        'Heureka Conversion key
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Konverzní klíč - PREMIUM")>
        <Category("Heureka")>
        <Description("")>
        Public Property ConversionKey As String
            Get
                ' Like the other string settings in this file, the getter passes the key and a
                ' second string argument to GetValueString.
                Return GetValueString(8110631L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110631L, Value)
            End Set
        End Property

        'IDOVENOZAKAZNiKY
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("ID Oveřeno zákazníky")>
        <Category("Heureka")>
        <Description("")>
        Public Property IDOverenoZakazniky As String
            Get
                Return GetValueString(8110632L, "")
            End Get
            Set(Value As String)
                SetValueString(8110632L, Value)
            End Set
        End Property

        'Heureka language type
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Jazykovy typ heureky")>
        <Category("Heureka")>
        <Description("cz or sk")>
        Public Property Type As String
            Get
                ' This getter passes "cz" where the other string getters in the file pass "". The
                ' setter accepts any text, so the cz/sk choice in the description is not enforced
                ' here, and code that reads Type must cope with other values.
                Return GetValueString(8110633L, "cz")
            End Get
            Set(Value As String)
                SetValueString(8110633L, Value)
            End Set
        End Property

        'Heureka feed
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení šablon feedu heureka")>
        <Category("Heureka")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property HeurekaFeed As HeurekaFeed
            Get
                ' Inherit is called on this Heureka instance, not on the root, so the feed section
                ' hangs one level below Heureka.
                Return Configuration(Of HeurekaFeed).Inherit(Me)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds per-language template strings for the product name and description of the Heureka
    ''' feed. FacebookFeed, ZboziFeed, BaseLinkerFeed and GoogleAdsFeed repeat this shape and differ
    ''' only in keys and category text.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class HeurekaFeed
        Inherits Configuration(Of HeurekaFeed)

        'Produktove nastveni feedu

        'Product name
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona nazvu produktu")>
        <Category("Heureka Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductName As SortedList(Of Languages, String)
            Get
                ' GetValueLocalizedString takes only the key, with no fallback argument. It
                ' returns a SortedList keyed by Languages, so entries come out in order of the
                ' Languages values, not in the order they were added.
                Return GetValueLocalizedString(8110803)
            End Get
            Set(value As SortedList(Of Languages, String))
                ' The whole list goes to SetValueLocalizedString in one call. Editing the list
                ' returned by the getter does not call this setter, so a caller that changes one
                ' language should assign the list back.
                SetValueLocalizedString(8110803L, value)
            End Set
        End Property

        'Product description
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona popisu produktu")>
        <Category("Heureka Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductDescription As SortedList(Of Languages, String)
            Get
                ' The getter passes an Integer literal and the setter a Long literal with the L
                ' suffix. Both hold the same number, so reads and writes use one key.
                Return GetValueLocalizedString(8110804)
            End Get
            Set(value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110804L, value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A pixel ID plus a nested feed-template section, which is fetched through Inherit like the
    ''' other nested sections.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class Facebook
        Inherits Configuration(Of Facebook)

        'Facebook pixel ID
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Facebook Pixel ID")>
        <Category("Facebook")>
        <Description("")>
        Public Property ID As String
            Get
                Return GetValueString(8110718L, "")
            End Get
            Set(ByVal Value As String)
                ' The ID is stored as free text. Nothing here checks its format or length.
                SetValueString(8110718L, Value)
            End Set
        End Property

        'Facebook feed
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení šablon feedu facebook")>
        <Category("Facebook")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property FacebookFeed As FacebookFeed
            Get
                ' The feed section is built from this Facebook instance, so it sits one level
                ' under Facebook in the tree.
                Return Configuration(Of FacebookFeed).Inherit(Me)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Has the same two localized templates as HeurekaFeed, shown under the Facebook Feed category
    ''' and stored under its own pair of keys.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class FacebookFeed
        Inherits Configuration(Of FacebookFeed)

        'Produktove nastveni feedu

        'Product name
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona nazvu produktu")>
        <Category("Facebook Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductName As SortedList(Of Languages, String)
            Get
                ' This key pair differs from every other feed class's pair, so the Facebook
                ' templates are stored apart from the others.
                Return GetValueLocalizedString(8110807)
            End Get
            Set(value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110807L, value)
            End Set
        End Property

        'Product description
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona popisu produktu")>
        <Category("Facebook Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductDescription As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110808)
            End Get
            Set(value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110808L, value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Holds two independent string IDs for Seznam and no nested section.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class Seznam
        Inherits Configuration(Of Seznam)

        'Obecny retargeting ID
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Seznam Retargeting ID")>
        <Category("Seznam")>
        <Description("")>
        Public Property RetargetingID As String
            Get
                Return GetValueString(8110719L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110719L, Value)
            End Set
        End Property

        'Conversion ID
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Seznam Conversion ID")>
        <Category("Seznam")>
        <Description("")>
        Public Property ConversionID As String
            Get
                ' The conversion ID sits under a different key from the retargeting ID, so either
                ' one can be set without the other.
                Return GetValueString(8110731L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110731L, Value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds an ID and a delivery-day setting for Ceneo.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class Ceneo
        Inherits Configuration(Of Ceneo)

        'Ceneo
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Ceneo ID")>
        <Category("Ceneo")>
        <Description("")>
        Public Property ID As String
            Get
                Return GetValueString(8110811L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110811L, Value)
            End Set
        End Property

        'DAYSTOSEND
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Počet dnů do doručení")>
        <Category("Ceneo")>
        <Description("")>
        Public Property DaysToSend As String
            Get
                ' The day count is kept as a string, not a number. Parsing and any range check are
                ' left to the code that reads it, and the setter stores text such as "abc"
                ' unchanged.
                Return GetValueString(8110812L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110812L, Value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds a conversion ID, a hidden key and a nested ZboziFeed section.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class Zbozi
        Inherits Configuration(Of Zbozi)

        'conversion id
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Conversion ID")>
        <Category("Zbozi")>
        <Description("")>
        Public Property ConversionID As String
            Get
                Return GetValueString(8110784L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110784L, Value)
            End Set
        End Property

        'hiddenkey id
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Hidden key")>
        <Category("Zbozi")>
        <Description("")>
        Public Property HiddenKeyID As String
            Get
                Return GetValueString(8110785L, "")
            End Get
            Set(ByVal Value As String)
                ' Like every string setter in this file, it passes the value straight to
                ' SetValueString under its key.
                SetValueString(8110785L, Value)
            End Set
        End Property

        'zbozi feed
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení šablon feedu zbozi")>
        <Category("Zbozi")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ZboziFeed As ZboziFeed
            Get
                ' The feed section is fetched from this Zbozi instance with Inherit(Me), as the
                ' root does for its sections.
                Return Configuration(Of ZboziFeed).Inherit(Me)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Has the same template shape as HeurekaFeed, under the Zbozi Feed category.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class ZboziFeed
        Inherits Configuration(Of ZboziFeed)

        'Produktove nastveni feedu

        'Product name
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona nazvu produktu")>
        <Category("Zbozi Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductName As SortedList(Of Languages, String)
            Get
                ' Reads key 8110805 for the name, and the description below uses 8110806.
                ' BaseLinkerFeed passes the same two numbers to the same helpers, so check that
                ' class before changing these keys.
                Return GetValueLocalizedString(8110805)
            End Get
            Set(value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110805L, value)
            End Set
        End Property

        'Product description
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona popisu produktu")>
        <Category("Zbozi Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductDescription As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110806)
            End Get
            Set(value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110806L, value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Has the same two localized templates as ZboziFeed, with the same keys and the same Zbozi
    ''' Feed category text. The editor therefore groups its rows under that label.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class BaseLinkerFeed
        Inherits Configuration(Of BaseLinkerFeed)

        'Produktove nastveni feedu

        'Product name
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona nazvu produktu")>
        <Category("Zbozi Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductName As SortedList(Of Languages, String)
            Get
                ' The key is identical to ZboziFeed.ProductName's key, as the matching literal
                ' shows.
                Return GetValueLocalizedString(8110805)
            End Get
            Set(value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110805L, value)
            End Set
        End Property

        'Product description
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona popisu produktu")>
        <Category("Zbozi Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductDescription As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110806)
            End Get
            Set(value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110806L, value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Holds a Tag Manager container ID, a default affiliation name and two on/off switches.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class GoogleTagManager
        Inherits Configuration(Of GoogleTagManager)

        'GTM ID
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("ID GTM")>
        <Category("Google Tag Manager")>
        <Description("")>
        Public Property ID As String
            Get
                Return GetValueString(8110656L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110656L, Value)
            End Set
        End Property

        'GtmAffiliateName
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Defaultní název affiliate")>
        <Category("Google Tag Manager")>
        <Description("")>
        Public Property DefaultAffiliation As String
            Get
                ' The default affiliation is a plain string stored under its own key. This class
                ' does not read it back or combine it with anything.
                Return GetValueString(8110839L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110839L, Value)
            End Set
        End Property

        'datalayer
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("PREMIUM - Zapnutí datové vrstva")>
        <Category("Google Tag Manager")>
        <Description("")>
        Public Property IsDataLayerEnabled As Boolean
            Get
                ' Boolean settings go through GetValueBoolean/SetValueBoolean with False passed
                ' next to the key. The string helpers are not used for them.
                Return GetValueBoolean(8110820L, False)
            End Get
            Set(ByVal Value As Boolean)
                SetValueBoolean(8110820L, Value)
            End Set
        End Property

        'ProductVolumeFromIdentifierAIsEnabled
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("PREMIUM - SPEC -  Zapnutí objemu balení v litrech")>
        <Category("Google Tag Manager")>
        <Description("Speciální nastavení pro načítání objemu balení v litrech z Identifikátoru A")>
        Public Property IsProductVolumeFromIdentifierAEnabled As Boolean
            Get
                ' This class only stores the flag. It reads no product volume or identifier
                ' itself.
                Return GetValueBoolean(8110825L, False)
            End Get
            Set(ByVal Value As Boolean)
                SetValueBoolean(8110825L, Value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Holds a conversion ID, a thank-you-page conversion label and a nested feed-template section.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class GoogleAds
        Inherits Configuration(Of GoogleAds)

        'Ads conversion ID
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Conversion ID")>
        <Category("Google Ads")>
        <Description("")>
        Public Property ConversionID As String
            Get
                Return GetValueString(8110788L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110788L, Value)
            End Set
        End Property

        'Ads conversion label
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Conversion Label - Thank you page")>
        <Category("Google Ads")>
        <Description("")>
        Public Property ThankYouPageConversionLabel As String
            Get
                ' The setter parameter is spelled value where most setters use Value. Visual Basic
                ' ignores case, so this changes nothing.
                Return GetValueString(8110789L, "")
            End Get
            Set(value As String)
                SetValueString(8110789L, value)
            End Set
        End Property

        'ads feed
        <ConfigurableByBranch>
        <Browsable(True)>
        <DisplayName("Nastavení šablon feedu ads")>
        <Category("Google Ads")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property GoogleAdsFeed As GoogleAdsFeed
            Get
                ' Inherit is called on this GoogleAds instance, so the feed section is reached
                ' only through GoogleAds in this tree.
                Return Configuration(Of GoogleAdsFeed).Inherit(Me)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Has the same template shape as the other feed classes, under the Google Ads Feed category
    ''' with its own keys.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class GoogleAdsFeed
        Inherits Configuration(Of GoogleAdsFeed)

        'Produktove nastveni feedu

        'Product name
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona nazvu produktu")>
        <Category("Google Ads Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductName As SortedList(Of Languages, String)
            Get
                ' This pair of keys is numerically the lowest of the feed-template keys in this
                ' file. Any new template key must not collide with the pairs used by the other
                ' feed classes.
                Return GetValueLocalizedString(8110801)
            End Get
            Set(value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110801L, value)
            End Set
        End Property

        'Product description
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Šablona popisu produktu")>
        <Category("Google Ads Feed")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ProductDescription As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110802)
            End Get
            Set(value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110802L, value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Holds a tracking ID, a store name used for conversions and an Enhanced Ecommerce switch.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class GoogleAnalytics
        Inherits Configuration(Of GoogleAnalytics)

        'GA id
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("ID Google Analytics")>
        <Category("Google Analytics")>
        <Description("")>
        Public Property ID As String
            Get
                Return GetValueString(8110658L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110658L, Value)
            End Set
        End Property


        'GA store name
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Název eshopu pro konverze - PREMIUM")>
        <Category("Google Analytics")>
        <Description("")>
        Public Property ConversionStoreName As String
            Get
                ' The store name is free text. No trimming or length limit is applied before
                ' SetValueString.
                Return GetValueString(8110668L, "")
            End Get
            Set(ByVal Value As String)
                SetValueString(8110668L, Value)
            End Set
        End Property

        'enable enhanceed ecommerce
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Zapnout Enhanced Ecommerce - PREMIUM")>
        <Category("Google Analytics")>
        <Description("")>
        Public Property EnhancedEcommerce As Boolean
            Get
                ' The switch is only stored here. Nothing in this class acts on it.
                Return GetValueBoolean(8110792L, False)
            End Get
            Set(ByVal Value As Boolean)
                SetValueBoolean(8110792L, Value)
            End Set
        End Property

    End Class

End Namespace
