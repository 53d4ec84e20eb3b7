' Connects the ERP with the BaseLinker service in both directions. The outer class passes the
' configured service URL and API token to its base client. Its shared helpers store and read
' BaseLinker order and package numbers on packing lists, and its instance helpers turn an incoming
' BaseLinker order into contact, branch, transport and net-price data for the caller to build an
' order from. The nested WebController answers BaseLinker's shop-connector calls: ProcessRequest
' checks the password and dispatches on the action. For product lists it goes through GetProducts,
' which validates the configuration, into ExportProducts, which pages a SQL query and builds one
' dictionary per product, and every answer, errors included, is a JSON object serialized with
' Newtonsoft.Json.
Imports System.Reflection
Imports Microsoft.Data.SqlClient
Imports Ixleza.ERP.Accounting
Imports Ixleza.ERP.Company
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Ecommerce.Utils
Imports Ixleza.ERP.Ecommerce.XMLFeed
Imports Ixleza.ERP.Entities.Seo
Imports Ixleza.ERP.Partners
Imports Ixleza.ERP.Validators
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports DateTime = System.DateTime
Imports Ixleza.ElvaLia.SQLClient
Imports SQLCommand = Ixleza.ElvaLia.SQLClient.SQLCommand
Imports Ixleza.ElvaLia.Utils.IO
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Xml


Namespace Transportation.LabelServices

