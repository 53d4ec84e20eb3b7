' Holds the per-branch switches for which parts catalogs the B2B e-shop offers. AllowDirectSearch
' is a Boolean. Every other property is an Availabilities value stored as an integer, read through
' the inherited GetValueInteger with default 0 and written through SetValueInteger under the same
' key. The numeric values of Availabilities are what get saved, so that enum's numbering and these
' keys together define the stored data. EshopV9CatalogsB2C mirrors this class setting for setting
' under its own keys, so B2B and B2C are stored independently.
Imports System.ComponentModel
Imports Ixleza.ERP.Entities.WS.Catalog

Namespace Config.Global.Internet
    <ConfigurableByBranch>
    Public Class EshopV9CatalogsB2B
        Inherits Configuration(Of EshopV9CatalogsB2B)

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit přímé hledání")>
        <Category("Dostupné katalogy")>
        <Description("")>
        Public Property AllowDirectSearch As Boolean
            Get
                ' The only Boolean here. With nothing stored it reads as False, so direct search
                ' stays off until enabled.
                Return GetValueBoolean(8110090, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110090, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit TecDoc")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowTecDoc As Availabilities
            Get
                ' The integer is converted implicitly to Availabilities without validation. A
                ' missing setting reads as 0, whichever Availabilities member carries that number.
                Return GetValueInteger(8110547, 0)
            End Get
            Set(value As Availabilities)
                ' The enum is widened to its integer value here, and the key matches the getter's
                ' so the written value is the one read back.
                SetValueInteger(8110547, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Laximo")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowLaximo As Availabilities
            Get
                Return GetValueInteger(8110548, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110548, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Levam")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowLevam As Availabilities
            Get
                ' Keys do not follow declaration order; 8110771 sits between 8110548 and 8110549.
                ' A new property's key has to be checked against every key in the class rather
                ' than taken as the next number.
                Return GetValueInteger(8110771, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110771, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit univerzální díly")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowUniversalParts As Availabilities
            Get
                Return GetValueInteger(8110549, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110549, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Aci")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowAci As Availabilities
            Get
                ' AllowAci, AciRemoteAvailability and AciEmbeddedAvailability are three separate
                ' settings with separate keys, and nothing here makes the Remote or Embedded
                ' values depend on AllowAci.
                Return GetValueInteger(8110552, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110552, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Aci Remote")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AciRemoteAvailability As Availabilities
            Get
                ' Named AciRemoteAvailability here but AllowAciRemote in the B2C class, so code
                ' handling both classes must use each class's own property name.
                Return GetValueInteger(8110553, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110553, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit Aci Embedded")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AciEmbeddedAvailability As Availabilities
            Get
                ' Likewise named AciEmbeddedAvailability here, versus AllowAciEmbedded in the B2C
                ' class.
                Return GetValueInteger(8110674, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110674, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit výprodej")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowSale As Availabilities
            Get
                Return GetValueInteger(8110550, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110550, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit nákladní vozy")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowTruck As Availabilities
            Get
                Return GetValueInteger(8110551, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110551, value)
            End Set
        End Property


        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit motocykly")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowMotorcycles As Availabilities
            Get
                ' The B2C counterpart uses the neighbouring key 8110841. Copying a property
                ' between the two classes therefore needs its key changed too.
                Return GetValueInteger(8110842, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110842, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Povolit TecRMI")>
        <Category("Dostupné katalogy")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AllowTecRMI As Availabilities
            Get
                ' The B2C counterpart of this TecRMI switch is keyed 8110682.
                Return GetValueInteger(8110681, 0)
            End Get
            Set(value As Availabilities)
                SetValueInteger(8110681, value)
            End Set
        End Property

    End Class

End Namespace
