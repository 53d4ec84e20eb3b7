' Holds the per-branch switches for which parts catalogs the B2C e-shop offers. It parallels
' EshopV9CatalogsB2B but uses a separate set of keys, so each customer channel is configured on
' its own. AllowDirectSearch is a Boolean that defaults to False. Every other property is an
' Availabilities value kept as an integer through the inherited GetValueInteger and
' SetValueInteger, and it returns 0 when nothing is stored. Each getter and setter pair shares one
' key, and no two properties in this class or in the B2B class share a key.
Imports System.ComponentModel
Imports Ixleza.ERP.Entities.WS.Catalog

Namespace Config.Global.Internet
    <ConfigurableByBranch>
    Public Class EshopV9CatalogsB2C
        Inherits Configuration(Of EshopV9CatalogsB2C)

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit přímé hledání")>
        <Category("Dostupné katalogy")>
        <Description("")>
        Public Property AllowDirectSearch As Boolean
            Get
                ' Key 8110190 differs from the B2B flag's 8110090, so the two direct-search
                ' switches are set independently.
                Return GetValueBoolean(8110190, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110190, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit TecDoc")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowTecDoc As Availabilities
            Get
                ' The conversion has no validation: a stored number that no Availabilities member
                ' defines still comes back, cast to the enum.
                Return GetValueInteger(8110554, 0)
            End Get
            Set(value As Availabilities)
                ' Writes the enum's integer value, so changing the numbering of Availabilities
                ' would reinterpret settings already saved under this key.
                SetValueInteger(8110554, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Laximo")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowLaximo As Availabilities
            Get
                Return GetValueInteger(8110555, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110555, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Levam")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowLevam As Availabilities
            Get
                ' Levam's key 8110770 sits next to the B2B class's 8110771, and keys here are not
                ' sequential. New keys must therefore be checked against both classes.
                Return GetValueInteger(8110770, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110770, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit univerzální díly")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowUniversalParts As Availabilities
            Get
                Return GetValueInteger(8110556, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110556, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Aci")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowAci As Availabilities
            Get
                Return GetValueInteger(8110559, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110559, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Aci Remote")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowAciRemote As Availabilities
            Get
                ' Named AllowAciRemote here, unlike AciRemoteAvailability in the B2B class, and
                ' stored separately under 8110560.
                Return GetValueInteger(8110560, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110560, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Aci Embedded")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowAciEmbedded As Availabilities
            Get
                ' Named AllowAciEmbedded here; the B2B equivalent is AciEmbeddedAvailability under
                ' 8110674.
                Return GetValueInteger(8110675, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110675, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit výprodej")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowSale As Availabilities
            Get
                Return GetValueInteger(8110557, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110557, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit nákladní  vozy")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowTruck As Availabilities
            Get
                ' The default of 0 is passed per property, so an unset truck catalog reads the
                ' same as any other unset catalog in this class.
                Return GetValueInteger(8110558, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110558, value)
            End Set
        End Property


        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit motocykly")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowMotorcycles As Availabilities
            Get
                ' The B2B class uses 8110842 for the same motorcycle setting; this class keeps its
                ' own key 8110841.
                Return GetValueInteger(8110841, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110841, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit TecRMI")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowTecRMI As Availabilities
            Get
                ' Reads as 0 when unset, like every Availabilities setting in this class.
                Return GetValueInteger(8110682, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110682, value)
            End Set
        End Property

    End Class

End Namespace