Public Class BaseLinker
    Inherits NSCore.Transportation.LabelServices.BaseLinker

    Public Sub New()
        ' Both values come from the global BaseLinker configuration and are trimmed before the
        ' base client receives them, so stray whitespace in the stored URL or token does not reach
        ' the service.
        MyBase.New(ERP.Config.Configuration(Of Config.Global.BaseLinker).O.ServiceURL.ToString.Trim, ERP.Config.Configuration(Of Config.Global.BaseLinker).O.APIToken.ToString.Trim)
    End Sub

    ''' <summary>
    ''' Handles one incoming shop-connector request: it is built with the log folder and the request
    ''' parameters, and then ProcessRequest is called. The instance keeps the parameter dictionary
    ''' and the description template fields between the methods of that call, and ExportProducts
    ''' overwrites the template fields on every product list request.
    ''' </summary>
    Public Class WebController

        Public Class PairOfManuAndModel
            Public Property Manu As String
            Public Property Model As String
        End Class

        ''' <summary>
        ''' Records which action the request named. It stays _NA when the action is missing or
        ''' unknown, and ProcessRequest reads it only after the status is OK, to choose how the
        ''' result is serialized.
        ''' </summary>
        Private Enum E_Action
            _NA = -1
            Shop_FileVersion = 1
            Shop_SupportedMethods = 2
            Shop_ProductsCategories = 3
            Shop_ProductsList = 4
        End Enum

        ''' <summary>
        ''' Outcome of request handling. Any value other than OK makes ProcessRequest discard the
        ''' collected data and answer with an error object, and each non-OK value except _NA has its
        ''' own error_code in the Finally block.
        ''' </summary>
        Public Enum E_InitStatus
            _NA = -1
            OK = 1
            SYSERR = 2
            BLPASSERR = 3
            NOACTION = 4
            CONFIGERR = 5
        End Enum

        ''' <summary>
        ''' Folder for the debug log. The constructor trims it and makes it end with a slash, so
        ''' Nothing becomes just "/".
        ''' </summary>
        Private iLogPath As String = ""
        ''' <summary>
        ''' Taken from the BaselinkerMarketplaceLogging setting when the controller is built. While
        ''' it is False, DebugLog returns before touching the file system.
        ''' </summary>
        Private iDebugLogging As Boolean = False
        ''' <summary>
        ''' The request parameters by name, kept as the same dictionary instance the caller passed.
        ''' Every lookup checks ContainsKey first, so a missing parameter never throws, and most
        ''' values are wrapped in If(..., "") so that a key present with Nothing reads as an empty
        ''' string.
        ''' </summary>
        Private iRequest As Dictionary(Of String, String)
        ''' <summary>
        ''' Localized product description template, set through PrepareTemplateDescription at the
        ''' start of each product export, before any row is read.
        ''' </summary>
        Private TemplateProductDescription As String = ""
        ''' <summary>
        ''' Per-language description templates. PrepareTemplateDescription replaces this with the
        ''' list from the web-branch configuration when the export uses template descriptions.
        ''' </summary>
        Private TemplateProductDescriptionList As New SortedList(Of Languages, String)

        Public Sub New(LogPath As String, Req As Dictionary(Of String, String))
            ' Nothing is treated as an empty path before trimming.
            iLogPath = If(LogPath, "").Trim
            If Not iLogPath.EndsWith("/") Then iLogPath &= "/"
            iRequest = Req
            iDebugLogging = Ixleza.ERP.Config.Configuration(Of Config.Global.BaseLinker).O.BaselinkerMarketplaceLogging
        End Sub

        ''' <summary>
        ''' Zpracuje request a vrati text vysledku zpracovani. Text je sestaven tak, aby odpovidal pozadavkum Baselinkeru na odpoved dle API.
        ''' </summary>
        Public Function ProcessRequest() As String
            ' The Finally block below assigns Response on each path through it (success, rejection
            ' or a caught exception), so the caller receives a JSON object string.
            Dim Response As String = ""
            Dim _InitStatus As E_InitStatus = E_InitStatus._NA
            Dim SystemError As String = ""
            Dim Action As E_Action = E_Action._NA
            ' Data becomes the JSON body. On success it holds the action's payload; otherwise the
            ' Finally block refills it with the error keys.
            Dim Data As New Dictionary(Of String, Object)

            Try

                Dim BL_Passwd As String = ""
                ' The password is checked before the action is read, so a request without the
                ' right bl_pass gets no_password whatever action it names.
                If (iRequest.ContainsKey("bl_pass")) Then BL_Passwd = iRequest.Item("bl_pass")
                If String.IsNullOrEmpty(BL_Passwd) Then
                    _InitStatus = E_InitStatus.BLPASSERR
                ElseIf BL_Passwd <> ERP.Config.Configuration(Of Config.Global.BaseLinker).O.BaselinkerMarketplacePass Then
                    _InitStatus = E_InitStatus.BLPASSERR
                Else
                    If iRequest.ContainsKey("action") = False Then
                        _InitStatus = E_InitStatus.NOACTION
                    Else
                        ' The action value is trimmed and matched exactly against the four names.
                        ' A present but Nothing value becomes "" and ends in Case Else as
                        ' NOACTION.
                        Select Case If(iRequest.Item("action"), "").Trim()
                            ' Categories are not exported: the action succeeds with an empty Data,
                            ' which serializes as {}.
                            Case "ProductsCategories"
                                Action = E_Action.Shop_ProductsCategories
                                _InitStatus = E_InitStatus.OK
                                Data.Clear()
                            Case "ProductsList"
                                Action = E_Action.Shop_ProductsList
                                ' GetProducts sets the status through its ByRef argument. With
                                ' anything other than OK, the returned products are discarded in
                                ' the Finally block.
                                Data = GetProducts(_InitStatus)
                            Case "SupportedMethods"
                                ' Advertises the supported methods as the keys of the JSON object,
                                ' each with an empty string value. The four keys match the four
                                ' action names handled in this Select.
                                Action = E_Action.Shop_SupportedMethods
                                Data.Add("SupportedMethods", "")
                                Data.Add("FileVersion", "")
                                Data.Add("ProductsList", "")
                                Data.Add("ProductsCategories", "")
                                _InitStatus = E_InitStatus.OK
                            Case "FileVersion"
                                ' standard is added as an Integer, so it serializes as a JSON
                                ' number, while platform and version serialize as strings.
                                Action = E_Action.Shop_FileVersion
                                Data.Add("platform", "Ixleza.Eshop")
                                Data.Add("version", "9")
                                Data.Add("standard", 4)
                                _InitStatus = E_InitStatus.OK
                            Case Else
                                _InitStatus = E_InitStatus.NOACTION
                        End Select
                    End If
                End If

            Catch ex As Exception
                ' The full exception text goes to the debug log and, through SystemError, into the
                ' error_text of the response.
                DebugLog("ERR", ex.ToString)
                _InitStatus = E_InitStatus.SYSERR
                SystemError = ex.ToString
            Finally
                ' Runs after the dispatch whether it finished or threw, so the shape of the answer
                ' depends only on _InitStatus and Action at this point.
                If _InitStatus <> E_InitStatus.OK Then
                    Data.Clear()
                    ' A status without a case here, such as _NA, leaves Data empty, and the answer
                    ' is {}.
                    Select Case _InitStatus
                        Case E_InitStatus.SYSERR
                            Data.Add("error", "true")
                            Data.Add("error_code", "system_error")
                            Data.Add("error_text", SystemError)
                        Case E_InitStatus.BLPASSERR
                            Data.Add("error", "true")
                            Data.Add("error_code", "no_password")
                            Data.Add("error_text", "Password incorrect or empty!!")
                        Case E_InitStatus.NOACTION
                            Data.Add("error", "true")
                            Data.Add("error_code", "unsupported_action")
                            Data.Add("error_text", "Unsupported action!!")
                        Case E_InitStatus.CONFIGERR
                            Data.Add("error", "true")
                            Data.Add("error_code", "config_mission")
                            Data.Add("error_text", "Connector configuration missing!!")
                    End Select
                    ' Default settings serialize the Dictionary as a flat JSON object whose
                    ' property names are the dictionary keys.
                    Dim ResponseSettings As New Newtonsoft.Json.JsonSerializerSettings
                    Dim resp As String = Newtonsoft.Json.JsonConvert.SerializeObject(Data, ResponseSettings)
                    DebugLog("response", resp)
                    Response = resp
                Else
                    Select Case Action
                        Case E_Action.Shop_SupportedMethods, E_Action.Shop_FileVersion, E_Action.Shop_ProductsCategories
                            Dim ResponseSettings As New Newtonsoft.Json.JsonSerializerSettings
                            Dim resp As String = Newtonsoft.Json.JsonConvert.SerializeObject(Data, ResponseSettings)
                            Response = resp
                            DebugLog("response", resp)
                        ' The product list is the only successful answer that is not written to
                        ' the debug log, so the log does not grow with every product of a large
                        ' export.
                        Case E_Action.Shop_ProductsList
                            Dim ResponseSettings As New Newtonsoft.Json.JsonSerializerSettings
                            Response = Newtonsoft.Json.JsonConvert.SerializeObject(Data, ResponseSettings)
                        ' Reached only if the status is OK without a recognised action. The answer
                        ' is then the same as the NOACTION error.
                        Case Else
                            Data.Clear()
                            Data.Add("error", "true")
                            Data.Add("error_code", "unsupported_action")
                            Data.Add("error_text", "Unsupported action!!")
                            Dim ResponseSettings As New Newtonsoft.Json.JsonSerializerSettings
                            Dim resp As String = Newtonsoft.Json.JsonConvert.SerializeObject(Data, ResponseSettings)
                            Response = resp
                            DebugLog("response", resp)
                    End Select
                End If
            End Try
            Return Response
        End Function

        ''' <summary>
        ''' Appends one line of the form "&lt;local time&gt; &lt;Typ&gt;: &lt;Text&gt;" to
        ''' baselinker.txt in the log folder. The writer is opened and closed on each call, and any
        ''' exception, for example a missing folder or a locked file, is swallowed, so logging never
        ''' changes the response.
        ''' </summary>
        Private Sub DebugLog(ByVal Typ As String, ByVal Text As String)
            Try
                If iDebugLogging = False Then Exit Sub
                Dim sw As StreamWriter = IO.File.AppendText(iLogPath & "/baselinker.txt")
                sw.WriteLine(DateTime.Now.ToString & " " & Typ & ": " & Text)
                sw.Close()
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Checks the connector configuration step by step and then delegates to ExportProducts.
        ''' Each failed check sets CONFIGERR and returns an empty dictionary: an eshop or feed type
        ''' ID that is not positive, an unknown eshop ID, an unknown export type ID, no group-type
        ''' configuration under key 1, or an export type other than BaseLinker. ExportProducts'
        ''' dictionary is passed on only when it reports OK.
        ''' </summary>
        Private Function GetProducts(ByRef Status As E_InitStatus) As Dictionary(Of String, Object)
            Try

                Dim XmlProducts As New Dictionary(Of String, Object)

                'Nacteni a kontrola globalni konfigurace
                Dim iEshopID As Integer = Config.Configuration(Of Config.Global.BaseLinker).O.BaselinkerMarketplaceXMLFeedEshopID
                Dim iFeedTypeID As Integer = Config.Configuration(Of Config.Global.BaseLinker).O.BaselinkerMarketplaceXMLFeedTypeID


                If (iEshopID <= 0 Or iFeedTypeID <= 0) Then
                    Status = E_InitStatus.CONFIGERR
                    Return XmlProducts
                End If

                'Nacteni a kontrola Eshop konfigurace
                Dim items As SortedList(Of Integer, EshopConfiguration) = EshopConfigurations.List
                Dim EshopConfig As EshopConfiguration
                If items.ContainsKey(iEshopID) Then
                    EshopConfig = items(iEshopID)
                Else
                    Status = E_InitStatus.CONFIGERR
                    Return XmlProducts
                End If


                'Nacteni a kontrola FeedType konfigurace
                Dim items2 As SortedList(Of Integer, ExportTypeConfiguration) = ExportTypeConfigurations.List
                Dim FeedConfig As ExportTypeConfiguration
                If items2.ContainsKey(iFeedTypeID) Then
                    FeedConfig = items2(iFeedTypeID)
                Else
                    Status = E_InitStatus.CONFIGERR
                    Return XmlProducts
                End If


                'Group pro export
                Dim SkupinaTypuZjisteniPrioritnichSkupin As Integer = 1
                Dim Skupina As GroupsTypeConfiguration
                Dim PreferenceSkupin As SortedList(Of Integer, GroupsTypeConfiguration) = GroupsTypeConfigurations.list
                If PreferenceSkupin.ContainsKey(1) Then
                    Skupina = PreferenceSkupin(1)
                    ' Only the BaseLinker export type is accepted. A feed type configured for any
                    ' other export answers CONFIGERR.
                    Select Case FeedConfig.ExportType
                        Case Ixleza.ERP.Ecommerce.XMLFeed.XmlFeedType.BaseLinker
                            SkupinaTypuZjisteniPrioritnichSkupin = Skupina.BaseLinkerMagazyn
                        Case Else
                            Status = E_InitStatus.CONFIGERR
                            Return XmlProducts
                    End Select
                Else
                    Status = E_InitStatus.CONFIGERR
                    Return XmlProducts
                End If

                'Dplnim 'http/https://
                If EshopConfig.EshopURL.StartsWith("http") = False Then
                    If EshopConfig.SecuredConnection Then
                        EshopConfig.EshopURL = "https://" & EshopConfig.EshopURL

                    Else
                        EshopConfig.EshopURL = "http://" & EshopConfig.EshopURL
                    End If
                End If

                'Odrezu prípadné lomítko na konci:
                If (EshopConfig.EshopURL.EndsWith("/")) Then
                    EshopConfig.EshopURL = EshopConfig.EshopURL.Substring(0, EshopConfig.EshopURL.Length - 1)
                End If
                'Pokud je oddelovač kategorii prázdný nastavim výchozí hodnotu
                If (String.IsNullOrEmpty(FeedConfig.ReplacesSeparator)) Then FeedConfig.ReplacesSeparator = " / "

                ' LocalPathForExport is passed empty. The status that comes back through ByRef
                ' decides whether the products are returned.
                XmlProducts = ExportProducts(EshopConfig, FeedConfig, "", SkupinaTypuZjisteniPrioritnichSkupin, Status)

                If (Status = E_InitStatus.OK) Then
                    Return XmlProducts

                Else
                    Return New Dictionary(Of String, Object)
                End If

            Catch ex As Exception
                DebugLog("ERR", ex.ToString)
                ' An exception in the checks becomes SYSERR. Because SystemError is filled only by
                ' ProcessRequest's own catch, this error and one caught inside ExportProducts
                ' reach the answer as system_error with an empty error_text.
                Status = E_InitStatus.SYSERR
                Return New Dictionary(Of String, Object)

            End Try
        End Function

        ''' <summary>
        ''' Sestaví seznam produktů pro odpověď BaseLinkeru podle filtrů z requestu
        ''' </summary>
        ''' <param name="EshopConfiguration">Konfigurace eshopu</param>
        ''' <param name="ExportTypeConfiguration">Konfigurace exportu</param>
        ''' <param name="LocalPathForExport">Nepoužívá se</param>
        ''' <param name="TypIsInXmlFeed">Definice typu kategorie pro export, výchozí 1</param>
        ''' <param name="Status">Status - návratový kód</param>
        Private Function ExportProducts(ByRef EshopConfiguration As EshopConfiguration, ByRef ExportTypeConfiguration As ExportTypeConfiguration,
                                                     ByVal LocalPathForExport As String, ByVal TypIsInXmlFeed As Integer, ByRef Status As E_InitStatus) As Dictionary(Of String, Object)
            Try

                'Defaultní měna
                Dim CurencyISO As String = ERP.Culture.Currency.Info(Partner.IDCurrency(-1)).Zkratka

                Dim XmlProducts As New Dictionary(Of String, Object)

                Dim CharacterMap As List(Of Ecommerce.Utils.Character) = Ecommerce.Utils.GetCharacterMapForLanguage()


                ' The default order is by product ID, ascending. filter_sort can change both the
                ' column and the direction.
                Dim OrderColumn As String = "ID"
                Dim OrderDirection As String = "ASC"

                If iRequest.ContainsKey("filter_sort") Then
                    ' The direction depends on whether the upper-cased value ends with DESC, and
                    ' the column is what remains after ASC and DESC are removed. For example,
                    ' "name" becomes "NAME", sorted ascending, and maps to PRODUCTNAME.
                    Dim Sort As String = If(iRequest.Item("filter_sort"), "").Trim.ToUpper
                    If Sort.EndsWith("DESC") Then
                        OrderDirection = "DESC"
                    Else
                        OrderDirection = "ASC"
                    End If

                    Sort = If(Sort.Replace("ASC", "").Trim.Replace("DESC", ""), "")

                    ' Only these four names change the column. Each value they map to is a column
                    ' alias of the main SELECT, which an ORDER BY over a DISTINCT query requires,
                    ' so a new sort option must also be selected there. Any other text falls back
                    ' to ID.
                    Select Case Sort
                        Case "ID"
                            OrderColumn = "ID"
                        Case "NAME"
                            OrderColumn = "PRODUCTNAME"
                        Case "QUANTITY"
                            If ExportTypeConfiguration.MergeStocks Then
                                OrderColumn = "QUANTITY_TOTAL"
                            Else
                                OrderColumn = "QUANTITY"
                            End If
                        Case "PRICE"
                            OrderColumn = "MOC"
                        Case Else
                            OrderColumn = "ID"
                    End Select
                End If

                ' Upper bound on rows for the whole answer: 30000 unless filter_limit sets another
                ' value. It becomes the TOP of the main query.
                Dim iFilter_Limit = 30000
                'Pro lepsi zatizeni DB postupne odkazuji stranky a nezatezuji SQL kazdou chvili nad stovky tisic zaznamu
                Dim VnitrniSqlRecord = 10000

                If iRequest.ContainsKey("filter_limit") Then
                    iFilter_Limit = ToInt32(If(iRequest.Item("filter_limit"), ""), 30000)
                End If

                ' -1 means no availability filter. The WHERE builder below acts only on 1
                ' (products in stock) and 0 (products without stock); any other number adds no
                ' condition.
                Dim iFilter_Available As Integer = -1
                If iRequest.ContainsKey("filter_available") Then
                    iFilter_Available = ToInt32(If(iRequest.Item("filter_available"), "").Trim, 0)
                End If

                Dim iFilter_TextName As String = ""
                If iRequest.ContainsKey("filter_name") Then
                    iFilter_TextName = If(iRequest.Item("filter_name"), "").Trim
                End If

                Dim iFilter_SKU As String = ""
                If iRequest.ContainsKey("filter_sku") Then
                    iFilter_SKU = If(iRequest.Item("filter_sku"), "").Trim
                End If

                ' -1 means no ID filter; only positive values are applied.
                Dim iFilter_ID As Integer = -1
                If iRequest.ContainsKey("filter_id") Then
                    iFilter_ID = ToInt32(If(iRequest.Item("filter_id"), "").Trim, 0)
                End If

                Dim iFilter_EAN As String = ""
                If iRequest.ContainsKey("filter_ean") Then
                    iFilter_EAN = If(iRequest.Item("filter_ean"), "").Trim
                End If

                Dim iFilter_Price_From As Decimal = 0
                If iRequest.ContainsKey("filter_price_from") Then
                    Try
                        ' A comma becomes a dot before parsing, so either separator reads as the
                        ' decimal point in any thread culture. When parsing fails, TryParse
                        ' leaves 0. A value of 0 or less adds no price or quantity condition.
                        Decimal.TryParse(If(iRequest.Item("filter_price_from"), "").Trim.Replace(",", "."), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, iFilter_Price_From)
                    Catch ex As Exception
                        iFilter_Price_From = Nothing
                    End Try
                End If

                ' Parsed the same way as filter_price_from. The upper bound is applied only when
                ' it is above 0, so a maximum of 0 never filters anything.
                Dim iFilter_Price_To As Decimal = 0
                If iRequest.ContainsKey("filter_price_to") Then
                    Try
                        Decimal.TryParse(If(iRequest.Item("filter_price_to"), "").Trim.Replace(",", "."), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, iFilter_Price_To)
                    Catch ex As Exception
                        iFilter_Price_To = Nothing
                    End Try
                End If

                ' The quantity bounds use the same parsing and the same rule that 0 or less means
                ' no condition. Which stock column they compare depends on MergeStocks.
                Dim iFilter_Quantity_From As Decimal = 0
                If iRequest.ContainsKey("filter_quantity_from") Then
                    Try
                        Decimal.TryParse(If(iRequest.Item("filter_quantity_from"), "").Trim.Replace(",", "."), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, iFilter_Quantity_From)
                    Catch ex As Exception
                        iFilter_Quantity_From = Nothing
                    End Try
                End If

                Dim iFilter_Quantity_To As Decimal = 0
                If iRequest.ContainsKey("filter_quantity_to") Then
                    Try
                        Decimal.TryParse(If(iRequest.Item("filter_quantity_to"), "").Trim.Replace(",", "."), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, iFilter_Quantity_To)
                    Catch ex As Exception
                        iFilter_Quantity_To = Nothing
                    End Try
                End If

                ' Pages are numbered from 1. A value below 1 becomes 1, and a page beyond the last
                ' one is reset to 1 once the row count is known.
                Dim iFilter_Page As Integer = 1
                If iRequest.ContainsKey("page") Then
                    Try
                        iFilter_Page = ToInt32(If(iRequest.Item("page").Trim(), ""), 1)
                        If (iFilter_Page <= 0) Then iFilter_Page = 1
                    Catch ex As Exception
                        iFilter_Quantity_To = Nothing
                    End Try
                End If

                ' The limit is capped at 30000: for example, filter_limit=50000 gives TOP 30000.
                If iFilter_Limit <= 0 Then iFilter_Limit = -1
                If iFilter_Limit > 30000 Then iFilter_Limit = 30000

                Dim sql_prefix As String = ""
                Dim sql_main As String = ""
                Dim customer_where As String = ""

                ' Variable declarations that open every batch sent below. @IDCurrency takes the
                ' configured system currency as an integer.
                sql_prefix &= "  Declare @IDCustomer int = -2 " & vbCrLf
                sql_prefix &= "  Declare @ExRate Decimal(18, 4) = 1 " & vbCrLf
                sql_prefix &= "  Declare @IDCurrency int = " & CInt(Configuration(Of Config.Global.Currencies.Currency).O.SystemCurrrency) & vbCrLf

                ' @IDs is filled with the top-level (ID_Level 1), ID_Typ 1 products that belong to
                ' the feed, and the main query hangs prices, names, stock and images on these IDs.
                ' The prefix is sent with both the count query and the data query, so the list is
                ' rebuilt for each of them.
                sql_prefix &= "  Declare @IDs dbo.IDsList" & vbCrLf
                sql_prefix &= "                             INSERT INTO @IDs " & vbCrLf
                sql_prefix &= "                             SELECT		SKLAD_Produkty.ID   " & vbCrLf
                sql_prefix &= "                             FROM		SKLAD_Produkty with (nolock)  " & vbCrLf
                sql_prefix &= "			                 LEFT JOIN " & vbCrLf
                sql_prefix &= "			                 SKLAD_CIS_Nazvy with (nolock) ON SKLAD_CIS_Nazvy.ID=SKLAD_Produkty.ID_Nazev "
                ' With a group type above 1, feed membership comes from
                ' SKLAD_Produkty_ExtCatalogs_Groups: the left join plus ExtGroup.ID Is Not null
                ' keeps only products that have a row for that group. Otherwise the product's own
                ' IsInXmlFeed flag decides.
                If TypIsInXmlFeed > 1 Then
                    sql_prefix &= "  Left Join SKLAD_Produkty_ExtCatalogs_Groups ExtGroup with (nolock) ON ExtGroup.ID_Group=" & TypIsInXmlFeed & " And ExtGroup.ID_Skupina=SKLAD_Produkty.ID  " & vbCrLf
                    sql_prefix &= "                             WHERE SKLAD_Produkty.ID_Level = 1 And ExtGroup.ID Is Not null And SKLAD_Produkty.ID_Typ = 1 " & vbCrLf
                Else
                    sql_prefix &= "  WHERE SKLAD_Produkty.ID_Level = 1 AND SKLAD_Produkty.IsInXmlFeed=1 And SKLAD_Produkty.ID_Typ = 1 " & vbCrLf
                End If

                'Created for IDsList
                sql_main &= "    SELECT 
                        DISTINCT TOP " & iFilter_Limit & " IDs.ID,
                        SKLAD_Produkty_Ceny.Cena_Prodejni as MOC,
                        isnull(VATRateVirtualTable.Value, 0) As VAT,
                        SKUPINY.Kod_Zbozi as KODZBOZI,
                        NAZVY.Nazev As PRODUCTNAME,
                        SKUPINY.Nazev_2 as PRODUCTNAME2,
                        SKUPINY.Eshop_Popis As POPIS,                        
                        isNull(SKUPINY.TecDoc_Kod,'') as TecDoc_Code,
                        SKUPINY.TecDoc_Kod_Pair As TecDoc_Code_Pair,
                        SKUPINY.TecDoc_BrandID,
                        SKUPINY.TecDoc_BrandName,
                        isnull(SKUPINY.DINFO_Vaha, 0) As Weight,
                        isnull(SKUPINY.Kod_OE, '') AS Kod_OE,
                        isNull(SKLAD_Produkty_Obrazky.HasImg, 0) As HasImg,
                        isNull(SKLAD_Produkty_Obrazky_URL.HasImgURL, 0) As HasImgURL,
                        isNull(SKLADEM.MJ_Skladem, 0) As QUANTITY,
                        isNull(SklademDodavatele.MJ_Skladem, 0) As QUANTITY_SUPP,
                        isNull(SKLADEM.MJ_Skladem, 0)+isNull(SklademDodavatele.MJ_Skladem,0) As QUANTITY_TOTAL,
                        Case WHEN LEN(isNull(SKUPINY.CarovyKod,''))=0 THEN (SELECT TOP 1 BarCode FROM SKLAD_Produkty_EAN with (nolock) WHERE SKLAD_Produkty_EAN.ID_Skupina=IDs.ID and Archived=0 order by id ASC) ELSE SKUPINY.CarovyKod END BarCode
                        FROM(SELECT ID FROM @IDs) IDs
                        Left Join SKLAD_Produkty SKUPINY with (nolock) ON SKUPINY.ID=IDs.ID  
                        Left Join   SKLAD_Produkty_Ceny with (nolock) ON SKLAD_Produkty_Ceny.ID_Produkt=IDs.ID And SKLAD_Produkty_Ceny.ID_Hladina=0 And isnull(SKLAD_Produkty_Ceny.ID_Area,-1)=-1 
                        Left Join SKLAD_CIS_Nazvy NAZVY with (nolock) ON NAZVY.ID = SKUPINY.ID_Nazev
                        Left Join(" & SQLVat.VATRateVirtualTable(Nothing) & ") VATRateVirtualTable ON VATRateVirtualTable.ID = SKUPINY.ID_SazbaDPH
                        Left Join SKLAD_Produkty_EAN with (nolock) ON SKLAD_Produkty_EAN.ID_Skupina = IDs.ID
                        Left Join(   SELECT      ID_Produkt,
                                    SUM(CASE WHEN LEN(Obrazek_Nazev) > 0 Then 1 Else 0 End) AS HasImg 
                                    From SKLAD_Produkty_Obrazky          with (nolock) 
                                    Group By ID_Produkt 
                                    ) SKLAD_Produkty_Obrazky ON SKLAD_Produkty_Obrazky.ID_Produkt = IDs.ID
                        Left Join(   SELECT      ID_Produkt,
                                    SUM(CASE WHEN LEN(Obrazek_URL) > 0 Then 1 Else 0 End) AS HasImgURL 
                                    From SKLAD_Produkty_Obrazky with (nolock) 
                                    Group By ID_Produkt 
                                    ) SKLAD_Produkty_Obrazky_URL ON SKLAD_Produkty_Obrazky_URL.ID_Produkt = IDs.ID
                        Left Join(   SELECT      SUM(isnull(MJ_Skladem, 0)) AS MJ_Skladem, ID_Skupina 
                                    From SYSTEM_Kontakty_Dodavatele_StavSkladu with (nolock) 
                                    Group By ID_Skupina) SklademDodavatele ON SklademDodavatele.ID_Skupina = IDs.ID 
                        Left Join(Select SKLAD_Produkty.ID_Parent,
                                    SUM(SKLAD_Karty.MJ_FIFO) - SUM(SKLAD_Karty.MJ_Rezervace) As MJ_Skladem 
                                    From SKLAD_Produkty      With (nolock) 
                                    Join SKLAD_Karty         With (nolock) On SKLAD_Karty.ID_Produkt = SKLAD_Produkty.ID 
                                    Group By SKLAD_Produkty.ID_Parent ) SKLADEM On SKLADEM.ID_Parent = IDs.ID " & vbCrLf

                ' Conditions are collected here and appended after the joins. Each builder starts
                ' with WHERE while the string is still empty and with AND otherwise, so the
                ' filters can be combined in any mix.
                Dim tmp_where As String = ""

                ' With MergeStocks, the availability test uses warehouse plus supplier stock;
                ' without it, only the warehouse stock. The unmerged in-stock test has no isnull,
                ' so a product without stock cards (NULL) does not pass it.
                Select Case iFilter_Available
                    Case 1
                        If (ExportTypeConfiguration.MergeStocks) Then
                            tmp_where &= " Where isnull(SklademDodavatele.MJ_Skladem, 0) + isnull(SKLADEM.MJ_Skladem, 0) > 0 "
                        Else
                            tmp_where &= " WHERE SKLADEM.MJ_Skladem>0 "
                        End If
                    Case 0
                        If (ExportTypeConfiguration.MergeStocks) Then
                            tmp_where &= " WHERE isnull(SklademDodavatele.MJ_Skladem, 0)+isnull(SKLADEM.MJ_Skladem, 0)= 0 "
                        Else
                            tmp_where &= " WHERE isnull(SKLADEM.MJ_Skladem, 0)=0 "
                        End If
                End Select

                ' The ID is an Integer, so it is concatenated as plain digits.
                If iFilter_ID > 0 Then
                    If tmp_where.Length <= 0 Then
                        tmp_where = " WHERE IDs.ID=" & iFilter_ID
                    Else
                        tmp_where &= " And IDs.ID=" & iFilter_ID
                    End If
                End If

                ' The EAN, name and SKU filters are prefix matches bound as parameters: "ABC"
                ' matches values starting with ABC. The parameters are added to the command only
                ' under the same non-empty conditions, so the two places must stay in step or the
                ' query refers to an undeclared variable.
                If iFilter_EAN.Length > 0 Then
                    If tmp_where.Length <= 0 Then
                        tmp_where &= " WHERE Barcode Like @FilterEAN + '%'"
                    Else
                        tmp_where &= " AND Barcode LIKE @FilterEAN + '%'"
                    End If
                End If

                If iFilter_TextName.Length > 0 Then
                    If tmp_where.Length <= 0 Then
                        tmp_where &= " WHERE NAZVY.Nazev LIKE @FilterName + '%'"
                    Else
                        tmp_where &= " AND NAZVY.Nazev LIKE @FilterName + '%'"
                    End If
                End If

                If iFilter_SKU.Length > 0 Then
                    If tmp_where.Length <= 0 Then
                        tmp_where &= " WHERE SKUPINY.Kod_Zbozi LIKE @FilterSKU + '%'"
                    Else
                        tmp_where &= " AND SKUPINY.Kod_Zbozi LIKE @FilterSKU + '%'"
                    End If
                End If

                ' Decimal.ToString follows the thread culture, so a comma is turned back into a
                ' dot for SQL. For example, 12,5 under a comma culture becomes 12.5.
                If iFilter_Price_From > 0 Then
                    If tmp_where.Length <= 0 Then
                        tmp_where &= " WHERE SKLAD_Produkty_Ceny.Cena_Prodejni>=" & iFilter_Price_From.ToString.Replace(",", ".")
                    Else
                        tmp_where &= " AND SKLAD_Produkty_Ceny.Cena_Prodejni>=" & iFilter_Price_From.ToString.Replace(",", ".")
                    End If
                End If

                If iFilter_Price_To > 0 Then
                    If tmp_where.Length <= 0 Then
                        tmp_where &= " WHERE SKLAD_Produkty_Ceny.Cena_Prodejni<=" & iFilter_Price_To.ToString.Replace(",", ".")
                    Else
                        tmp_where &= " AND SKLAD_Produkty_Ceny.Cena_Prodejni<=" & iFilter_Price_To.ToString.Replace(",", ".")
                    End If
                End If

                ' With MergeStocks, the quantity bounds test warehouse plus supplier stock, which
                ' matches the QUANTITY_TOTAL that is exported. Without it they test only the
                ' warehouse stock, which matches QUANTITY.
                If (ExportTypeConfiguration.MergeStocks) Then
                    If iFilter_Quantity_From > 0 Then
                        If tmp_where.Length <= 0 Then
                            tmp_where &= " WHERE (isnull(SKLADEM.MJ_Skladem, 0)+isnull(SklademDodavatele.MJ_Skladem, 0))>=" & iFilter_Quantity_From.ToString.Replace(",", ".")
                        Else
                            tmp_where &= " AND (isnull(SKLADEM.MJ_Skladem, 0)+isnull(SklademDodavatele.MJ_Skladem, 0))>=" & iFilter_Quantity_From.ToString.Replace(",", ".")
                        End If
                    End If

                    If iFilter_Quantity_To > 0 Then
                        If tmp_where.Length <= 0 Then
                            tmp_where &= " WHERE (isnull(SKLADEM.MJ_Skladem, 0)+isnull(SklademDodavatele.MJ_Skladem, 0))<=" & iFilter_Quantity_To.ToString.Replace(",", ".")
                        Else
                            tmp_where &= " AND (isnull(SKLADEM.MJ_Skladem, 0)+isnull(SklademDodavatele.MJ_Skladem, 0))<=" & iFilter_Quantity_To.ToString.Replace(",", ".")
                        End If
                    End If
                Else
                    ' This lower bound has no isnull, so any positive minimum excludes a product
                    ' with no stock cards, because NULL never satisfies >=.
                    If iFilter_Quantity_From > 0 Then
                        If tmp_where.Length <= 0 Then
                            tmp_where &= " WHERE SKLADEM.MJ_Skladem>=" & iFilter_Quantity_From.ToString.Replace(",", ".")
                        Else
                            tmp_where &= " AND SKLADEM.MJ_Skladem>=" & iFilter_Quantity_From.ToString.Replace(",", ".")
                        End If
                    End If

                    If iFilter_Quantity_To > 0 Then
                        If tmp_where.Length <= 0 Then
                            tmp_where &= " WHERE isnull(SKLADEM.MJ_Skladem, 0)<=" & iFilter_Quantity_To.ToString.Replace(",", ".")
                        Else
                            tmp_where &= " AND isnull(SKLADEM.MJ_Skladem, 0)<=" & iFilter_Quantity_To.ToString.Replace(",", ".")
                        End If
                    End If

                End If

                ' TOP keeps the first rows of the requested order, so a limit returns, for example,
                ' the cheapest products and not any of them.
                sql_main &= " " & tmp_where & " ORDER BY " & OrderColumn & " " & OrderDirection

                ' Refreshes the description template fields for this export before any row is
                ' read.
                TemplateProductDescription = PrepareTemplateDescription(EshopConfiguration, ExportTypeConfiguration)

                Dim it As Integer = 0
                Dim Pages As Integer = 1
                ' One command carries the filter parameters for both the count query and the data
                ' query, so they are added once here.
                Using Cmd As New SQLCommand
                    If iFilter_EAN.Length > 0 Then Cmd.AddParameter("@FilterEAN", SqlDbType.NVarChar, iFilter_EAN)
                    If iFilter_TextName.Length > 0 Then Cmd.AddParameter("@FilterName", SqlDbType.NVarChar, iFilter_TextName)
                    If iFilter_SKU.Length > 0 Then Cmd.AddParameter("@FilterSKU", SqlDbType.NVarChar, iFilter_SKU)

                    Cmd.CommandTimeout = 6000 '100 minut timeout pro SQL Query

                    'Zjistim celkovy pocet zaznamu a kolikrat budu vyber spoustet
                    Dim RowCountAll As Integer = 0
                    ' The count runs the full prefix and main query, including TOP and the
                    ' filters, so RowCountAll never exceeds the row limit.
                    Cmd.CommandText = sql_prefix
                    Cmd.CommandText &= " SELECT COUNT(*) FROM (" & sql_main & ") DBL"
                    RowCountAll = Cmd.ScalarInt32(0)
                    Cmd.CommandTimeout = 6000 '100 minut timeout pro SQL Query
                    ' Paging example: 25000 rows give 25000 \ 10000 = 2, plus one page for the
                    ' remaining 5000, so 3 pages. Page 3 skips 20000 rows and fetches the last
                    ' 5000, and a request for page 4 falls back to page 1. With the 30000 cap
                    ' there are at most 3 pages.
                    If RowCountAll > VnitrniSqlRecord Then
                        'Zjistim odkazovani na casti
                        Pages = (RowCountAll \ VnitrniSqlRecord)
                        If RowCountAll Mod VnitrniSqlRecord > 0 Then Pages += 1
                        If iFilter_Page > Pages Then iFilter_Page = 1
                        Cmd.CommandText = sql_prefix
                        Cmd.CommandText &= " SELECT * FROM (" & sql_main & ") DBL ORDER BY " & OrderColumn & " " & OrderDirection
                        Cmd.CommandText &= " OFFSET " & ((VnitrniSqlRecord * (iFilter_Page - 1))) & " ROWS FETCH NEXT " & VnitrniSqlRecord & " ROWS ONLY "
                    Else
                        'Vysledek je mensi nez jedna nahrávka vse udelam na jeden pruchod
                        Cmd.CommandText = sql_prefix
                        ' Pages stays 1 here, and that is the value the answer reports.
                        Cmd.CommandText &= " SELECT * FROM (" & sql_main & ") DBL ORDER BY " & OrderColumn & " " & OrderDirection
                    End If


