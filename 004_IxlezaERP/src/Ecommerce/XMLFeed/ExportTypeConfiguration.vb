' Holds the settings of one XML product feed export and turns them into and out of a single XML
' element. Its properties carry System.ComponentModel attributes, so a property grid shows them
' with Czech labels in two categories and keeps ID read-only there. The XML property walks the
' public properties by reflection. Reading it writes each value as an attribute of an
' ExportTypeConfiguration element. Assigning it parses such an element and copies each attribute
' back, skipping any that fail. ExportTypeConfigurations joins these elements to persist the whole
' list, and ToString gives a one-line label built from ID, ExportTypeName and GUID.
Imports System.Xml
Imports Ixleza.ERP.Config

Imports System.ComponentModel
Imports System.Drawing.Design

Namespace Ecommerce.XMLFeed

    Public Class ExportTypeConfiguration
        Inherits ConfigurationBase

#Region "Základní informace"

        ''' <summary>
        ''' Starts at -1 and is read-only only in the property grid, so code can still set it.
        ''' ExportTypeConfigurations.List uses it as the SortedList key, so each stored
        ''' configuration needs a distinct value.
        ''' </summary>
        Private _ID As Integer = -1

        <[ReadOnly](True)>
        <DisplayName("ID")>
        <Category("Základní informace")>
        <Description()>
        Public Property ID As Integer
            Get
                Return _ID
            End Get
            Set(value As Integer)
                _ID = value
            End Set
        End Property

        ''' <summary>
        ''' Free text with no format check here; it is written to XML as given and shown in
        ''' parentheses by ToString.
        ''' </summary>
        Private _GUID As String = ""

        <DisplayName("GUID")>
        <Category("Základní informace")>
        <Description()>
        Public Property GUID As String
            Get
                Return _GUID
            End Get
            Set(value As String)
                _GUID = value
            End Set
        End Property

        ''' <summary>
        ''' Selects the feed this configuration produces and drives ExportTypeName; defaults to
        ''' HeurekaCZ.
        ''' </summary>
        Private _ExportType As XmlFeedType = XmlFeedType.HeurekaCZ

        <DisplayName("Typ exportu")>
        <Category("Základní informace")>
        <Description()>
        Public Property ExportType As XmlFeedType
            Get
                Return _ExportType
            End Get
            Set(value As XmlFeedType)
                _ExportType = value
            End Set
        End Property

        <DisplayName("Název typu exportu")>
        <Category("Základní informace")>
        <Description()>
        Public ReadOnly Property ExportTypeName As String
            Get
                ' Maps each listed feed type to its display label; any value not listed, including
                ' a number cast into the enum, falls to the Else branch.
                Select Case ExportType
                    Case XmlFeedType.Zbozi
                        Return "Zbozi.cz"
                    Case XmlFeedType.HeurekaCZ
                        Return "Heureka.cz"
                    Case XmlFeedType.HeurekaSK
                        Return "Heureka.sk"
                    Case XmlFeedType.NajNakupSK
                        Return "Najnakup.sk"
                    Case XmlFeedType.Laximo
                        Return "Laximo"
                    Case XmlFeedType.Google
                        Return "Google"
                    Case XmlFeedType.Facebook
                        Return "Facebook"
                    Case XmlFeedType.CeneoPL
                        Return "Ceneo.pl"
                    Case XmlFeedType.GoogleMerchant
                        Return "Google Merchant"
                    Case XmlFeedType.BaseLinker
                        Return "BaseLinker"

                    Case Else
                        ' This text also reaches ToString, so an unmapped type with ID 5 and GUID
                        ' abc shows as "5:  ! Unknown !  (abc)".
                        Return " ! Unknown ! "
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Defaults to the cs member. Like the other enum settings it is reloaded through
        ''' Enum.Parse, which accepts either a member name or its numeric text.
        ''' </summary>
        Private _URLLanguage As NSCore.Culture.Languages = NSCore.Culture.Languages.cs

        <DisplayName("Jazyk exportované URL adresy")>
        <Category("Základní informace")>
        <Description()>
        Public Property URLLanguage As NSCore.Culture.Languages
            Get
                Return _URLLanguage
            End Get
            Set(value As NSCore.Culture.Languages)
                _URLLanguage = value
            End Set
        End Property

#End Region

#Region "Nastavení exportu"

        ''' <summary>
        ''' Defaults to 50000; nothing in this class checks that it is positive, so zero or negative
        ''' values are stored and saved as given.
        ''' </summary>
        Private _AmountOfProductsPerFile As Integer = 50000

        <DisplayName("Počet produktů na soubor")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property AmountOfProductsPerFile As Integer
            Get
                Return _AmountOfProductsPerFile
            End Get
            Set(value As Integer)
                _AmountOfProductsPerFile = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to -1; like every numeric setting here it is saved and restored without any
        ''' range check.
        ''' </summary>
        Private _TotalAmountOfProducts As Integer = -1

        <DisplayName("Celkový počet produktů")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property TotalAmountOfProducts As Integer
            Get
                Return _TotalAmountOfProducts
            End Get
            Set(value As Integer)
                _TotalAmountOfProducts = value
            End Set
        End Property

        Private _ExportReplaces As Boolean = False

        <DisplayName("Exportovat náhrady do popisu")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property ExportReplaces As Boolean
            Get
                Return _ExportReplaces
            End Get
            Set(value As Boolean)
                _ExportReplaces = value
            End Set
        End Property

        Private _ExportReplacesToName As Boolean = False

        <DisplayName("Exportovat náhrady do názvu")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property ExportReplacesToName As Boolean
            Get
                Return _ExportReplacesToName
            End Get
            Set(value As Boolean)
                _ExportReplacesToName = value
            End Set
        End Property

        Private _ExportOEsOld As Boolean = False

        <DisplayName("Exportovat OE čísla")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property ExportOEsOld As Boolean
            Get
                Return _ExportOEsOld
            End Get
            Set(value As Boolean)
                _ExportOEsOld = value
            End Set
        End Property

        ''' <summary>
        ''' If the XML holds a value that Enum.Parse cannot read, the setter's Catch swallows the
        ''' error and this keeps DoNotExport.
        ''' </summary>
        Private _ExportModels As XMLFeedModelsSetting = XmlFeedModelsSetting.DoNotExport

        <DisplayName("Exportovat modely vozidel do popisu")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property ExportModels As XMLFeedModelsSetting
            Get
                Return _ExportModels
            End Get
            Set(value As XMLFeedModelsSetting)
                _ExportModels = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to a slash padded with spaces; an empty separator is accepted and saved as an
        ''' empty attribute.
        ''' </summary>
        Private _ReplacesSeparator As String = " / "

        <DisplayName("Oddělovač náhrad")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property ReplacesSeparator As String
            Get
                Return _ReplacesSeparator
            End Get
            Set(value As String)
                _ReplacesSeparator = value
            End Set
        End Property

        Private _ExportOECrossy As Boolean = False

        <DisplayName("Zapisovat OE(Crossy) do popisu")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property ExportOECrossy As Boolean
            Get
                Return _ExportOECrossy
            End Get
            Set(value As Boolean)
                _ExportOECrossy = value
            End Set
        End Property

        ''' <summary>
        ''' Holds the comma-separated carrier codes listed in the description as one raw string;
        ''' nothing here splits, trims or checks them against those values.
        ''' </summary>
        Private _Delivery As String = ""

        <DisplayName("Způsob dodání")>
        <Category("Nastavení exportu")>
        <Description(
            "Dopravy oddělené čárkami. Možné hodnoty:" & vbNewLine &
            "1) Zbozi.cz - CESKA_POSTA, DB_SCHENKER, DPD, DHL, DSV, FOFR, GEBRUDER_WEISS, GEIS, GLS, HDS, INTIME, MESSENGER, PPL, TNT, TOPTRANS, UPS, FEDEX, RABEN_LOGISTICS, RHENUS, VLASTNI_PREPRAVA, CESKA_POSTA_NA_POSTU, DPD_PICKUP, GEIS_POINT, GLS_PARCELSHOP, PPL_PARCELSHOP, TOPTRANS_DEPO, ULOZENKA, ZASILKOVNA, VLASTNI_VYDEJNI_MISTA" & vbNewLine &
            "2) Heureka.cz - CESKA_POSTA, CESKA_POSTA_NA_POSTU, CESKA_POSTA_DOPORUCENA_ZASILKA, CSAD_LOGISTIK_OSTRAVA, DPD, DHL, DSV, FOFR, GEBRUDER_WEISS, GEIS, GLS, HDS, INTIME, PPL, SEEGMULLER, TNT, TOPTRANS, UPS, FEDEX, RABEN_LOGISTICS, ZASILKOVNA, DPD_PICKUP, ULOZENKA, VLASTNI_PREPRAVA"
            )>
        Public Property Delivery As String
            Get
                Return _Delivery
            End Get
            Set(value As String)
                _Delivery = value
            End Set
        End Property

        Private _ExportOnlyWithStocks As Boolean = False

        <DisplayName("Exportovat pouze položky se stavem")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property ExportOnlyWithStocks As Boolean
            Get
                Return _ExportOnlyWithStocks
            End Get
            Set(value As Boolean)
                _ExportOnlyWithStocks = value
            End Set
        End Property

        Private _DirectSale As Boolean = False

        <DisplayName("Umožnit prodej přímo v externím katalogu")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property DirectSale As Boolean
            Get
                Return _DirectSale
            End Get
            Set(value As Boolean)
                _DirectSale = value
            End Set
        End Property

        Private _UseIdentifC As Boolean = False

        <DisplayName("Použít identifikátor C")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property UseIdentifC As Boolean
            Get
                Return _UseIdentifC
            End Get
            Set(value As Boolean)
                _UseIdentifC = value
            End Set
        End Property

        ''' <summary>
        ''' Shares XmlFeedNameSetting with DescriptionOfProduct, so both default to DefaultStyle and
        ''' accept the same members.
        ''' </summary>
        Private _NameOfProduct As XmlFeedNameSetting = XmlFeedNameSetting.DefaultStyle

        <DisplayName("Název produktu")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property NameOfProduct As XmlFeedNameSetting
            Get
                Return _NameOfProduct
            End Get
            Set(value As XmlFeedNameSetting)
                _NameOfProduct = value
            End Set
        End Property

        Private _DescriptionOfProduct As XmlFeedNameSetting = XmlFeedNameSetting.DefaultStyle

        <DisplayName("Popis produktu")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property DescriptionOfProduct As XmlFeedNameSetting
            Get
                Return _DescriptionOfProduct
            End Get
            Set(value As XmlFeedNameSetting)
                _DescriptionOfProduct = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other Boolean settings, this one defaults to True.
        ''' </summary>
        Private _MergeStocks As Boolean = True

        <DisplayName("Nerozlišovat stavy na pobočkách a u dodavatelů")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property MergeStocks As Boolean
            Get
                Return _MergeStocks
            End Get
            Set(value As Boolean)
                _MergeStocks = value
            End Set
        End Property

        Private _ProhibitExportEANs As Boolean = False

        <DisplayName("Zakázat exportovat EANy")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property ProhibitExportEANs As Boolean
            Get
                Return _ProhibitExportEANs
            End Get
            Set(value As Boolean)
                _ProhibitExportEANs = value
            End Set
        End Property

        Private _ExportArticleNumAsID As Boolean = False

        <DisplayName("Exportovat kód zboží místo ID (POUZE GoogleMerchant)")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property ExportArticleNumAsID As Boolean
            Get
                Return _ExportArticleNumAsID
            End Get
            Set(value As Boolean)
                _ExportArticleNumAsID = value
            End Set
        End Property

        Private _UseTecDocCodeInName As Boolean = False

        <DisplayName("V názvu nahradit kód zboží kódem TecDocu (jen pro TecDocové zboží)")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property UseTecDocCodeInName As Boolean
            Get
                Return _UseTecDocCodeInName
            End Get
            Set(value As Boolean)
                _UseTecDocCodeInName = value
            End Set
        End Property

        ''' <summary>
        ''' The HH:MM format in the label is not enforced; any text, including an empty string, is
        ''' stored and round-tripped.
        ''' </summary>
        Private _DeliveryTimeDeadline As String = ""

        <DisplayName("Deadline objednávky (HH:MM)")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property DeliveryTimeDeadline As String
            Get
                Return _DeliveryTimeDeadline
            End Get
            Set(value As String)
                _DeliveryTimeDeadline = value
            End Set
        End Property

        ''' <summary>
        ''' A whole number of hours, per its label, defaulting to 0, with no range check.
        ''' </summary>
        Private _DeliveryTime As Integer = 0

        <DisplayName("Doba dodání (počet hodin)")>
        <Category("Nastavení exportu")>
        <Description()>
        Public Property DeliveryTime As Integer
            Get
                Return _DeliveryTime
            End Get
            Set(value As Integer)
                _DeliveryTime = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Hidden from the property grid. Every other public property is serialized through it, and
        ''' both accessors skip it by name so it never serializes itself.
        ''' </summary>
        <Browsable(False)>
        Public Property XML As String
            Get
                Dim doc As New XmlDocument()
                Dim node As XmlAttribute
                Dim Property_Name As String = ""
                Dim root As XmlElement

                root = doc.CreateElement("ExportTypeConfiguration")

                ' GetProperties returns public properties including inherited ones, so properties
                ' from ConfigurationBase and the read-only ExportTypeName are written too.
                ' Attribute order follows reflection order, which the setter does not rely on
                ' because it looks attributes up by name.
                For Each prop_inf In Me.GetType.GetProperties

                    If prop_inf.Name.ToString <> "XML" Then

                        Property_Name = prop_inf.Name.ToString
                        node = doc.CreateAttribute(Property_Name)
                        ' The Object value is implicitly converted to String, which compiles only
                        ' with Option Strict Off. On reload, Boolean and Integer text go through
                        ' Convert.ChangeType and enum text through Enum.Parse.
                        node.Value = prop_inf.GetValue(Me)
                        root.Attributes.Append(node)

                    End If

                Next
                doc.AppendChild(root)

                ' Returns only the element markup with no XML declaration, such as
                ' <ExportTypeConfiguration ID="3" GUID="" .../>, so ExportTypeConfigurations can
                ' drop it into a document fragment.
                Return doc.InnerXml

            End Get
            Set

                ' An empty string leaves every property at its current value.
                If value.Length > 0 Then

                    Dim doc As New XmlDocument()
                    ' Clearing the resolver stops the parser from loading external DTDs or
                    ' entities named in the stored text.
                    doc.XmlResolver = Nothing
                    doc.InnerXml = value

                    ' Each property is restored on its own. A missing attribute makes
                    ' Attributes(...) return Nothing so .Value throws, an unparsable value makes
                    ' Parse or ChangeType throw, and SetValue throws for the setter-less
                    ' ExportTypeName. The Catch drops each such case, and that property keeps its
                    ' previous value.
                    For Each prop_inf In Me.GetType.GetProperties

                        If prop_inf.Name.ToString <> "XML" Then

                            Try

                                Dim type As Type = prop_inf.PropertyType
                                Dim val As String = ""
                                Dim res As Object = Nothing

                                ' SelectSingleNode is evaluated from the document node, so the
                                ' root must be named ExportTypeConfiguration; any other root makes
                                ' every lookup fail and nothing changes.
                                val = doc.SelectSingleNode("ExportTypeConfiguration").Attributes(prop_inf.Name.ToString).Value
                                If type.IsEnum Then
                                    res = [Enum].Parse(type, val)
                                Else
                                    ' Turns text such as "True" or "50000" into a Boolean or
                                    ' Integer, and leaves String properties as the text itself.
                                    res = Convert.ChangeType(val, type)
                                End If
                                prop_inf.SetValue(Me, res)

                            Catch

                            End Try

                        End If

                    Next

                End If

            End Set
        End Property

        Public Overrides Function ToString() As String
            ' For ID 3, type HeurekaSK and GUID abc this gives "3: Heureka.sk (abc)".
            Return ID & ": " & ExportTypeName & " (" & GUID & ")"
        End Function

    End Class

End Namespace
