' Stores the settings for the service that the BaseLinker class integrates with: the service
' address, API token, default order status, marketplace password, debug-logging switch and the two
' feed selectors used for export. Every property maps one fixed numeric key to a typed
' GetValue/SetValue call. These keys are too large for Int32, so they are Long literals. The
' address and token carry ConfigurableByBranch, as the class itself does.
Imports System.ComponentModel
Imports System.Drawing.Design

Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia.Config

Namespace Config.Global
    <ConfigurableByBranch()>
    Public Class BaseLinker
        Inherits Configuration(Of BaseLinker)

        ''' <summary>
        ''' The address is stored exactly as entered. The https form named in the description is not
        ''' checked here.
        ''' </summary>
        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Adresa API webové služby"), Category("Obecné")>
        <Description("Adresa API webové služby ve tvaru https://url_adresa")>
        Public Property ServiceURL As String
            Get
                Return Me.GetValueString(77770700001, "")
            End Get
            Set(ByVal value As String)
                Me.SetValueString(77770700001, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("API Token"), Category("Obecné")>
        <Description("API Token pro připojení ke službě BaseLinker")>
        Public Property APIToken As String
            Get
                Return Me.GetValueString(77770700002, "")
            End Get
            Set(ByVal value As String)
                Me.SetValueString(77770700002, value)
            End Set
        End Property

        <Browsable(True)>
        <CustomEditor(CustomEditors.BaseLinkerStatusPropertyEditor)>
        <CustomConverter(CustomConverters.BaseLinkerStatusPropertyConverter)>
        <DisplayName("Výchozí status"), Category("Obecné")>
        <Description("Při vytvoření objednávky v systému BaseLinker bude zapsán tento status")>
        Public Property DefaultStatus As Integer
            Get
                ' DefaultStatus holds an integer status id, chosen through the dedicated status
                ' editor and converter, and -1 is passed as its fallback. The integer is not
                ' range-checked in this class.
                Return Me.GetValueInteger(77770700003, -1)
            End Get
            Set(ByVal value As Integer)
                Me.SetValueInteger(77770700003, value)
            End Set
        End Property

        <DisplayName("Marketplace heslo"), Category("Obecné")>
        <Description("Pro inicializaci implementace Ixleza eshopu do systému Baselinker")>
        Public Property BaselinkerMarketplacePass As String
            Get
                Return Me.GetValueString(77770700004, "")
            End Get
            Set(ByVal value As String)
                Me.SetValueString(77770700004, value)
            End Set
        End Property

        <DisplayName("Debug logování"), Category("Marketplace")>
        <Description("Pro servisní logování požadavků na systém BaseLinker (Pro vývojáře)")>
        Public Property BaselinkerMarketplaceLogging As Boolean
            Get
                ' Logging falls back to False, so request logging stays off until it is switched
                ' on.
                Return Me.GetValueBoolean(77770700005, False)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(77770700005, value)
            End Set
        End Property

        <DisplayName("ID eshopu pro export"), Category("Marketplace")>
        <Description("Načtení produktů z vybraného feeedu z nastavení na skupinových kartách")>
        <CustomConverter(CustomConverters.XMLFeedEshopSelectorConverter)>
        Public Property BaselinkerMarketplaceXMLFeedEshopID As Integer
            Get
                ' The eshop and type selectors both fall back to 1 and are edited through their
                ' own converters. Together they pick which feed supplies the exported products.
                Return Me.GetValueInteger(77770700006, 1)
            End Get
            Set(ByVal value As Integer)
                Me.SetValueInteger(77770700006, value)
            End Set
        End Property

        <DisplayName("ID typu pro export"), Category("Marketplace")>
        <Description("Načtení produktů z vybraného feeedu z nastavení na skupinových kartách")>
        <CustomConverter(CustomConverters.XMLFeedTypeSelectorConverter)>
        Public Property BaselinkerMarketplaceXMLFeedTypeID As Integer
            Get
                Return Me.GetValueInteger(77770700007, 1)
            End Get
            Set(ByVal value As Integer)
                Me.SetValueInteger(77770700007, value)
            End Set
        End Property

    End Class
End Namespace