#Region "Hlavni smycka"

                    ' Each row becomes one product entry. Rows that fail the checks at the end of
                    ' the loop are read but not added.
                    While (Cmd.Read())
                        it += 1

                        ' VAT is sent as a number, while price, quantity and weight are sent as
                        ' strings with a dot as the decimal separator.
                        Dim iVAT As Double = Cmd.Reader("VAT", 0)
                        Dim dMOC As Double = Cmd.Reader("MOC", 0)
                        Dim iProductID As Integer = Cmd.Reader("ID", -1)
                        Dim sProductCode As String = Cmd.Reader("KODZBOZI", "").ToString.Trim
                        Dim iTecDoc_BrandID As Integer = Cmd.Reader("TecDoc_BrandID", -1)
                        Dim sTecDoc_BrandName As String = Cmd.Reader("TecDoc_BrandName", "").ToString

                        ' The image count is read as text and then parsed; only a positive count
                        ' adds the images key below.
                        Dim iHasImg As Integer = ToInt32(Cmd.Reader("HASIMG", 0).ToString, 0)
                        Dim iHasImgURL As Integer = ToInt32(Cmd.Reader("HASIMGURL", 0).ToString, 0)

                        Dim TecDoc_Code As String = Cmd.Reader("TecDoc_Code", "")
                        Dim TecDoc_Code_Pair As String = Cmd.Reader("TecDoc_Code_Pair", "")

                        Dim sProductName As String = Cmd.Reader("PRODUCTNAME", "").ToString()
                        Dim sProductName2 As String = Cmd.Reader("PRODUCTNAME2", "").ToString()

                        Dim sProductURL As String = GenerateURLToProduct(EshopConfiguration.EshopVersion, ExportTypeConfiguration.URLLanguage, EshopConfiguration.EshopURL, iProductID, sProductCode, iTecDoc_BrandID, sTecDoc_BrandName, TecDoc_Code_Pair, sProductName)


                        Dim Kod_CarovyKod As String = Cmd.Reader("BarCode", "").ToString.Trim
                        Kod_CarovyKod = Kod_CarovyKod.Trim

                        Dim Product_Weight As Decimal = Cmd.Reader("Weight", 0)

                        Dim sOE As String = Cmd.Reader("Kod_OE", "").ToString

                        Dim sPopis As String = Cmd.Reader("POPIS", "").ToString

                        ' Both stock figures are read as text with any comma turned into a dot.
                        ' Which one is exported depends on MergeStocks.
                        Dim QUANTITY As String = Cmd.Reader("QUANTITY", 0).ToString.Replace(",", ".")
                        Dim QUANTITYTOTAL As String = Cmd.Reader("QUANTITY_TOTAL", 0).ToString.Replace(",", ".")

                        ' GetNameSpecific returns "" when it fails, and such a product is then
                        ' left out by the name check at the end of the loop.
                        Dim NameSpecific = GetNameSpecific(sProductName, sProductName2, sTecDoc_BrandName, ExportTypeConfiguration.UseTecDocCodeInName, sProductCode, TecDoc_Code, EshopConfiguration, ExportTypeConfiguration)
                        Dim ProductData As New Dictionary(Of String, Object)


                        ' With ProhibitExportEANs, the ean key is still sent, only with an empty
                        ' value.
                        If ExportTypeConfiguration.ProhibitExportEANs = False Then
                            ProductData.Add("ean", Kod_CarovyKod)
                        Else
                            ProductData.Add("ean", "")
                        End If

                        ProductData.Add("sku", sProductCode)
                        ProductData.Add("name", NameSpecific)
                        ' man_name, weight and description are optional keys, added only for a
                        ' non-empty brand, a positive weight and a non-blank description. A weight
                        ' of 1,25 under a comma culture is sent as "1.25".
                        If sTecDoc_BrandName.Length > 0 Then ProductData.Add("man_name", sTecDoc_BrandName)
                        If (Product_Weight > 0) Then ProductData.Add("weight", Product_Weight.ToString.Replace(",", "."))
                        ProductData.Add("tax", iVAT)

                        If If(sPopis, "").Trim.Length > 0 Then ProductData.Add("description", sPopis)
                        ' The image is the product's stored image as the shop serves it by the
                        ' product's ID (type 3 is Image.ImageTypes.Product), not its page link.
                        If iHasImg > 0 Then
                            Dim tmpImg As New List(Of String)
                            tmpImg.Add(EshopConfiguration.EshopURL & "/Image.ashx?type=3&id=" & iProductID)
                            ProductData.Add("images", tmpImg)
                        End If

                        Dim sQuantity = "0"

                        If (ExportTypeConfiguration.MergeStocks) Then
                            sQuantity = QUANTITYTOTAL
                        Else
                            sQuantity = QUANTITY
                        End If

                        ProductData.Add("quantity", sQuantity.ToString.Replace(",", "."))

                        ' Double.ToString also follows the thread culture, so a price of 1234,5
                        ' under a comma culture is sent as "1234.5".
                        ProductData.Add("price", dMOC.ToString.Replace(",", "."))

                        ' A product is added only with a non-blank name, a positive ID, a positive
                        ' price and an ID not yet present, so a repeated ID keeps its first row.
                        ' The dictionary has String keys, so the Integer ID is converted and the
                        ' JSON object is keyed by the ID's digits.
                        If If(NameSpecific, "").Trim.Length > 0 And iProductID > 0 And XmlProducts.ContainsKey(iProductID) = False And dMOC > 0 Then
                            XmlProducts.Add(iProductID, ProductData)
                        End If

                    End While
