' Holds one catalog product's details for a chosen warehouse, loaded by the shared Load function
' in a single query over the product, name, unit, min/max view and price list sources. Load fills
' the raw value properties. The read-only string properties format those values with units,
' placeholders or the system currency, and GetInformation picks one of those strings by a
' CatalogItemInformationType value. The constructor sets every string to empty and every number to
' zero, so the formatting properties can run on an instance that Load returned without data.
Option Strict Off

Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Part

Namespace Catalogs.Products.WMS
Public Class CatalogItemInfo
#Region "PROPERTIES"
    Public Property ID As Integer
    Public Property CatalogCode As String
    Public Property BrandName As String
    Public Property MainOENumber As String
    Public Property MainBarcode As String
    Public Property WeightValue As Double  'Weight in KG
    Public Property IdentificatorA As String
    Public Property IdentificatorB As String
    Public Property IdentificatorC As String
    Public Property MultiplyOrderQuantityValue As Double
    Public Property QuantityInPackageValue As Double
    Public Property QuantityMinValue As Double
    Public Property QuantityMaxValue As Double
    Public Property QuantityUnit As String
    Public Property Name As String
    Public Property RetailPriceValue As Double

    ''' <summary>
    ''' Joins with one space, so an empty BrandName leaves a trailing space, e.g. "X100 ".
    ''' </summary>
    Public ReadOnly Property CatalogCodeAndBrandName As String
        Get
            Return CatalogCode & " " & BrandName
        End Get
    End Property
    Public ReadOnly Property Weight As String
        Get
            ' Uses the current culture's number format, so 1.5 may appear as "1.5 kg" or "1,5 kg".
            Return WeightValue.ToString() & " kg"
        End Get
    End Property
    Public ReadOnly Property Identificators As String
        Get
            ' Each empty identificator shows as "_": for A "K7", B empty and C "Z2" the result is
            ' "K7 / _ / Z2". Length is called on each one, so they must not be Nothing; the
            ' constructor and Load only ever assign strings to them.
            Return If(IdentificatorA.Length > 0, IdentificatorA, "_") & " / " &
                   If(IdentificatorB.Length > 0, IdentificatorB, "_") & " / " &
                   If(IdentificatorC.Length > 0, IdentificatorC, "_")
        End Get
    End Property
    Public ReadOnly Property MultiplyOrderQuantity As String
        Get
            Return MultiplyOrderQuantityValue.ToString() & " " & QuantityUnit
        End Get
    End Property
    Public ReadOnly Property QuantityInPackage As String
        Get
            Return QuantityInPackageValue.ToString() & " " & QuantityUnit
        End Get
    End Property
    Public ReadOnly Property MinMax As String
        Get
            ' Both bounds share one unit: min 2, max 10 and unit "pcs" give "2 pcs / 10 pcs".
            Return QuantityMinValue.ToString & " " & QuantityUnit & " / " & QuantityMaxValue.ToString & " " & QuantityUnit
        End Get
    End Property
    Public ReadOnly Property RetailPrice As String
        Get
            ' The custom pattern always prints two decimals, and its spaces are literal separators
            ' between digit groups. The suffix is the Zkratka of the currency configured as
            ' SystemCurrrency in the global currency configuration, looked up again on every read.
            Return RetailPriceValue.ToString("# ### ###.00") & " " + Culture.Currency.Info(Config.Configuration(Of Config.Global.Currencies.Currency).O.SystemCurrrency).Zkratka
        End Get
    End Property

#End Region

#Region "CONSTRUCTORS"
    Public Sub New()
        ' -1 marks an instance with no loaded product; Load returns such an instance for IDs of
        ' zero or below and, freshly made, after an error.
        ID = -1
        CatalogCode = ""
        BrandName = ""
        MainOENumber = ""
        MainBarcode = ""
        WeightValue = 0.0
        IdentificatorA = ""
        IdentificatorB = ""
        IdentificatorC = ""
        MultiplyOrderQuantityValue = 0.0
        QuantityInPackageValue = 0.0
        QuantityMinValue = 0.0
        QuantityMaxValue = 0.0
        QuantityUnit = ""
        Name = ""
        RetailPriceValue = 0.0
    End Sub

#End Region

#Region "SHARED FUNCTIONS"
    ''' <summary>
    ''' Builds one CatalogItemInfo for CatalogItemID, with min/max quantities taken for WarehouseID;
    ''' the price list function is given a table holding just this one ID.
    ''' </summary>
    Public Shared Function Load(ByVal CatalogItemID As Integer, ByVal WarehouseID As Integer) As CatalogItemInfo
        Using _SQLC As New SQLClient.SQLCommand
            Try
                Dim _CatalogItemInfo As New CatalogItemInfo
                'Nejprve kontrola zda jsou uvedeny relevantni vstupni parametry
                If CatalogItemID <= 0 Then
                    Return _CatalogItemInfo
                End If
                ' ID is set before the query, so a product that has no row comes back with this ID
                ' but with all other values still at their defaults.
                _CatalogItemInfo.ID = CatalogItemID
                'Nacteni  informací o produktu
                _SQLC.CommandText = " 
	Declare       @IDs dbo.IDsList
	INSERT INTO   @IDs (ID) Select ID FROM SKLAD_Produkty With (nolock) WHERE SKLAD_Produkty.ID = " & _CatalogItemInfo.ID & " 
	
	SELECT		isnull(SKLAD_Produkty.Kod_Zbozi, '')				CatalogCode, 
				isnull(SKLAD_Produkty.TecDoc_BrandName, '')			BrandName, 
				isnull(SKLAD_Produkty.Kod_OE, '')					MainOENumber, 
				isnull(SKLAD_Produkty.CarovyKod, '')				MainBarcode, 
				isnull(SKLAD_Produkty.DINFO_Vaha, 0)				Weight, 
				isnull(SKLAD_Produkty.IdentifA, '')					IdentificatorA, 
				isnull(SKLAD_Produkty.IdentifB, '')					IdentificatorB, 
				isnull(SKLAD_Produkty.IdentifC, '')					IdentificatorC, 
				isnull(SKLAD_CIS_Nazvy.Nazev, '')					Name, 
				isnull(SKLAD_Produkty.MinOrderMJ, 1)				MultiplyOrderQuantity, 
				isnull(SKLAD_Produkty.QuantityMJ, 1)				QuantityInPackage, 
				isnull(v_SKLAD_MinMax_Group_Season.MJ_Min, 0.00)	QuantityMin, 
				isnull(v_SKLAD_MinMax_Group_Season.MJ_Max, 0.00)	QuantityMax, 
				isnull(a_Ciselnik.Val_3, '')						QuantityUnit, 
				isnull(Cenik.EndPrice, 0)							RetailPrice 
	FROM		SKLAD_Produkty							with (nolock) 
	LEFT JOIN	SKLAD_CIS_Nazvy							with (nolock)	ON	SKLAD_CIS_Nazvy.ID = SKLAD_Produkty.ID_Nazev 
	LEFT JOIN	a_Ciselnik								with (nolock)	ON	a_Ciselnik.ID = SKLAD_Produkty.ID_MJ_Zakladni 
  LEFT JOIN	v_SKLAD_MinMax_Group_Season				with (nolock)	ON	v_SKLAD_MinMax_Group_Season.ID_Skupina = SKLAD_Produkty.ID 
																			AND	v_SKLAD_MinMax_Group_Season.ID_Sklad = " & WarehouseID & " 
	LEFT JOIN	dbo.fn_PriceList(@IDs ,-1, -1, 1,0) Cenik				ON	Cenik.ID = SKLAD_Produkty.ID 
	WHERE		SKLAD_Produkty.ID = " & _CatalogItemInfo.ID & " 
	 "
                ' Only the first row is used. The LEFT JOINs keep the product row even when the
                ' name, unit, min/max or price is missing, and the isnull defaults fill those
                ' columns.
                If _SQLC.Read Then
                    _CatalogItemInfo.CatalogCode = _SQLC.Reader("CatalogCode").ToString.Trim
                    _CatalogItemInfo.BrandName = _SQLC.Reader("BrandName").ToString.Trim
                    _CatalogItemInfo.MainOENumber = _SQLC.Reader("MainOENumber").ToString.Trim
                    _CatalogItemInfo.MainBarcode = _SQLC.Reader("MainBarcode").ToString.Trim
                    _CatalogItemInfo.WeightValue = _SQLC.Reader("Weight").ToString.ToDouble
                    _CatalogItemInfo.IdentificatorA = _SQLC.Reader("IdentificatorA").ToString.Trim
                    _CatalogItemInfo.IdentificatorB = _SQLC.Reader("IdentificatorB").ToString.Trim
                    _CatalogItemInfo.IdentificatorC = _SQLC.Reader("IdentificatorC").ToString.Trim
                    _CatalogItemInfo.Name = _SQLC.Reader("Name").ToString.Trim
                    ' Zero or negative order multiples and package sizes become 1, on top of the
                    ' SQL default of 1 for NULL: 0 gives 1, while 2.5 stays 2.5.
                    _CatalogItemInfo.MultiplyOrderQuantityValue = If(_SQLC.Reader("MultiplyOrderQuantity").ToString.ToDouble <= 0.0, 1, _SQLC.Reader("MultiplyOrderQuantity").ToString.ToDouble)
                    _CatalogItemInfo.QuantityInPackageValue = If(_SQLC.Reader("QuantityInPackage").ToString.ToDouble <= 0.0, 1, _SQLC.Reader("QuantityInPackage").ToString.ToDouble)
                    _CatalogItemInfo.QuantityMinValue = _SQLC.Reader("QuantityMin").ToString.ToDouble
                    _CatalogItemInfo.QuantityMaxValue = _SQLC.Reader("QuantityMax").ToString.ToDouble
                    _CatalogItemInfo.QuantityUnit = _SQLC.Reader("QuantityUnit").ToString.Trim
                    _CatalogItemInfo.RetailPriceValue = _SQLC.Reader("RetailPrice").ToString.ToDouble
                End If
                Return _CatalogItemInfo
            Catch ex As Exception
                Call Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                ' After an error a fresh instance is returned, so partly filled values and the ID
                ' set above are dropped.
                Return New CatalogItemInfo
            End Try
        End Using
    End Function

#End Region

#Region "FUNCTIONS"
    ''' <summary>
    ''' Maps each listed CatalogItemInformationType value to the matching raw or formatted property;
    ''' any value not listed returns an empty string.
    ''' </summary>
    Public Function GetInformation(ByVal CatalogItemInformation As CatalogItemInformationType) As String
        Select Case CatalogItemInformation
            Case CatalogItemInformationType.CatalogCode
                Return CatalogCode
            Case CatalogItemInformationType.BrandName
                Return BrandName
            Case CatalogItemInformationType.CatalogCodeAndBrandName
                Return CatalogCodeAndBrandName
            Case CatalogItemInformationType.MainBarcode
                Return MainBarcode
            Case CatalogItemInformationType.MainOENumber
                Return MainOENumber
            Case CatalogItemInformationType.Weight
                Return Weight
            Case CatalogItemInformationType.Identificators
                Return Identificators
            Case CatalogItemInformationType.Name
                Return Name
            Case CatalogItemInformationType.MultiplyOrderQuantity
                Return MultiplyOrderQuantity
            Case CatalogItemInformationType.QuantityInPackage
                Return QuantityInPackage
            Case CatalogItemInformationType.MinMax
                Return MinMax
            Case CatalogItemInformationType.RetailPrice
                Return RetailPrice
        End Select
        Return ""
    End Function

#End Region

End Class

End Namespace
