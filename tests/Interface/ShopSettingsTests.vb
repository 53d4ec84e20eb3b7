Imports System.Runtime.Serialization.Formatters.Binary
Imports InterfaceDefinition
Imports Ixleza.ERP.Ecommerce
Imports WebKatalogShowAfterLogin = Ixleza.ERP.Config.Global.Internet.EshopV8.WebKatalogShowAfterLogin

Public Class ShopSettingsTests

    ' The web shop keeps its settings objects binary-serialized (<Serializable>, <NonSerialized>).
    Private Shared Function RoundTrip(Of T)(value As T) As T
        ' The whole object graph is written to memory and read back, so the test touches no file.
        Using ms As New MemoryStream
            Dim formatter As New BinaryFormatter
            formatter.Serialize(ms, value)
            ' The stream is rewound so that Deserialize reads from the first byte written, not
            ' from the end.
            ms.Position = 0
            Return CType(formatter.Deserialize(ms), T)
        End Using
    End Function

    <Fact>
    Public Sub SettingsSurviveTheBinaryRoundTrip()
        Dim us As New UserSettingClass
        us.IDPartner = 120
        us.Login = "anna"
        ' SetHub stores a value that the object keeps out of serialization, as the assertion after
        ' the round trip shows.
        us.SetHub(7)
        Dim usBack = RoundTrip(us)
        Assert.Equal(120, usBack.IDPartner)
        Assert.Equal("anna", usBack.Login)
        ' These stock and price view types were never set, so their defaults must survive the
        ' round trip.
        Assert.Equal(StockViewTypes.Calculated, usBack.USER_ViewTypeStock)
        Assert.Equal(PriceViewTypes.Client_Price, usBack.USER_ViewTypePrices)
        Assert.NotNull(usBack.StockSetting)
        Assert.NotNull(usBack.DeliveryTimes2Customer)
        ' a <NonSerialized> session value comes back empty
        Assert.Equal(0, usBack.GetHub())

        Dim gs As New GlobalSettingClass
        gs.GLOBAL_EshopName = " Shop "
        gs.SetCountItemForPageUserChange(80)
        Dim gsBack = RoundTrip(gs)
        ' The surrounding spaces of " Shop " are gone after the round trip.
        Assert.Equal("Shop", gsBack.GLOBAL_EshopName)
        Assert.Equal(WebKatalogShowAfterLogin.WelcomePage, gsBack.PageAfterLogin)
        Assert.True(gsBack.getUseDeliveryTimes())
        Assert.NotNull(gsBack.StockView)
        ' The per-page count set to 80 comes back as 0, so it is not carried across serialization.
        Assert.Equal(0, gsBack.GetCountItemForPageUserChange())
        ' the shop's languages: only CZ on, SK read in the Czech catalogue
        Assert.True(gsBack.LocalizationSetting.CZ)
        Assert.False(gsBack.LocalizationSetting.PL)
        ' SK and LT map to the catalogue languages cs and lt respectively.
        Assert.Equal(Enums.TecDocLanguages.cs, gsBack.LocalizationSetting.SK_TD)
        Assert.Equal(Enums.TecDocLanguages.lt, gsBack.LocalizationSetting.LT_TD)
    End Sub

End Class
