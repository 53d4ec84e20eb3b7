' Codes for XML product feeds. HeurekaFromConfig = -1 sits outside the positive range 1 to 12.
' XMLFeedModelsSetting and XMLFeedOEsSetting have identical values but are distinct types, so one
' cannot stand for the other without a conversion.
Namespace Ecommerce.XMLFeed
Public Enum XmlFeedType
    Zbozi = 1
    HeurekaCZ = 2
    NajNakupSK = 3
    Laximo = 4
    HeurekaSK = 5

    Google = 6
    Facebook = 7
    CeneoPL = 8

    GoogleMerchant = 9
    GoogleTagManager = 10
    GoogleAnalytics = 11

    BaseLinker = 12

    HeurekaFromConfig = -1
End Enum
Public Enum XmlFeedGroups
    Skupina1 = 1
    Skupina2 = 2
    Skupina3 = 3
End Enum
Public Enum XmlFeedNameSetting
    DefaultStyle = 1
    Template = 2
End Enum
Public Enum XMLFeedModelsSetting
    DoNotExport = 0
    ExportSimpleText = 1
    ExportWithHTML = 2
End Enum
Public Enum XMLFeedOEsSetting
    DoNotExport = 0
    ExportSimpleText = 1
    ExportWithHTML = 2
End Enum
End Namespace
