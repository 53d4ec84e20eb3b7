' Holds the per-branch on/off switches for the search fields of the B2B e-shop: number, VIN, KBA,
' vehicle, Dorvonia, fulltext and smart search. Each is a Boolean read through the inherited
' GetValueBoolean with its own key and default, and written through SetValueBoolean with the same
' key. Number, vehicle and fulltext search default to True and the rest to False. With nothing
' stored, only those three read as enabled.
Imports System.ComponentModel

Namespace Config.Global.Internet
    <ConfigurableByBranch>
    Public Class EshopV9SearchFieldB2B
        Inherits Configuration(Of EshopV9SearchFieldB2B)

        ''' <summary>
        ''' Grouped under the category "Vyhledávání a zobrazení výsledků", unlike the other switches
        ''' here, so a property grid lists it apart from them.
        ''' </summary>
        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání podle čísel")>
        <Category("Vyhledávání a zobrazení výsledků")>
        <Description("")>
        Public Property IsSearchNumberB2BEnabled As Boolean
            Get
                Return GetValueBoolean(8110530, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110530, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání VIN")>
        <Category("Hledací pole")>
        <Description("(vyžaduje dostupný katalog LAXIMO)")>
        Public Property IsSearchVINB2BEnabled As Boolean
            Get
                ' The catalog requirement in the Description is only displayed text. The setter
                ' stores the flag without looking at catalog availability in EshopV9CatalogsB2B.
                Return GetValueBoolean(8110531, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110531, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání KBA")>
        <Category("Hledací pole")>
        <Description("(vyžaduje dostupný katalog TecDOC)")>
        Public Property IsSearchKBAB2BEnabled As Boolean
            Get
                Return GetValueBoolean(8110532, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110532, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání podle vozidla")>
        <Category("Hledací pole")>
        <Description("(vyžaduje dostupný katalog TecDOC)")>
        Public Property IsSearchVehicleB2BEnabled As Boolean
            Get
                ' Reads as True when unset, whether or not the TecDoc catalog is allowed.
                Return GetValueBoolean(8110533, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110533, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání Dorvonia")>
        <Category("Hledací pole")>
        <Description("(vyžaduje dostupná katalog DORVONIA)")>
        Public Property IsSearchDorvoniaB2BEnabled As Boolean
            Get
                Return GetValueBoolean(8110534, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110534, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání fulltextem")>
        <Category("Hledací pole")>
        <Description("")>
        Public Property IsSearchFulltextB2BEnabled As Boolean
            Get
                ' Fulltext search is on by default, the third of the three switches that default
                ' to True.
                Return GetValueBoolean(8110535, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110535, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit chytré vyhledávání")>
        <Category("Hledací pole")>
        <Description("")>
        Public Property IsSmartSearchB2BEnabled As Boolean
            Get
                ' Key 8110793 lies outside the 8110530 to 8110535 run used by the other switches;
                ' the B2C counterpart is 8110794.
                Return GetValueBoolean(8110793, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110793, value)
            End Set
        End Property

    End Class
End Namespace
