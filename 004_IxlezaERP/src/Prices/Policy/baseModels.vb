' Looks up pricing data in SQL Server: price areas, price levels, a partner's price settings and
' catalog prices for lists of product IDs. Price.CenaNew first builds a PartnerPriceConfiguration,
' which resolves the parent partner, the branch whose prices apply, the price level and the
' currencies. It then picks an exchange rate, runs one batch against dbo.fn_PriceList and maps
' each row into a TemporaryCatalogItemPrice. The Areas and Levels members each run their own
' query. Most of them log exceptions and return a fallback value; the configuration constructor
' passes its exceptions to the caller.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient.Utils

Namespace Prices.Policy

    ''' <summary>
    ''' Price areas come from GLOBAL_PriceAreas; any ID below 1 stands for the base price area,
    ''' which has no table row.
    ''' </summary>
    Public Class Areas

        ''' <summary>
        ''' The result always starts with -1 and is followed by the table IDs in ascending order.
        ''' For example, rows 3 and 1 give {-1, 1, 3}.
        ''' </summary>
        Public Shared Function List() As List(Of Integer)
            Dim IDs As New List(Of Integer)
            IDs.Add(-1) 'base cena
            Using c As New NSCore.SQLClient.SQLCommand("SELECT ID from GLOBAL_PriceAreas with (nolock) ORDER BY ID")
                For Each id In c.ExecuteList()
                    ' Contains keeps each ID once, so a table row with ID -1 does not add a second
                    ' -1 after the leading one.
                    If Not IDs.Contains(id) Then
                        IDs.Add(id)
                    End If
                Next
            End Using
            Return IDs
        End Function
        ''' <summary>
        ''' IDs below 1, including the -1 from List, return the translated base label without
        ''' querying. Otherwise the result is the ID padded to three digits and the trimmed name. A
        ''' missing row returns the translated "does not exist" label, and an exception is logged
        ''' and returns an empty string.
        ''' </summary>
        Public Shared ReadOnly Property Name(ByVal ID As Integer) As String
            Get
                If (ID < 1) Then
                    Return Culture.Translation.Translator.TranslateObject("UNIVERSAL", "BASEPRICEAREA", "(základní)")
                End If
                Try
                    ' The name column expression comes from SQLTranslator.TSQLDynamic and is
                    ' aliased back to Nazev so that the reader below can read it by that name.
                    Using c As New NSCore.SQLClient.SQLCommand("SELECT ID, " & Culture.Translation.SQLTranslator.TSQLDynamic("Nazev") & " as Nazev from GLOBAL_PriceAreas with (nolock) where ID=" & ID)
                        Dim res As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                        res = c.ExecuteReader

                        If res.Read Then
                            ' The "#000" format pads only up to three digits: ID 7 named "Sever"
                            ' gives "007 - Sever", while ID 1234 stays "1234".
                            Return res("ID").ToString.ToInt32().ToString("#000") & " - " & res("Nazev").ToString.Trim
                        Else
                            Return Culture.Translation.Translator.TranslateObject("UNIVERSAL", "PRICEAREANOEXIST", "(region neexistuje)")
                        End If
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return ""
                End Try
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Price levels live in GLOBAL_Cenovehladiny. Each property below runs its own query by ID, and
    ''' Delete depends on AssignedCustomers.
    ''' </summary>
    Public Class Levels

        ''' <summary>
        ''' Vrací seznam cenových hladin
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function List() As List(Of Integer)

            ' Unlike Areas.List, no base entry is prepended; the command's ExecuteList result is
            ' returned directly.
            Using c As New NSCore.SQLClient.SQLCommand("SELECT * from GLOBAL_Cenovehladiny  with (nolock) ORDER BY ID")
                Return c.ExecuteList
            End Using
        End Function
        ''' <summary>
        ''' Název cenové hladiny
        ''' </summary>
        ''' <param name="ID">Identifikátor</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Name(ByVal ID As Integer) As String
            Get
                Try
                    ' The vbTab is only whitespace inside the SQL text. The scalar is trimmed, and
                    ' a failure is logged and returns an empty string.
                    Using c As New NSCore.SQLClient.SQLCommand("SELECT " & vbTab & Culture.Translation.SQLTranslator.TSQLDynamic("Nazev") & " as Nazev   FROM  GLOBAL_Cenovehladiny with (nolock) where ID=" & ID)
                        Return c.ScalarString.Trim
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return ""
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Slevy cenové hladiny
        ''' </summary>
        ''' <param name="ID"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property BaseDiscount(ByVal ID As Integer) As Double
            Get
                Try
                    ' Rabat_Procenta is converted through its string form. The exception path
                    ' returns 0, so a failed read looks the same as a level with no discount.
                    Using c As New NSCore.SQLClient.SQLCommand("SELECT Rabat_Procenta from GLOBAL_Cenovehladiny with (nolock) where ID=" & ID)
                        Return c.ExecuteScalar.ToString.ToDouble
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Vrací primární/sekundární prioritu cenové hladiny
        ''' </summary>
        ''' <param name="ID"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Priorization(ByVal ID As Integer) As PriceLevelPriorities
            Get
                Try
                    Using c As New NSCore.SQLClient.SQLCommand("SELECT PriceLevelOption from GLOBAL_Cenovehladiny with (nolock) where ID=" & ID)
                        ' -1 is passed to ScalarInt32. CType accepts any integer, so the enum
                        ' value is whatever number comes back, even one that is not a defined
                        ' member. Only an exception maps to PriorityOnDiscount.
                        Return CType(c.ScalarInt32(-1), PriceLevelPriorities)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return PriceLevelPriorities.PriorityOnDiscount
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Identifikátor referenční cenové hladiny
        ''' </summary>
        ''' <value>Identifikátor</value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property IDReferencePriceLevel() As Integer
            Get
                Try
                    ' The reference level is the row flagged Referencni=1. The query has no ORDER
                    ' BY, so if several rows are flagged, the server decides which ID comes back.
                    ' An exception returns -1.
                    Using c As New NSCore.SQLClient.SQLCommand("SELECT ID from GLOBAL_Cenovehladiny with (nolock) where Referencni=1 ")
                        Return c.ScalarInt32(-1)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Počet přiřazených zákazníků
        ''' </summary>
        ''' <param name="IDPriceLevel">Identifiáktor</param>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property AssignedCustomers(ByVal IDPriceLevel As Integer) As Integer
            Get
                Try
                    ' Counts contacts in SYSTEM_Kontakty whose CenovaSkupina equals the level ID.
                    ' An exception is logged and returns 0.
                    Using c As New NSCore.SQLClient.SQLCommand("SELECT count(ID) as cid from SYSTEM_Kontakty with (nolock) WHERE CenovaSkupina=" & IDPriceLevel)
                        Return c.ScalarInt32
                    End Using

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Provede smazání cenové hladiny, pokud není obsazena zákazníky
        ''' </summary>
        ''' <param name="ID">Iedntifikátor</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Delete(ByVal ID As Integer) As Boolean
            ' The guard relies on AssignedCustomers, which also returns 0 when its query throws.
            ' In that case the delete is still attempted.
            If AssignedCustomers(ID) > 0 Then
                Return False
            Else
                Try
                    ' DELETE without FROM is valid T-SQL. The affected row count is not checked,
                    ' so deleting an ID that does not exist still returns True; only an exception
                    ' returns False.
                    Using c As New NSCore.SQLClient.SQLCommand("DELETE" & vbTab & "GLOBAL_CenoveHladiny WHERE ID=" & ID)
                        c.ExecuteNonQuery()
                    End Using
                    Return True
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End If
        End Function

    End Class


