' Holds the per-branch on/off switches for the search fields of the B2C e-shop. These are the same
' seven switches as in EshopV9SearchFieldB2B, under their own keys, so each channel is set
' separately. Each property reads a Boolean through the inherited GetValueBoolean with a key and a
' default, and writes it back through SetValueBoolean with that key. Number, vehicle and fulltext
' search read as True when nothing is stored; VIN, KBA, Dorvonia and smart search read as False.
Imports System.ComponentModel

Namespace Config.Global.Internet
    <ConfigurableByBranch>
    Public Class EshopV9SearchFieldB2C
        Inherits Configuration(Of EshopV9SearchFieldB2C)

        ''' <summary>
        ''' Every switch here uses the category "Hledací pole", while the B2B number switch sits in
        ''' a different category, so the two grids group it differently.
        ''' </summary>
        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání podle čísel")>
        <Category("Hledací pole")>
        <Description("")>
        Public Property IsSearchNumberB2CEnabled As Boolean
            Get
                Return GetValueBoolean(8110537, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110537, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání VIN")>
        <Category("Hledací pole")>
        <Description("(vyžaduje dostupný katalog LAXIMO)")>
        Public Property IsSearchVINB2CEnabled As Boolean
            Get
                ' Stored with no check against the LAXIMO availability held in EshopV9CatalogsB2C;
                ' the Description only informs whoever edits it.
                Return GetValueBoolean(8110538, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110538, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání KBA")>
        <Category("Hledací pole")>
        <Description("(vyžaduje dostupný katalog TecDOC)")>
        Public Property IsSearchKBAB2CEnabled As Boolean
            Get
                Return GetValueBoolean(8110539, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110539, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání podle vozidla")>
        <Category("Hledací pole")>
        <Description("(vyžaduje dostupný katalog TecDOC)")>
        Public Property IsSearchVehicleB2CEnabled As Boolean
            Get
                ' True by default, independent of whether the TecDoc catalog is enabled for B2C.
                Return GetValueBoolean(8110540, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110540, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání Dorvonia")>
        <Category("Hledací pole")>
        <Description("(vyžaduje dostupný katalog DORVONIA)")>
        Public Property IsSearchDorvoniaB2CEnabled As Boolean
            Get
                Return GetValueBoolean(8110541, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110541, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazit vyhledávání fulltextem")>
        <Category("Hledací pole")>
        <Description("")>
        Public Property IsSearchFulltextB2CEnabled As Boolean
            Get
                ' Keys 8110537 to 8110542 continue after the B2B run, which ends at 8110535, so
                ' the two ranges do not overlap.
                Return GetValueBoolean(8110542, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110542, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit chytré vyhledávání")>
        <Category("Hledací pole")>
        <Description("")>
        Public Property IsSmartSearchB2CEnabled As Boolean
            Get
                ' Smart search uses 8110794, next to the B2B 8110793, so any new switch needs a
                ' key unused by both classes.
                Return GetValueBoolean(8110794, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110794, value)
            End Set
        End Property

    End Class
End Namespace
