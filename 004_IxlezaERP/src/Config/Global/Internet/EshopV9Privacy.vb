Namespace Config.Global.Internet

    ''' <summary>
    ''' Controls when the shop asks for marketing consent and whether customers may withdraw it
    ''' online.
    ''' </summary>
    <ConfigurableByBranch()>
    Public Class EshopV9Privacy
        Inherits Configuration(Of EshopV9Privacy)

        ''' <summary>
        ''' Each property here stores a Boolean under its own numeric key through GetValueBoolean
        ''' and SetValueBoolean. The second argument to GetValueBoolean is the value returned when
        ''' nothing is stored. A property grid shows the Czech DisplayName and Category, and the
        ''' empty Description gives no help text.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Dotazovat se na marketingový souhlas (při registraci)")>
        <System.ComponentModel.Category("Ochrana soukromí")>
        <System.ComponentModel.Description("")>
        Public Property GDPRMarketingConsentAskForWithinRegistration As Boolean
            Get
                ' Asking is on by default, both at registration and at order.
                Return GetValueBoolean(108110091, True)
            End Get
            Set(value As Boolean)
                ' The setter must use the same key as the getter, 108110091, or a saved value
                ' would never be read back.
                SetValueBoolean(108110091, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Dotazovat se na marketingový souhlas (při objednávce)")>
        <System.ComponentModel.Category("Ochrana soukromí")>
        <System.ComponentModel.Description("")>
        Public Property GDPRMarketingConsentAskForWithinOrder As Boolean
            Get
                ' The keys do not follow property order: this one is 108110093, while the
                ' withdrawal flag below uses 108110092.
                Return GetValueBoolean(108110093, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(108110093, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Umožnit odvolání marketingového souhlasu on-line")>
        <System.ComponentModel.Category("Ochrana soukromí")>
        <System.ComponentModel.Description("")>
        Public Property GDPRMarketingConsentAllowRefuseOnline As Boolean
            Get
                ' Online withdrawal is off unless enabled.
                Return GetValueBoolean(108110092, False)
            End Get
            Set(value As Boolean)
                ' Keep this key apart from the two asking flags, because a shared key would let
                ' one setting overwrite another.
                SetValueBoolean(108110092, value)
            End Set
        End Property

    End Class

End Namespace