End Namespace

Namespace Prices.Product

    ''' <summary>
    ''' Nastavení cenové konfigurace partnera
    ''' </summary>
    ''' <remarks>Tato vlastnost by měla obsahovat konfiguraci společnou i pro jiné výpočetní/akce účely</remarks>
    Public Class PartnerPriceConfiguration

        ''' <summary>
        ''' The method works through three queries in order. The first resolves the parent partner,
        ''' the second reads the e-shop price level of the branch (branchID), and the third reads
        ''' the price settings of whichever contact those settings should come from. The order
        ''' matters: the second and third queries rely on IDPartner already being replaced by the
        ''' parent.
        ''' </summary>
        Public Sub New(ByVal IDPartner As Integer, ByVal IDPrijemce As Integer, Optional branchID As Integer = -1)
            Me.IDCurrencyDefault = Culture.Currency.Info.ID
            Me.IDPartner = IDPartner
            ' A recipient ID below 1 means the partner itself receives the goods. For example,
            ' IDPrijemce 0 with partner 50 makes IDPartnerBranch 50.
            If IDPrijemce < 1 Then IDPrijemce = IDPartner
            Me.IDPartnerBranch = IDPrijemce
            Using c As New NSCore.SQLClient.SQLCommand()
                Try
                    c.CommandText = " 
	SELECT		ISNULL(ID_Materska, -1) as IDParent ,
				isnull(CenovaSkupina,0) as CenovaSkupina, 
				isnull(ID_Area,-1) as IDArea, 
				isnull(Price_RCLevel,0) as RCLevel, 
				isnull(Stat,0) as IDStat, 
				(SELECT isnull(ID_Mena,-1) FROM SYSTEM_Kontakty with (nolock) WHERE ID=" & IDPartner & ") as IDMena, 
				isnull(Price_CustomerMode,0) as Price_CustomerMode 
	FROM		SYSTEM_Kontakty with (nolock) 
	WHERE		ID=" & IDPartner & " "
                    ' If the partner row is missing, IDPartnerSubordinate and IDPartnerParent stay
                    ' -1 and IDPartner keeps the argument.
                    If c.Read Then
                        Me.IDPartnerSubordinate = Me.IDPartner
                        Me.IDPartnerParent = c.Reader("IDParent").ToString.ToInt32
                        ' Example: partner 50 with parent 10 gives IDPartner 10,
                        ' IDPartnerSubordinate 50 and IDPartnerParent 10, so the later queries
                        ' work with 10.
                        If IDPartnerParent <> -1 Then
                            Me.IDPartner = IDPartnerParent
                        End If
                    End If
                    'fix vlastnosti na eshopu, cenová hladina specifická pro prodejnu na eshopu a vychystání zakázek
                    Dim eshopIDPriceLevel As Integer = -1
                    ' With the default branchID -1, or a branch without a value, no usable level
                    ' is found and eshopIDPriceLevel stays -1.
                    c.CommandText = " 
	SELECT		ISNULL(IDEshopPriceLevel, -1) as IDEshopPriceLevel 
	FROM		PROVOZOVNY_CIS_Strediska with (nolock) 
	WHERE		ID=" & branchID & " "
                    If c.Read Then
                        eshopIDPriceLevel = c.Reader("IDEshopPriceLevel").ToString.ToInt32
                    End If
                    'ceny provozovny jsou ve výchozím nastavení provázané s provozovnou
                    c.CommandText = " 
	SELECT		ISNULL(ID_Materska, -1) as IDParent ,
				isnull(CenovaSkupina,0) as CenovaSkupina, 
				isnull(ID_Area,-1) as IDArea, 
				isnull(Price_RCLevel,0) as RCLevel, 
				isnull(Stat,0) as IDStat, 
				(SELECT isnull(ID_Mena,-1) FROM SYSTEM_Kontakty with (nolock) WHERE ID=" & Me.IDPartner & ") as IDMena, 
				isnull(Price_CustomerMode,0) as Price_CustomerMode, 
				isnull(Price_EnableCustom,0) as Price_EnableCustom 
	FROM		SYSTEM_Kontakty with (nolock) 
	WHERE		ID=(SELECT CASE WHEN isnull(Price_EnableCustom,0)=0 Or isnull(Je_Provozovna,0)=0 THEN " & Me.IDPartner & " ELSE ID END  FROM SYSTEM_Kontakty with (nolock) WHERE ID=" & IDPrijemce & ") "

                    ' The third query reads the recipient's own row only when that row has both
                    ' Price_EnableCustom and Je_Provozovna set; otherwise it reads IDPartner,
                    ' which may already be the parent. For example, recipient 60 as a branch with
                    ' custom prices uses its own CenovaSkupina and area, and otherwise those of
                    ' partner 10 are used.
                    If c.Read Then
                        ' Here the unqualified IDPartner is the constructor parameter, which
                        ' shadows the property, so this tests the caller's original argument and
                        ' not the parent. A non-positive value is treated as an anonymous
                        ' purchase.
                        If IDPartner > 0 Then
                            ' CenovaSkupina is already ISNULL'ed to 0, so only a stored negative
                            ' value falls through. Example: -1 with an e-shop level of 4 gives 4,
                            ' and -1 with an e-shop level of -1 gives 0.
                            If c.Reader("CenovaSkupina").ToString.ToInt32 >= 0 Then
                                Me.IDPriceLevel = c.Reader("CenovaSkupina").ToString.ToInt32
                            ElseIf eshopIDPriceLevel >= 0 Then
                                Me.IDPriceLevel = eshopIDPriceLevel
                            Else
                                'automatické nastavení cenové skupiny podle prodejny
                                Me.IDPriceLevel = 0
                            End If
                        ElseIf eshopIDPriceLevel >= 0 Then 'anonymní nákup
                            Me.IDPriceLevel = eshopIDPriceLevel
                        Else
                            'automatické nastavení cenové skupiny podle prodejny
                            Me.IDPriceLevel = 0
                        End If
                        ' IDArea arrives as -1 when it is null in SQL, which matches the property
                        ' default of "no area".
                        Me.IDPriceArea = c.Reader("IDArea").ToString.ToInt32(-1)

                        ' RCLevel and Price_CustomerMode are cast from stored integers straight to
                        ' their enums; a null becomes 0 in SQL before the cast.
                        Me.RCLevel = CType(c.Reader("RCLevel").ToString.ToInt32, Policy.RefferencePriceLevel)
                        Me.IDPartnerCountry = c.Reader("IDStat").ToString.ToInt32
                        Me.PriceType = CType(c.Reader("Price_CustomerMode").ToString.ToInt32, Partners.CenovyRezimZakaznika)

                        ' The IDMena subquery filters on Me.IDPartner, so the currency always
                        ' comes from the main partner, even when the recipient branch's row
                        ' supplies the other settings.
                        Me.IDCurrencyPartner = c.Reader("IDMena").ToString.ToInt32(-1)
                        Me.BranchCustomPrices = c.Reader("Price_EnableCustom").ToString.ToBoolean
                        ' Example: default currency 1 and partner currency 2 set IDCurrencyPrice
                        ' to 2 and leave the alternative at -1. When the two match,
                        ' IDCurrencyPrice stays -1 and the alternative currency is taken from the
                        ' global price configuration.
                        If Not IDCurrencyDefault = IDCurrencyPartner Then
                            IDCurrencyPrice = IDCurrencyPartner
                        Else
                            IDCurrencyAlternative = CInt(Config.Configuration(Of Config.[Global].Prices.All).O.Currencies.AlternativeCurrency)
                        End If
                    ElseIf eshopIDPriceLevel >= 0 Then 'fallback prodejna kdyz neni nalezen hlavni partner - anonymni nakup
                        Me.IDPriceLevel = eshopIDPriceLevel
                    Else
                        Me.IDPriceLevel = 0
                    End If

                Catch ex As Exception
                    Throw ex
                End Try
            End Using
        End Sub

#Region "Atributy A vlastnosti"
        ''' <summary>
        ''' Identifikátor partnera/společnosti
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDPartner As Integer = -1

        ''' <summary>
        ''' Identifikátor provozovny partnera/společnosti
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDPartnerBranch As Integer = -1
        ''' <summary>
        ''' Povolení vlastních cen provozovny partnera
        ''' </summary>
        ''' <remarks></remarks>
        Public Property BranchCustomPrices As Boolean = False
        ''' <summary>
        ''' Identifikátor hlavního partnera (matka)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDPartnerParent As Integer = -1
        ''' <summary>
        ''' Identifikátor podřízeného partnera (dcera)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDPartnerSubordinate As Integer = -1
        ''' <summary>
        ''' Identifikátor cenové hladiny partnera
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDPriceLevel As Integer = 0
        ''' <summary>
        ''' Identifikátor cenové oblasti partnera
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDPriceArea As Integer = -1
        ''' <summary>
        ''' Identifikátor cenového režimu zákazníka
        ''' </summary>
        ''' <remarks></remarks>
        Public Property PriceType As Partners.CenovyRezimZakaznika = Partners.CenovyRezimZakaznika.Rabat_z_MOC

        ''' <summary>
        ''' Referenční země
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDPartnerCountry As Integer = -1
        ''' <summary>
        ''' Identifikátor zdrojové pro ceny zákazníka
        ''' </summary>
        ''' <remarks></remarks>
        Public Property RCLevel As Policy.RefferencePriceLevel = Policy.RefferencePriceLevel.SystemDefault

        ''' <summary>
        ''' Identifikátor výchozí měny systému
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDCurrencyDefault As Integer = -1
        ''' <summary>
        ''' Identifikátor primární měny zákazníka
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDCurrencyPartner As Integer = -1
        ''' <summary>
        ''' Identifikátor měny zadané ceny
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDCurrencyPrice As Integer = -1
        ''' <summary>
        ''' Identifikátor alternativní/eurové měny
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IDCurrencyAlternative As Integer = -1
#End Region

    End Class

    ''' <summary>
    ''' Cena zboží
    ''' </summary>
    Public Class Price

        Public Shared Function CenaNew(ByVal IDCustomer As Integer, ByVal IDCustomerBranch As Integer, ByVal ID As Integer, ByVal EshopDiscount As Boolean, Optional branchID As Integer = -1) As TemporaryCatalogItemPrice
            Dim IDs As New List(Of Integer)
            IDs.Add(ID)
            ' Wraps the single ID in a one-item list and returns the first item of that result, or
            ' a placeholder with ID -1 when that result is empty.
            Dim prices As TemporaryCatalogItemPriceResult = CenaNew(IDCustomer, IDCustomerBranch, IDs, EshopDiscount, branchID)
            If prices.Count = 0 Then Return New TemporaryCatalogItemPrice(-1)
            Return prices(0)
        End Function

        ''' <summary>
        ''' Any exception, including one from the configuration constructor, is logged rather than
        ''' thrown. The caller then gets the rows added so far, which may be none.
        ''' </summary>
        Public Shared Function CenaNew(ByVal IDCustomer As Integer, ByVal IDCustomerBranch As Integer, ByVal IDs As List(Of Integer), ByVal EshopDiscount As Boolean, Optional branchID As Integer = -1) As TemporaryCatalogItemPriceResult
            ' The result is created with the currency rounding digits from the localization
            ' configuration.
            Dim result As New TemporaryCatalogItemPriceResult(Config.Configuration(Of Config.[Global].Localization.Rounding).O.CurrencyDigits)

            Using c As New NSCore.SQLClient.SQLCommand()
                Try
                    'získat cenové parametry partnera
                    Dim priceConfig As New PartnerPriceConfiguration(IDCustomer, IDCustomerBranch, branchID)
                    ' ERCust stays a fresh ExchangeRate unless the partner's currency differs from
                    ' the default. In that case it is loaded for invoices using the partner's
                    ' currency and IDPartner, which is the parent when one exists. Its rate feeds
                    ' both @ExRate and every item.
                    Dim ERCust As New Culture.ExRates.ExchangeRate
                    Dim ERDef As New Culture.ExRates.ExchangeRate
                    'zákaznická eraza
                    If Not priceConfig.IDCurrencyDefault = priceConfig.IDCurrencyPartner Then
                        'naplnění zákaznické měny
                        ERCust = Culture.ExRates.ExchangeRate.GetExRate(NSCore.Culture.ExRates.ExRatePurposes.Invoices, priceConfig.IDCurrencyPartner, priceConfig.IDPartner)
                    ElseIf priceConfig.IDCurrencyAlternative > 0 Then
                        Dim ExratePriceLevel As Culture.ExRates.ExchangeRate = Culture.ExRates.ExchangeRate.GetExRate(NSCore.Culture.ExRates.ExRatePurposes.Invoices, priceConfig.IDCurrencyAlternative, -1)
                    End If

                    Dim txtCmd As String = ""
                    ' The ID list is turned into text by ListToSQL and split back into rows by
                    ' fn_RowValuesToTable to fill the @IDs table variable of type dbo.IDsList.
                    txtCmd += vbNewLine + "DECLARE        @IDs dbo.IDsList  "
                    txtCmd += vbNewLine + "INSERT INTO    @IDs (id) SELECT ID FROM dbo.fn_RowValuesToTable ('" & Database.Utils.ListToSQL(IDs) & "')"
                    ' @IDCustomer receives the raw IDCustomer argument, not the parent resolved in
                    ' priceConfig, while @IDCurrency is the main partner's currency.
                    txtCmd += vbNewLine + "DECLARE @IDCustomer int ; SET @IDCustomer = " & IDCustomer & " "
                    txtCmd += vbNewLine + "DECLARE @IDCurrency int ; SET @IDCurrency =  " & priceConfig.IDCurrencyPartner & " "
                    txtCmd += vbNewLine + "DECLARE @ExRate decimal (18,4)  ; SET @ExRate = " & ERCust.exRate.ToSQLFormat & "  "
                    ' IDSkupina is the product's parent ID when one exists, otherwise the
                    ' product's own ID, and -1 when the product row is missing.
                    txtCmd += vbNewLine + "	SELECT		isnull(Skupiny.ID, isnull(SKLAD_Produkty.ID, -1))		IDSkupina,  "
                    txtCmd += vbNewLine + "				isnull(SKLAD_Produkty.Cena_Nakupni,0.00)				PurchasePrice,"
                    ' When no VAT rate row joins, the configured default product VAT rate is used
                    ' instead.
                    txtCmd += vbNewLine + "				CONVERT(decimal(19,2),isnull(VATRateVirtualTable.Value, " & CDbl(Config.Configuration(Of Config.[Global].Products.General).O.KartaProduktuDPHSazba).ToSQLFormat & "))			SazbaDPH, "
                    txtCmd += vbNewLine + "				Cenik.* "
                    txtCmd += vbNewLine + "	FROM		dbo.fn_PriceList(@IDs ,@IDCustomer, @IDCurrency, @ExRate,0)		Cenik  "
                    txtCmd += vbNewLine + "	LEFT JOIN	SKLAD_Produkty				WITH (NOLOCK) ON SKLAD_Produkty.ID = Cenik.ID  "
                    txtCmd += vbNewLine + "	LEFT JOIN	SKLAD_Produkty Skupiny		with (nolock) on Skupiny.ID = SKLAD_Produkty.ID_Parent   "
                    ' The VAT rate ID is taken from the parent group first and then from the
                    ' product. The -1 fallback matches no row, which leads to the default rate
                    ' above.
                    txtCmd += vbNewLine + "	LEFT JOIN	(" & Accounting.SQLVat.VATRateVirtualTable(Nothing) & ") VATRateVirtualTable ON VATRateVirtualTable.ID = isnull(Skupiny.ID_SazbaDPH, isnull(SKLAD_Produkty.ID_SazbaDPH, -1))  "
                    ' Rows come back ordered by product ID, not in the order of the IDs argument.
                    ' For example, IDs {9, 2} give the row for 2 first, and callers that use index
                    ' 0 get the lowest ID.
                    txtCmd += vbNewLine + "	ORDER BY	SKLAD_Produkty.ID "
                    c.CommandText = txtCmd

                    ' Each row becomes one item. Base-currency and foreign prices come from
                    ' fn_PriceList columns, while the special, group, quantity and e-shop
                    ' discounts are set to 0 here.
                    While c.Read
                        Dim res As New TemporaryCatalogItemPrice(c.Reader("ID").ToString.ToInt32) With {
                            .IDSkupina = c.Reader("IDSkupina").ToString.ToInt32(-1),
                            .ExRate = ERCust.exRate,
                            .ExRateDivide = ERCust.Divide,
                            .ExRateActionPrice = ERCust.exRate,
                            .DPHSazba = c.Reader("SazbaDPH").ToString.ToInt32,
                            .CenaNakupni = c.Reader("PurchasePrice").ToString.ToDouble,
                            .CenaProdejni = c.Reader("PriceBaseCurrency").ToString.ToDouble,
                            .CenaProdejniCizi = c.Reader("Price").ToString.ToDouble,
                            .CenaPultova = c.Reader("EndPriceBaseCurrency").ToString.ToDouble,
                            .CenaPultovaCizi = c.Reader("EndPrice").ToString.ToDouble,
                            .RabatZakladni = c.Reader("Discount").ToString.ToDouble,
                            .RabatSpecialni = 0,
                            .RabatSkupina = 0,
                            .RabatMnozstevni = 0,
                            .RabatEshop = 0}
                        result.Add(res)
                    End While
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
            Return result
        End Function

    End Class

End Namespace
