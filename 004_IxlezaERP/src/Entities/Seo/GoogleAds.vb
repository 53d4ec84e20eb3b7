Namespace Entities.Seo
<Serializable>
Public Class GoogleAds
    Public Property ConversionID As String    'Konverze v nákupním košíku
    ''' <summary>
    ''' Both values stay Nothing until set; nothing is checked here.
    ''' </summary>
    Public Property ThankYouPageConversionLabel As String
End Class
End Namespace