#End Region

                    ' The pages key sits beside the product keys, so an empty result still answers
                    ' {"pages":1}.
                    XmlProducts.Add("pages", Pages)

                End Using


                ' OK is set only after the whole loop has finished. An exception anywhere above
                ' returns SYSERR and an empty dictionary instead of a partial list.
                Status = E_InitStatus.OK
                Return XmlProducts

            Catch ex As Exception
                DebugLog("ERR", ex.ToString)
                Status = E_InitStatus.SYSERR
                Return New Dictionary(Of String, Object)
            End Try

        End Function

        ''' <summary>
        ''' Strips accents by decomposing to FormD and dropping the non-spacing marks. Ł and ł have
        ''' no decomposition, so they are replaced by hand: for example, Żółw becomes Zolw.
        ''' </summary>
        Private Function RemoveDiacritics(s As String) As String
            s = s.Normalize(NormalizationForm.FormD).Replace("Ł", "L").Replace("ł", "l")
            Dim sb As New StringBuilder
            For i = 0 To s.Length - 1
                If CharUnicodeInfo.GetUnicodeCategory(s(i)) <> UnicodeCategory.NonSpacingMark Then
                    sb.Append(s(i))
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Reverses EncodeSpecialChars token by token.
        ''' </summary>
        Private Function DecodeSpecialChars(ByVal text As String) As String
            text = text.Replace("[plus]", "+")
            text = text.Replace("[slash]", "/")
            text = text.Replace("[bslash]", "\")
            text = text.Replace("[amp]", "&")
            text = text.Replace("[spc]", " ")
            text = text.Replace("[at]", "@")
            text = text.Replace("[tilda]", "~")
            text = text.Replace("[exclmrk]", "!")
            Return text
        End Function
        ''' <summary>
        ''' Replaces eight URL-sensitive characters with bracketed tokens. The tokens contain none
        ''' of the replaced characters, so the order of the replacements does not matter: "A/B C"
        ''' becomes "A[slash]B[spc]C".
        ''' </summary>
        Private Function EncodeSpecialChars(ByVal text As String) As String
            text = text.Replace("+", "[plus]")
            text = text.Replace("/", "[slash]")
            text = text.Replace("\", "[bslash]")
            text = text.Replace("&", "[amp]")
            text = text.Replace(" ", "[spc]")
            text = text.Replace("@", "[at]")
            text = text.Replace("~", "[tilda]")
            text = text.Replace("!", "[exclmrk]")
            Return text
        End Function


        ''' <summary>
        ''' Builds the shop link for a product from the eshop version and the language. Version 8
        ''' links use /code/ with the encoded brand and code. Version 9 links use the language code,
        ''' a localized catalog path and TextToUrlFormat slugs of the name, brand and code, ending
        ''' with the ID. Any other version gives an empty string.
        ''' </summary>
        Private Function GenerateURLToProduct(ByVal EshopVersion As Ecommerce.Version, ByVal Language As Languages, EshopURL As String, ProductID As Integer, ProductCode As String, ProductBrandID As Integer, ProductBrandName As String, ProductTecDocCodePair As String, ProductName As String) As String
            Dim CharacterMap As List(Of Ecommerce.Utils.Character) = Ecommerce.Utils.GetCharacterMapForLanguage()

            Dim url As String = ""

            Select Case EshopVersion

                Case Ecommerce.Version.Version8
                    ' For brand "AB", code "X 1" and ID 5 this yields
                    ' <EshopURL>/code/AB%5Bvb%5DX%5Bspc%5D1?id=5, because the tokens' brackets are
                    ' percent-encoded before the query string is added.
                    url = EshopURL & "/code/" & EncodeSpecialChars(ProductBrandName) & "[vb]" & EncodeSpecialChars(ProductCode)
                    url = url.Replace("[", "%5B")
                    url = url.Replace("]", "%5D")
                    url &= "?id=" & ProductID
                    ' Diacritics are removed from the whole link, the eshop URL included, after
                    ' the percent-encoding.
                    url = RemoveDiacritics(url)

                Case Ecommerce.Version.Version9
                    ' Each listed language has its own catalog and detail path segments; any other
                    ' language uses feed-link.
                    Select Case Language
                        Case Languages.cs
                            url = EshopURL & "/" & Language.ToString & "/katalog/detail-zbozi/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID

                        Case Languages.en
                            url = EshopURL & "/" & Language.ToString & "/catalog/product-detail/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID

                        Case Languages.pl
                            url = EshopURL & "/" & Language.ToString & "/katalog/szczegoly-produktu/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID

                        Case Languages.ru
                            url = EshopURL & "/" & Language.ToString & "/katalog/detail-tovar/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID

                        Case Languages.de
                            url = EshopURL & "/" & Language.ToString & "/katalog/detail-der-ware/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID

                        Case Languages.hu
                            url = EshopURL & "/" & Language.ToString & "/katalogus/az-aru-reszletei/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID

                        Case Languages.sk
                            url = EshopURL & "/" & Language.ToString & "/katalog/informacija-o-produkte/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID

                        Case Languages.fr
                            url = EshopURL & "/" & Language.ToString & "/catalogue/detail-de-produit/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID

                        Case Languages.sr
                            url = EshopURL & "/" & Language.ToString & "/katalog/detajl-blago/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID

                        Case Else
                            url = EshopURL & "/" & Language.ToString & "/feed-link/" & TextToUrlFormat(ProductName, CharacterMap) & "/" & TextToUrlFormat(ProductBrandName, CharacterMap) & "/" & TextToUrlFormat(ProductCode, CharacterMap) & "/" & ProductID
                    End Select

            End Select

            Return url

        End Function

        ''' <summary>
        ''' Fills %%name%% placeholders in a template in two passes. The first pass puts in the
        ''' values from the arguments and from tags. The second blanks a fixed set of placeholders
        ''' that are still present, for example ones brought in by substituted values, or %%date%%
        ''' and %%desc%%, which the first pass does not fill. Finally, %%%% is removed and runs of
        ''' spaces are shortened.
        ''' </summary>
        Public Function TagDecode(ByVal text As String, ByVal tags As CurrentLanguageTags, page As String, premium As String, title As String, title2 As String, tecdocTitle As String, brand As String,
                                manufacturer As String, model As String, engine As String, constructionGroup As String, price As String, note As String, code As String, tecdocCode As String, dateCreate As String, pageId As String) As String
            Dim LanguageTitles As String = String.Empty
            text = text.Replace("%%premium%%", premium)
            ' Each placeholder includes both percent pairs, so %%title%% does not touch %%title2%%
            ' and %%email%% does not touch %%email2%%.
            text = text.Replace("%%eshop%%", tags.Eshop).Replace("%%page%%", page).Replace("%%title%%", title).Replace("%%title2%%", title2)
            text = text.Replace("%%email%%", tags.Email).Replace("%%email2%%", tags.Email2).Replace("%%phone%%", tags.Phone).Replace("%%phone2%%", tags.Phone2)
            text = text.Replace("%%street%%", tags.Street).Replace("%%street2%%", tags.Street2).Replace("%%address%%", tags.Address).Replace("%%address2%%", tags.Address2).Replace("%%city%%", tags.City).Replace("%%city2%%", tags.City2)
            text = text.Replace("%%region%%", tags.Region).Replace("%%region2%%", tags.Region2).Replace("%%zipcode%%", tags.ZipCode)
            text = text.Replace("%%sep%%", tags.Sep).Replace("%%sep2%%", tags.Sep2).Replace("%%pageid%%", pageId)

            text = text.Replace("%%brand%%", brand).Replace("%%manufacturer%%", manufacturer).Replace("%%tecdoctitle%%", tecdocTitle).Replace("%%code%%", code).Replace("%%tecdoccode%%", tecdocCode).Replace("%%model%%", model).Replace("%%engine%%", engine).Replace("%%constructiongroup%%", constructionGroup)
            text = text.Replace("%%datecreate%%", dateCreate).Replace("%%price%%", price).Replace("%%note%%", note)

            text = text.Replace("%%var1%%", tags.CustomVariable.Variable1)
            text = text.Replace("%%var2%%", tags.CustomVariable.Variable2)
            text = text.Replace("%%var3%%", tags.CustomVariable.Variable3)
            text = text.Replace("%%var4%%", tags.CustomVariable.Variable4)
            text = text.Replace("%%var5%%", tags.CustomVariable.Variable5)
            text = text.Replace("%%currentyear%%", tags.CurrentYear).Replace("%%currentmonth%%", tags.CurrentMonth).Replace("%%currentmonthname%%", tags.CurrentMonthName).Replace("%%currentday%%", tags.CurrentDay)

            text = text.Replace("%%premium%%", premium)
            text = text.Replace("%%eshop%%", "").Replace("%%page%%", "").Replace("%%title%%", "").Replace("%%title2%%", "")
            text = text.Replace("%%email%%", "").Replace("%%email2%%", "").Replace("%%phone%%", "").Replace("%%phone2%%", "").Replace("%%address%%", "").Replace("%%address2%%", "").Replace("%%city%%", "").Replace("%%city2%%", "").Replace("%%zipcode%%", "").Replace("%%region%%", "").Replace("%%region2%%", "")
            text = text.Replace("%%sep%%", "").Replace("%%sep2%%", "").Replace("%%pageid%%", "")

            text = text.Replace("%%brand%%", "").Replace("%%manufacturer%%", "").Replace("%%tecdoctitle%%", "").Replace("%%model%%", "").Replace("%%engine%%", "").Replace("%%constructiongroup%%", "")
            text = text.Replace("%%date%%", "").Replace("%%price%%", "").Replace("%%desc%%", "")

            'custom variables
            text = text.Replace("%%var1%%", "")
            text = text.Replace("%%var2%%", "")
            text = text.Replace("%%var3%%", "")
            text = text.Replace("%%var4%%", "")
            text = text.Replace("%%var5%%", "")

            'current date
            text = text.Replace("%%currentyear%%", "").Replace("%%currentmonth%%", "").Replace("%%currentmonthname%%", "").Replace("%%currentday%%", "")
            ' Example of the shortening: five spaces become two after the four-space replacement,
            ' and one after the two-space replacement.
            text = text.Replace("%%%%", "").Replace("    ", " ").Replace("   ", " ").Replace("  ", " ")
            Return text
        End Function

        ''' <summary>
        ''' Returns the description template for the export language, falling back to the hidden
        ''' entry, when the eshop has a web branch (WebBranch above -1) and the export uses template
        ''' descriptions. Otherwise it returns an empty string.
        ''' </summary>
        Public Function PrepareTemplateDescription(ByVal EshopConfiguration As EshopConfiguration, ByVal ExportTypeConfiguration As ExportTypeConfiguration) As String
            TemplateProductDescriptionList.Clear()
            If EshopConfiguration.WebBranch > -1 And ExportTypeConfiguration.DescriptionOfProduct = XmlFeedNameSetting.Template Then
                TemplateProductDescriptionList = Configuration(Of Config.Global.Internet.EshopV9).O(EshopConfiguration.WebBranch).ExternalTools.BaseLinker.ProductDescription
                Return GetLocalizedTranslate(TemplateProductDescriptionList, ExportTypeConfiguration.URLLanguage)
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' Builds the exported product name. With a web branch and template naming, the branch's
        ''' BaseLinker name template for the export language goes through TagDecode with title,
        ''' title2, brand and code filled in. Otherwise the name is the two name parts, then the
        ''' brand unless it is already contained, then the TecDoc code when configured. Any
        ''' exception is logged and gives an empty name.
        ''' </summary>
        Public Function GetNameSpecific(Nazev As String, NazevDodatecny As String, BrandName As String, PouzitVNazvuTDKod As Boolean, KodZbozi As String, TecDocCode As String, EshopConfiguration As EshopConfiguration, ExportTypeConfiguration As ExportTypeConfiguration) As String
            Try
                Dim CodeName As String = Nazev
                Dim TemplateProductNameList As New SortedList(Of Languages, String)
                Dim PageTitle As String = ""
                Dim tags As New CurrentLanguageTags

                If EshopConfiguration.WebBranch > -1 And ExportTypeConfiguration.NameOfProduct = Ecommerce.XMLFeed.XmlFeedNameSetting.Template Then
                    TemplateProductNameList = Configuration(Of Config.Global.Internet.EshopV9).O(EshopConfiguration.WebBranch).ExternalTools.BaseLinker.ProductName
                    PageTitle = GetLocalizedTranslate(TemplateProductNameList, ExportTypeConfiguration.URLLanguage)
                    ' The code tag gets the product code, or the TecDoc code when
                    ' PouzitVNazvuTDKod is set; all other tags are passed empty.
                    CodeName = TagDecode(PageTitle, tags, "", "", Nazev, NazevDodatecny, "", BrandName, "", "", "", "", "", "", If(PouzitVNazvuTDKod = False, KodZbozi, TecDocCode), "", "", "")
                Else
                    Dim sName As String = If(Nazev & " " & NazevDodatecny, "").Trim
                    ' Example: "Filter" and "" give "Filter", brand "AB" makes it "Filter AB", and
                    ' TecDoc code 123 with UseTecDocCodeInName makes it "Filter AB 123". An empty
                    ' brand counts as contained, so nothing is appended for it.
                    CodeName = sName & If(sName.Contains(BrandName), "", " " & BrandName)
                    If ExportTypeConfiguration.UseTecDocCodeInName Then CodeName = CodeName & " " & TecDocCode
                End If
                Return CodeName

            Catch ex As Exception
                DebugLog("ERR", ex.ToString)
                Return ""
            End Try

        End Function

        ''' <summary>
        ''' Picks the text for a language from a per-language list. When the language is missing or
        ''' its text is blank, the entry under Languages.hidden is used, and a Nothing list or no
        ''' usable entry gives an empty string. Example: with only hidden set to "X", any language
        ''' returns "X".
        ''' </summary>
        Public Function GetLocalizedTranslate(ByVal text As SortedList(Of Languages, String), ByVal language As Languages) As String

            Dim localizedText As String = ""
            If Not text Is Nothing Then
                If text.ContainsKey(language) = True Then
                    localizedText = text.First(Function(x) x.Key = language).Value
                End If

                If String.IsNullOrWhiteSpace(localizedText) AndAlso text.ContainsKey(Languages.hidden) Then
                    localizedText = text.First(Function(x) x.Key = Languages.hidden).Value
                End If
            End If
            Return localizedText

        End Function

    End Class


#Region "Texts"

    ''' <summary>
    ''' Maps a BaseLinker error value to a message passed through the translator; any value not
    ''' listed gets the unknown-error message.
    ''' </summary>
    Public Function ResolveErr(err As E_BASELINKER_ERRLIST) As String
        Select Case err
            Case E_BASELINKER_ERRLIST.COMMERR
                Return ERP.Culture.Translation.Translator.TranslateObject("Chyba komunikace se službou BaseLinker.")

            Case E_BASELINKER_ERRLIST.INSTERR
                Return ERP.Culture.Translation.Translator.TranslateObject("Chyba ve stupních parametrech při volání služby BaseLinker.")

            Case E_BASELINKER_ERRLIST.MISCONFIG
                Return ERP.Culture.Translation.Translator.TranslateObject("Chybí konfigurace pro službu BaseLinker.")

            Case Else
                Return ERP.Culture.Translation.Translator.TranslateObject("Naznámá chyba ve službě BaseLinker.")
        End Select
    End Function

#End Region

#Region "Support for Ixleza document processing"

    ''' <summary>
    ''' Stores the BaseLinker order and package numbers on the packing list with the given ID. Both
    ''' texts pass through CorrectSQLString before being quoted into the statement. Errors are
    ''' logged and not rethrown, so the caller gets no signal of failure, and an ID without a row
    ''' updates nothing.
    ''' </summary>
    Public Shared Sub UpdatePackageInfo(IDPackingList As Integer, OrderNo As String, PackageNo As String)
        Try
            Using Cmd As New SQLCommand
                Cmd.CommandText = "  UPDATE DOPRAVA_NakladoveListy SET "
                Cmd.CommandText &= "     BaseLinker_OrderNo='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(OrderNo) & "',"
                Cmd.CommandText &= "     BaseLinker_PackageNo='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(PackageNo) & "' "
                Cmd.CommandText &= " WHERE ID=" & IDPackingList
                Cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Exception
            ERP.Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Holder for the BaseLinker data of one packing list. Every property starts as an empty
    ''' string, so a packing list that is not found reads as all empty values.
    ''' </summary>
    Public Class PackageInfo

        Private iOrderNo As String = ""
        Public Property OrderNo As String
            Get
                Return iOrderNo
            End Get
            Set(value As String)
                iOrderNo = value
            End Set
        End Property

        Private iPackageNo As String = ""
        Public Property PackageNo As String
            Get
                Return iPackageNo
            End Get
            Set(value As String)
                iPackageNo = value
            End Set
        End Property

        Private iAccountNo As String = ""
        Public Property AccountNo As String
            Get
                Return iAccountNo
            End Get
            Set(value As String)
                iAccountNo = value
            End Set
        End Property

        Private iServiceCode As String = ""
        Public Property ServiceCode As String
            Get
                Return iServiceCode
            End Get
            Set(value As String)
                iServiceCode = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Reads the stored BaseLinker order and package numbers of a packing list, together with the
    ''' service code and account number of its transport, through a left join on the transport list.
    ''' Database NULL converts to an empty string through ToString, and every value is trimmed. No
    ''' matching row, or an error, gives a PackageInfo with empty values, and errors are logged.
    ''' </summary>
    Public Shared Function GetPackageInfo(IDPackingList As Integer) As PackageInfo
        Try
            Dim toRet As New PackageInfo
            Using Cmd As New SQLCommand
                Dim Reader As SqlDataReader = Nothing
                Cmd.CommandText = "  SELECT BaseLinker_OrderNo
                                            ,BaseLinker_PackageNo
	                                        ,DOPRAVA_CIS_SeznamDoprav.UseBaseLinker
	                                        ,DOPRAVA_CIS_SeznamDoprav.BaseLinker_ServiceCode 
	                                        ,DOPRAVA_CIS_SeznamDoprav.BaseLinker_AccountNo
                                        FROM DOPRAVA_NakladoveListy with (nolock)
                                        LEFT JOIN DOPRAVA_CIS_SeznamDoprav with (nolock) ON DOPRAVA_CIS_SeznamDoprav.ID=DOPRAVA_NakladoveListy.ID_Doprava 
                                        WHERE DOPRAVA_NakladoveListy.ID=" & IDPackingList

                Reader = Cmd.ExecuteReader

                If Reader.Read Then
                    toRet.AccountNo = Reader("BaseLinker_AccountNo").ToString
                    toRet.AccountNo = If(toRet.AccountNo.ToString, "").Trim
                    toRet.PackageNo = Reader("BaseLinker_PackageNo").ToString
                    toRet.PackageNo = If(toRet.PackageNo, "").Trim

                    toRet.ServiceCode = Reader("BaseLinker_ServiceCode").ToString
                    toRet.ServiceCode = If(toRet.ServiceCode, "").Trim

                    toRet.OrderNo = Reader("BaseLinker_OrderNo").ToString
                    toRet.OrderNo = If(toRet.OrderNo, "").Trim

                End If
                Reader.Close()

            End Using
            Return toRet

        Catch ex As System.Exception
            ERP.Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            Return New PackageInfo


        End Try
    End Function

#End Region

#Region "Support for OrderPreparation Api"

    ''' <summary>
    ''' One order line as BaseLinker sends it. PrepareProduct treats PriceBrutto as the gross unit
    ''' price and TaxRate as a percentage such as 23.
    ''' </summary>
    Public Structure BaselinkerProduct
        Dim Storage As String
        Dim StorageID As Integer
        Dim OrderProductID As Integer
        Dim ProductID As Integer
        Dim VariantID As Integer
        Dim Name As String
        Dim SKU As String
        Dim EAN As String
        Dim AuctionID As Integer
        Dim PriceBrutto As Double
        Dim TaxRate As Double
        Dim Quantity As Double
        Dim Weight As Double
    End Structure

    ''' <summary>
    ''' Result of PrepareProduct. ProductGroupID is the BaseLinker product ID used as the product
    ''' group, ProductID is the variant chosen in that group (or -1 when none qualified), and the
    ''' four prices are the gross and net values per unit and for the whole quantity.
    ''' </summary>
    Public Structure IxlezaProductData
        Dim ProductGroupID As Integer
        Dim ProductID As Integer

        Dim PriceTotalBrutto As Double
        Dim PriceTotalNetto As Double

        Dim PriceUnitBrutto As Double
        Dim PriceUnitNetto As Double

        Dim Quantity As Double
        Dim VATRate As Double
    End Structure

    ''' <summary>
    ''' Outcome of SearchForInvoiceContact. IDFound is -1 when no head-office contact matched, and
    ''' the flags tell PrepareForOrder whether the VAT number and the e-mail still have to be
    ''' stored.
    ''' </summary>
    Public Structure SearchContactResponse
        Dim VATFound As Boolean
        Dim EmailFound As Boolean
        Dim IDFound As Integer
    End Structure

    ''' <summary>
    ''' Finds a head-office contact (Je_Provozovna 0) for the invoicing data. A non-blank VAT number
    ''' is tried first against DIC, and when it matches, EmailFound tells whether that contact
    ''' already lists the e-mail. Without a VAT match, the contact is searched by e-mail alone, with
    ''' the stored value trimmed before comparing. Errors are logged and reported as nothing found.
    ''' </summary>
    Private Function SearchForInvoiceContact(Email As String, VAT As String) As SearchContactResponse
        Dim IO As New SearchContactResponse
        IO.IDFound = -1
        IO.VATFound = False
        IO.EmailFound = False

        Try
            Using Cmd As New SQLCommand
                ' The e-mail parameter is added up front because either branch below may use it;
                ' Nothing is sent as an empty string.
                Cmd.AddParameter("@Email", SqlDbType.NVarChar, If(Email, ""))

                'Hledani podle DIC
                Dim foundID As Integer = -1
                If If(VAT, "").Trim.Length > 0 Then
                    Cmd.AddParameter("@VAT", SqlDbType.NVarChar, VAT)
                    Cmd.CommandText = "SELECT TOP 1 ID FROM SYSTEM_Kontakty with (nolock)                                       
                                      WHERE DIC LIKE @VAT AND Je_Provozovna=0"
                    foundID = Cmd.ScalarInt32(-1)
                End If

                If (foundID > 0) Then
                    IO.IDFound = foundID
                    IO.VATFound = True
                    IO.EmailFound = False

                    Cmd.CommandText = "SELECT count(*) FROM SYSTEM_Kontakty_SeznamKontaktu with (nolock) WHERE KontaktID=" & foundID & " AND LTRIM(RTRIM(ObsahKontaktu)) LIKE @Email"
                    If (Cmd.ScalarInt32(-1) > 0) Then IO.EmailFound = True
                    Return IO

                Else
                    Cmd.CommandText = "SELECT TOP 1 KontaktID FROM SYSTEM_Kontakty_SeznamKontaktu with (nolock) 
                                      JOIN SYSTEM_Kontakty with (nolock) ON SYSTEM_Kontakty_SeznamKontaktu.KontaktID=SYSTEM_Kontakty.ID
                                      WHERE LTRIM(RTRIM(ObsahKontaktu)) LIKE @Email AND SYSTEM_Kontakty.Je_Provozovna=0"

                    foundID = Cmd.ScalarInt32(-1)
                    IO.IDFound = foundID
                    IO.VATFound = False

                    If foundID > 0 Then IO.EmailFound = True Else IO.EmailFound = False

                End If
            End Using
            Return IO

        Catch ex As Exception
            ERP.Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            IO.IDFound = -1
            IO.VATFound = False
            IO.EmailFound = False
            Return IO

        End Try
    End Function
    ''' <summary>
    ''' Returns the ID of an order whose customer order number is "BL" followed by the BaseLinker
    ''' order ID (for example BL123 for 123), or -1 when there is none or the query fails.
    ''' </summary>
    Private Function SearchForBLOrder(OrderID As Integer) As Integer
        Try
            Dim toRet As Integer = -1
            Using Cmd As New SQLCommand
                Cmd.CommandText = "SELECT TOP 1 ID FROM OBJEDNAVKY with (nolock) WHERE Cislo_Objednavky_Odberatele LIKE 'BL" & OrderID & "'"
                toRet = Cmd.ScalarInt32(-1)
            End Using
            Return toRet

        Catch ex As Exception
            ERP.Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Converts a BaseLinker line into prices without VAT and picks the variant to sell. The tax
    ''' share of a gross price is rate/(100+rate): for a gross price of 123 at 23 % that is 23/123
    ''' of 123, so the net unit price is 100, and two pieces give 200 net and 246 gross. On an
    ''' exception, Nothing returns the structure with every field at zero.
    ''' </summary>
    Public Function PrepareProduct(itm As BaselinkerProduct, CentreID As Integer) As IxlezaProductData
        Try
            ' With Quantity zero the Double division of the net total gives NaN instead of
            ' raising, so the catch below is not reached in that case.
            Dim PriceUnitBrutto As Double = itm.PriceBrutto
            Dim taxPercToDecimal As Double = (itm.TaxRate / (100.0 + itm.TaxRate))
            Dim NetPriceTotal As Double = ((itm.PriceBrutto - (itm.PriceBrutto * (taxPercToDecimal))) * itm.Quantity)
            Dim NetpriceUnit As Double = NetPriceTotal / itm.Quantity
            Dim Prod As IxlezaProductData

            Prod.PriceTotalBrutto = itm.PriceBrutto * itm.Quantity
            Prod.PriceTotalNetto = NetPriceTotal
            Prod.PriceUnitBrutto = PriceUnitBrutto
            Prod.PriceUnitNetto = NetpriceUnit
            Prod.ProductGroupID = itm.ProductID
            Prod.ProductID = SearchForProduct(itm.ProductID, CentreID)
            Prod.Quantity = itm.Quantity
            Prod.VATRate = itm.TaxRate
            Return Prod

        Catch ex As Exception
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Chooses the variant of a product group to order, or returns -1 when none qualifies or the
    ''' query fails. Among the children of the group, the first ID is taken in this order: FIFO
    ''' stock in the centre's main warehouse, FIFO stock in any warehouse, lower Archivace first,
    ''' supplier stock, and then the lowest purchase price with a zero price sorted last.
    ''' </summary>
    Protected Function SearchForProduct(GroupID As Integer, CentreID As Integer) As Integer
        Try
            Using Cmd As New SQLCommand
                Cmd.AddParameter("@ProduktGroupID", SqlDbType.Int, GroupID)
                Cmd.AddParameter("@IDSklad", SqlDbType.Int, Company.Warehouse.IDHlavniSkladStrediska(CentreID))

                ' The DOD condition sits in WHERE, so a variant without a SYSTEM_Kontakty_Settings
                ' row for its supplier is excluded rather than kept as a left-join miss.
                Cmd.CommandText = "SELECT TOP 1 P.ID    
                                      FROM SKLAD_Produkty G with(nolock)
                                      LEFT JOIN SKLAD_Produkty P with(nolock) ON G.ID = P.ID_Parent and G.ID_Level = 1
                                      LEFT JOIN SKLAD_Karty MAG_KL with(nolock) ON MAG_KL.ID_Produkt = P.ID and ID_Sklad = @IDSklad
                                      LEFT JOIN SKLAD_Karty MAG with(nolock) ON MAG.ID_Produkt = P.ID 
                                      LEFT JOIN SYSTEM_Kontakty_Dodavatele_StavSkladu MAG_DOD with(nolock) ON MAG_DOD.ID_Produkt = P.ID
                                      LEFT JOIN SYSTEM_Kontakty_Settings DOD with(nolock) ON DOD.IDPartner = P.ID_Dodavatel
                                      WHERE G.ID = @ProduktGroupID and DOD.WhsHideOnEshop = 0
                                      ORDER BY MAG_KL.MJ_FIFO desc, MAG.MJ_FIFO desc, P.Archivace asc, MAG_DOD.MJ_Skladem desc, 
                                      CASE WHEN P.Cena_Nakupni = 0 then 999999 else P.Cena_Nakupni END ASC"
                Return Cmd.ScalarInt32(-1)
            End Using

        Catch ex As Exception
            ERP.Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            Return -1

        End Try
    End Function

    ''' <summary>
    ''' Result of PrepareForOrder. On OK it carries the head-office and branch contact IDs, the
    ''' transport with its group and service, the net delivery price and the note. On other statuses
    ''' at most Status and StatusText are set, the text holding a translated message or, for SYSERR,
    ''' the exception text.
    ''' </summary>
    Public Structure OrderPreparationResponse
        Dim MainID As Integer
        Dim BranchID As Integer

        'doprava
        Dim TransportID As Integer

        Dim TransportGroupID As Integer

        Dim TransportServiceID As Integer

        Dim DeliveryPriceNetto As Double
        Dim OrderNote As String
        Dim Status As OrderPreparationStatus
        Dim StatusText As String
    End Structure

    Public Enum OrderPreparationStatus
        _NA = -1
        OK = 1
        ALREADY_EXIST = 2
        SYSERR = 3
        WRONG_REQUEST_DATA = 4
        TRANSPORT_INFO_MISSING = 5
        NO_PRODUCTS_TO_IMPORT = 6
    End Enum

    ''' <summary>
    ''' Pickup point chosen in BaseLinker. PrepareForOrder writes its fields into the order note,
    ''' joined by "; ".
    ''' </summary>
    Public Structure DeliveryPointInfo
        Dim DeliveryPointID As String
        Dim DeliveryPointName As String
        Dim DeliveryPointAddress As String
        Dim DeliveryPointCity As String
        Dim DeliveryPointZIPCode As String
    End Structure

    ''' <summary>
    ''' Prepares everything needed to import one BaseLinker order without creating the order itself.
    ''' The checks run in this order: a positive order ID, no existing BL order, a transport group
    ''' from the code pairs, a transport service for it, and at least one product; the first failure
    ''' returns its status. Then the invoicing contact and the delivery branch are found or created,
    ''' the pickup point is added to the note, and the delivery price is converted to net.
    ''' </summary>
    Public Function PrepareForOrder(OrderID As Integer, CentreID As Integer, COD As Boolean, Phone As String, Email As String,
                                    WantInvoice As Boolean, InvoicingInfo As Partner.PartnerData,
                                    DeliveryInfo As Partner.PartnerData, DeliveryPointInfo As DeliveryPointInfo,
                                    Products As List(Of BaselinkerProduct), CurrencyISO As String,
                                    BLTransportModuleCode As String,
                                    AvailableTransportPairs As String,
                                    DeliveryPriceBrutto As Double, AdminComment As String) As OrderPreparationResponse
        Dim toRet As New OrderPreparationResponse
        Try

            toRet.Status = OrderPreparationStatus._NA
            If OrderID <= 0 Then
                toRet.Status = OrderPreparationStatus.WRONG_REQUEST_DATA
                toRet.StatusText = ERP.Culture.Translation.Translator.TranslateObject("Neplatné ID objednávky ze systému Baselinker.")
                Return toRet
            End If
            ' Duplicate guard: an order with the customer number "BL" plus this ID already exists,
            ' so nothing is written.
            If SearchForBLOrder(OrderID) > 0 Then
                toRet.Status = OrderPreparationStatus.ALREADY_EXIST
                toRet.StatusText = ERP.Culture.Translation.Translator.TranslateObject("Objednávka již byla založena v systému Ixleza.")
                Return toRet
            End If

            'info o dopravě
            Dim iTransportID As Integer = -1
            Dim iTransportGroupID As Integer = -1
            Dim iTransportServiceID As Integer = -1

            ' The pairs come as /Data/Pair elements with BaselinkerTransportCode and
            ' IxlezaTransportGroupID children. A missing child makes InnerText throw, and the
            ' call ends as SYSERR. With XmlResolver set to Nothing, no external resources are
            ' fetched while parsing.
            Dim xmlTransportPairs As New Xml.XmlDocument
            xmlTransportPairs.XmlResolver = Nothing
            ' Malformed XML makes LoadXml throw, which ends the call as SYSERR.
            xmlTransportPairs.LoadXml(AvailableTransportPairs)
            Dim baseLinkerTransportCodesList As Xml.XmlNodeList = xmlTransportPairs.SelectNodes("/Data/Pair")

            If OrderID = 29678745 Then BLTransportModuleCode = "inpostkurier"

            ' Only the first pair whose code equals the BaseLinker transport code is used. The
            ' transport is looked up within that pair's group among entries flagged UseBaseLinker
            ' with the same service code, and the loop ends there even when no row is found, which
            ' leaves both IDs at -1.
            For Each TransportNode As Xml.XmlNode In baseLinkerTransportCodesList
                Dim curr_xml_BL_API_TransportCode As String = If(TransportNode.SelectSingleNode("BaselinkerTransportCode").InnerText, "").Trim
                Dim curr_xml_Ntexis_TransportGroupID As Integer = Ixleza.ElvaLia.ToInt32(If(TransportNode.SelectSingleNode("IxlezaTransportGroupID").InnerText, ""), -1)
                If curr_xml_BL_API_TransportCode = BLTransportModuleCode Then
                    Using Cmd As New SQLCommand
                        Cmd.AddParameter("@ServiceCode", SqlDbType.NVarChar, If(BLTransportModuleCode, ""))
                        Cmd.CommandText = "SELECT TOP 1 * FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE SkupinaID=" & curr_xml_Ntexis_TransportGroupID & " AND UseBaseLinker=1 AND BaseLinker_ServiceCode LIKE @ServiceCode"
                        If Cmd.Read Then
                            iTransportID = Ixleza.ElvaLia.ToInt32(Cmd.Reader("ID", -1).ToString)
                            iTransportGroupID = Ixleza.ElvaLia.ToInt32(Cmd.Reader("SkupinaID", -1).ToString)
                        End If
                    End Using
                    Exit For
                End If
            Next

            ' The service is the first ServiceID priced for the transport group. The query runs
            ' even with a group of -1, but the group check below is reported first.
            Using Cmd As New SQLCommand
                Cmd.CommandText = "SELECT TOP 1 ServiceID FROM DOPRAVA_Prices with (nolock) WHERE TransportID=" & iTransportGroupID
                iTransportServiceID = Cmd.ScalarInt32(-1)
            End Using

            ' Both transport messages append the BaseLinker code, so the missing mapping can be
            ' identified from the text.
            If iTransportGroupID <= 0 Then
                toRet.Status = OrderPreparationStatus.TRANSPORT_INFO_MISSING
                toRet.StatusText = ERP.Culture.Translation.Translator.TranslateObject("Doprava k dané objednávce nebyla nalezena. Zkontrolujte nastavení doprav.") & " [Code: " & BLTransportModuleCode & "]"
                Return toRet
            End If

            If iTransportServiceID <= 0 Then
                toRet.Status = OrderPreparationStatus.TRANSPORT_INFO_MISSING
                toRet.StatusText = ERP.Culture.Translation.Translator.TranslateObject("Nebyla nalezena služba k vybrané dopravě. Zkontrolujte nastavení doprav.") & " [Code: " & BLTransportModuleCode & "]"
                Return toRet
            End If

            ' This is checked after the transport, so an order with neither products nor a known
            ' transport reports TRANSPORT_INFO_MISSING.
            If Products.Count <= 0 Then
                toRet.Status = OrderPreparationStatus.NO_PRODUCTS_TO_IMPORT
                toRet.StatusText = ERP.Culture.Translation.Translator.TranslateObject("Vybraná objednávka neobsahuje žádné produkty k importu.")
                Return toRet
            End If

            Dim OrderAddress_Central_ID As Integer = -1
            Dim OrderAddress_Branch_ID As Integer = -1

            ' Matching uses the buyer's e-mail and the invoicing VAT number;
            ' SearchForInvoiceContact decides which of the two is tried first.
            Dim contactInfo = SearchForInvoiceContact(Email, InvoicingInfo.nums_DIC)
            If (contactInfo.IDFound <= 0) Then

                Using Cmd As New SQLCommand
                    ' A new head-office contact is created as an empty row from
                    ' Database.Table.AddRow and then filled by an UPDATE. ID_Centraly points to
                    ' its own ID, which makes it the head office for the branch search below.
                    ' Texts pass CorrectSQLString with the column lengths, and PlatceDPH is 1 only
                    ' when a VAT number was given.
                    Dim iCentralID As Integer = CInt(Database.Table.AddRow("SYSTEM_Kontakty"))
                    Cmd.CommandText = "UPDATE     SYSTEM_Kontakty SET        ZaraditJako='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(InvoicingInfo.NazevFirmy, 30) & "',            NazevFirmy='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(InvoicingInfo.NazevFirmy, 250) & "',            TitulPredJmenem='" &
                        "',            KrestniJmeno='" &
                        "',            Prijmeni='" &
                        "',            TitulZaJmenem='" &
                        "',            Pridomek='" &
                        "',            Fyzicka_Pomlcka='',            TypKontaktu=0,            Eshop_IDStredisko=" & CentreID & ",           Ulice='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(InvoicingInfo.Adresa_Ulice, 100) & "',            Mesto='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(InvoicingInfo.Adresa_Mesto, 80) & "',            PSC='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(InvoicingInfo.Adesa_PSC, 15) & "',            Kraj='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(InvoicingInfo.Adresa_Kraj, 30) & "',            Okres='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(InvoicingInfo.Adresa_Okres, 30) & "',            Stat=" & CInt(ERP.Culture.CountryList.GetInfo(InvoicingInfo.Adresa_Stat).Country) & ",            SpisovaZnackaText='',            ICO='',            DIC='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(InvoicingInfo.nums_DIC, 20) & "',            DIC_2='',            PlatceDPH=" & If(InvoicingInfo.nums_DIC.Length > 0, 1, 0) & ",            JeOdberatel=1,            JeDodavatel=0,            JeKonkurence=0,            Orders_StoreBO=1,            JeDodavatel_Zbozi=0,            JeDodavatel_IndivObjednavky=0,            JeDodavatel_Zkratka='',            Poznamka_1='',            Poznamka_2='',            Price_GlobalPricing=0,            Objednavky_Skupina='',            ID_Zavedl=-55,            ID_Centraly=" & iCentralID & ",            ID_Mena=" & CInt(Ixleza.ElvaLia.Culture.Currency.GetCurrencyByISO(CurrencyISO).ID) & ",            Je_Provozovna=0" & " WHERE      ID = " & iCentralID
                    Cmd.ExecuteNonQuery(3)
                    OrderAddress_Central_ID = iCentralID

                    ' The e-mail is stored as a separate row of the contact list, linked by
                    ' KontaktID, once in trimmed form and once in FormD for ObsahKontaktu_Unicode.
                    If (Email.Length > 0) Then
                        Dim iEmailID As Integer = CInt(Database.Table.AddRow("SYSTEM_Kontakty_SeznamKontaktu"))
                        Cmd.AddParameter("@Email", SqlDbType.NVarChar, Email.Trim)
                        Cmd.AddParameter("@EmailUnicode", SqlDbType.NVarChar, Email.Normalize(NormalizationForm.FormD))
                        Cmd.CommandText = "UPDATE SYSTEM_Kontakty_SeznamKontaktu SET KontaktID=" & iCentralID & ",TypKontaktuID=424,ObsahKontaktu=@Email, ObsahKontaktu_Unicode=@EmailUnicode WHERE ID=" & iEmailID
                        Cmd.ExecuteNonQuery()
                    End If
                End Using

            Else
                OrderAddress_Central_ID = contactInfo.IDFound
                Using Cmd As New SQLCommand
                    ' For a contact found by e-mail, a VAT number from the order is written onto
                    ' it; a contact found by VAT keeps its DIC.
                    If (contactInfo.VATFound = False And InvoicingInfo.nums_DIC.Length > 0) Then
                        Cmd.AddParameter("@DIC", SqlDbType.NVarChar, InvoicingInfo.nums_DIC)
                        Cmd.CommandText = "UPDATE SYSTEM_Kontakty SET DIC=@DIC WHERE ID=" & contactInfo.IDFound
                        Cmd.ExecuteNonQuery()
                    End If
                    ' An e-mail not yet listed on the contact is added the same way as for a new
                    ' contact.
                    If (contactInfo.EmailFound = False And Email.Length > 0) Then
                        Dim iEmailID As Integer = CInt(Database.Table.AddRow("SYSTEM_Kontakty_SeznamKontaktu"))
                        Cmd.AddParameter("@Email", SqlDbType.NVarChar, Email.Trim)
                        Cmd.AddParameter("@EmailUnicode", SqlDbType.NVarChar, Email.Normalize(NormalizationForm.FormD))
                        Cmd.CommandText = "UPDATE SYSTEM_Kontakty_SeznamKontaktu SET KontaktID=" & contactInfo.IDFound & ",TypKontaktuID=424,ObsahKontaktu=@Email, ObsahKontaktu_Unicode=@EmailUnicode WHERE ID=" & iEmailID
                        Cmd.ExecuteNonQuery()
                    End If
                End Using

            End If

            'kontakt do objednavky - hl.provozovna
            'kontakt do objednavky - konečný uživatel
            Dim DifferentDeliveryNotInvoicingAddress As Boolean = False
            ' The flag becomes True when the company name, street, city and postcode of invoicing
            ' and delivery are all equal, and then the head-office contact also serves as the
            ' delivery branch. Otherwise a branch of that head office is looked up and, if
            ' missing, created.
            If InvoicingInfo.NazevFirmy = DeliveryInfo.NazevFirmy And InvoicingInfo.Adresa_Ulice = DeliveryInfo.Adresa_Ulice And InvoicingInfo.Adresa_Mesto = DeliveryInfo.Adresa_Mesto And InvoicingInfo.Adesa_PSC = DeliveryInfo.Adesa_PSC Then DifferentDeliveryNotInvoicingAddress = True

            If DifferentDeliveryNotInvoicingAddress = False Then
                Using Cmd As New SQLCommand
                    ' Branches are matched on street and postcode only. The postcode is
                    ' decomposed, stripped of spaces and upper-cased, and compared with the stored
                    ' postcode stripped of spaces, while the street is only trimmed.
                    Dim iSearchPSC As String = DeliveryInfo.Adesa_PSC.Normalize(NormalizationForm.FormD).Replace(" ", "").ToUpper
                    Dim iSearchAddress As String = If(DeliveryInfo.Adresa_Ulice, "").Trim
                    Cmd.AddParameter("@Street", SqlDbType.NVarChar, iSearchAddress)
                    Cmd.AddParameter("@PSC", SqlDbType.NVarChar, iSearchPSC)
                    Cmd.CommandText = "SELECT TOP 1 ID FROM SYSTEM_Kontakty with (nolock) WHERE ID<>ID_Centraly AND ID_Centraly=" & OrderAddress_Central_ID & " AND Je_Provozovna=1 AND Ulice LIKE @Street AND REPLACE(PSC,' ','') LIKE @PSC "
                    OrderAddress_Branch_ID = Cmd.ScalarInt32(-1)

                    If OrderAddress_Branch_ID <= 0 Then
                        ' A new branch is filled from the delivery data, with ID_Centraly set to
                        ' the head office, Je_Provozovna 1 and PlatceDPH 0.
                        Dim iBranchID As Integer = CInt(Database.Table.AddRow("SYSTEM_Kontakty"))
                        Cmd.CommandText = "UPDATE     SYSTEM_Kontakty SET        ZaraditJako='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(DeliveryInfo.NazevFirmy, 30) & "',            NazevFirmy='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(DeliveryInfo.NazevFirmy, 250) & "',            TitulPredJmenem='" &
                        "',            KrestniJmeno='" &
                        "',            Prijmeni='" &
                        "',            TitulZaJmenem='" &
                        "',            Pridomek='" &
                        "',            Fyzicka_Pomlcka='',            TypKontaktu=0,            Eshop_IDStredisko=" & CentreID & ",           Ulice='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(DeliveryInfo.Adresa_Ulice, 100) & "',            Mesto='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(DeliveryInfo.Adresa_Mesto, 80) & "',            PSC='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(DeliveryInfo.Adesa_PSC, 15) & "',            Kraj='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(DeliveryInfo.Adresa_Kraj, 30) & "',            Okres='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(DeliveryInfo.Adresa_Okres, 30) & "',            Stat=" & CInt(ERP.Culture.CountryList.GetInfo(DeliveryInfo.Adresa_Stat).Country) & ",            SpisovaZnackaText='',            ICO='',            DIC='" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(DeliveryInfo.nums_DIC, 20) & "',            DIC_2='',            PlatceDPH=0,            JeOdberatel=1,            JeDodavatel=0,            JeKonkurence=0,            Orders_StoreBO=1,            JeDodavatel_Zbozi=0,            JeDodavatel_IndivObjednavky=0,            JeDodavatel_Zkratka='',            Poznamka_1='',            Poznamka_2='',            Price_GlobalPricing=0,            Objednavky_Skupina='',            ID_Zavedl=-55,            ID_Centraly=" & OrderAddress_Central_ID & ",            ID_Mena=" & CInt(Ixleza.ElvaLia.Culture.Currency.GetCurrencyByISO(CurrencyISO).ID) & ",            Je_Provozovna=1" & " WHERE      ID = " & iBranchID
                        Cmd.ExecuteNonQuery(3)
                        OrderAddress_Branch_ID = iBranchID

                    End If
                End Using
            Else
                OrderAddress_Branch_ID = OrderAddress_Central_ID
            End If

            Dim OrderComment As String = AdminComment
            ' Pickup-point data is appended to the admin comment on a new line, separated by "; ".
            ' The ID is left out when the name already contains it: ID K12 with the name "Point
            ' K12" gives "Point K12; street; city; zip".
            If String.Concat(DeliveryPointInfo.DeliveryPointID, DeliveryPointInfo.DeliveryPointName).Length > 0 Then
                If OrderComment.Length > 0 Then OrderComment &= vbNewLine
                If DeliveryPointInfo.DeliveryPointName.Contains(DeliveryPointInfo.DeliveryPointID) Then
                    OrderComment &= DeliveryPointInfo.DeliveryPointName & "; " & DeliveryPointInfo.DeliveryPointAddress & "; " & DeliveryPointInfo.DeliveryPointCity & "; " & DeliveryPointInfo.DeliveryPointZIPCode
                Else
                    OrderComment &= DeliveryPointInfo.DeliveryPointID & "; " & DeliveryPointInfo.DeliveryPointName & "; " & DeliveryPointInfo.DeliveryPointAddress & "; " & DeliveryPointInfo.DeliveryPointCity & "; " & DeliveryPointInfo.DeliveryPointZIPCode
                End If
            End If

            ' The transport group and the products were already checked above, so only a contact
            ' ID of 0 or less leads to WRONG_REQUEST_DATA here, and that status is returned
            ' without a StatusText.
            If OrderAddress_Branch_ID > 0 And OrderAddress_Central_ID > 0 And iTransportGroupID > 0 And Products.Count > 0 Then
                'Odcitani ceny dopravy
                If (DeliveryPriceBrutto > 0) Then
                    ' The delivery price is made net with the first product's tax rate: 12.3 gross
                    ' at 23 % loses 12.3 × 23/123 = 2.3, which leaves 10.0.
                    Dim taxPercValue As Double = Products(0).TaxRate
                    Dim taxPercToDecimal As Double = (taxPercValue / (100.0 + taxPercValue))
                    Dim toAdd As Double = (DeliveryPriceBrutto * taxPercToDecimal)
                    Dim subWithoutTax As Double = DeliveryPriceBrutto - toAdd
                    toRet.DeliveryPriceNetto = subWithoutTax
                End If

                toRet.MainID = OrderAddress_Central_ID
                toRet.BranchID = OrderAddress_Branch_ID
                toRet.TransportID = iTransportID
                toRet.TransportGroupID = iTransportGroupID
                toRet.TransportServiceID = iTransportServiceID
                toRet.OrderNote = OrderComment
                toRet.Status = OrderPreparationStatus.OK

            Else
                toRet.Status = OrderPreparationStatus.WRONG_REQUEST_DATA

            End If

            Return toRet

        Catch ex As Exception
            ' Any exception ends as SYSERR with the exception text, including one thrown after
            ' contact rows have already been written.
            toRet.Status = OrderPreparationStatus.SYSERR
            toRet.StatusText = ex.ToString
            Return toRet

        End Try
    End Function

#End Region

End Class

End Namespace
