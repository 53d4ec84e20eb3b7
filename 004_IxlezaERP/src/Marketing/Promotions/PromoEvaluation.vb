' Promotion support. CenoveAkce.CloseActionItems closes stock-bound promotion items of a product
' once its remaining stock is gone. PromoEvaluation collects PromoEvaluationItem entries for one
' partner and foreign currency and sums their totals, and each item fills its brand and product
' group IDs from SKLAD_Produkty when it is constructed, so every new item costs one query.
' PromoBanner writes, clears, reads and selects the banner image kept in
' MARKETING_DocumentPrinting. Failures in the database work are logged through Logger.LogEx and
' signalled by False, Nothing or -1 rather than thrown.
Imports System.IO
Imports Ixleza.ERP.Catalogs.Products
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Marketing.Promotions

    Public Class CenoveAkce

        ''' <summary>
        ''' Looks up the catalog item for IDProdukt; a result of 0 or less means none, and nothing
        ''' is done. Otherwise it reads the remaining stock through WhsCardGroup.MJZustatek, passing
        ''' True as the third argument when IDSklad is below 1. When MJSkladem is 0 or less, it
        ''' closes the product's items in promotions marked OnlyOnStock whose OnlyOnStockID equals
        ''' IDSklad. Positive stock, for example MJSkladem 2, leaves everything open.
        ''' </summary>
        Public Shared Sub CloseActionItems(ByVal IDProdukt As Integer, ByVal IDSklad As Integer)
            Using sqlCommad As New NSCore.SQLClient.SQLCommand
                Try
                    Dim IDCatalogItem As Integer = CatalogItemProduct.IDCatalogItem(IDProdukt)
                    If IDCatalogItem > 0 Then
                        WhsCard.GetID(IDProdukt, IDSklad, False)
                        Dim zustatek = WhsCardGroup.MJZustatek(IDCatalogItem, IDSklad, IDSklad < 1)
                        If zustatek.MJSkladem <= 0 Then
                            ' ClosedDate is stamped only on the first close. Rows already closed
                            ' keep their first date, so repeated calls don't move it.
                            sqlCommad.CommandText = "
	UPDATE		SKLAD_Produkty_Akce_Polozky 
	SET			Closed=1, 
				ClosedDate = CASE WHEN isnull(Closed,0)=0 THEN GetDate() ELSE ClosedDate END 
	FROM		SKLAD_Produkty_Akce_Polozky 
	LEFT JOIN 	SKLAD_Produkty_Akce ON SKLAD_Produkty_Akce_Polozky.ID_Akce=SKLAD_Produkty_Akce.ID 
	WHERE		SKLAD_Produkty_Akce_Polozky.ID_Produkt=" & IDCatalogItem & " 
			AND	SKLAD_Produkty_Akce.OnlyOnStock=1 
			AND	SKLAD_Produkty_Akce.OnlyOnStockID=" & IDSklad
                            sqlCommad.ExecuteNonQuery()
                        End If
                    End If

                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' Items are added through the inherited List methods. The totals below are recomputed on every
    ''' read, so they always reflect the current contents.
    ''' </summary>
    Public Class PromoEvaluation
        Inherits System.Collections.Generic.List(Of PromoEvaluationItem)

        Private _IDPartner As Integer = -1
        Private iForeignCurrency As NSCore.Culture.Currencies = NSCore.Culture.Currencies.NONE

        Public Sub New(ByVal IDPartner As Integer, ByVal ForeignCurrency As NSCore.Culture.Currencies)
            _IDPartner = IDPartner
            iForeignCurrency = ForeignCurrency
        End Sub

        Public ReadOnly Property IDPartner As Integer
            Get
                Return _IDPartner
            End Get
        End Property

        Public ReadOnly Property ForeignCurrency As NSCore.Culture.CurrencyInfo
            Get
                ' Resolves the stored currency code to its CurrencyInfo on each read.
                Return Culture.Currency.Info(iForeignCurrency)
            End Get
        End Property

        Public ReadOnly Property PriceTotal As Double
            Get
                ' Plain sum over the items, 0.0 for an empty list; for example, items of 100 and
                ' 50.5 give 150.5. PriceTotalForeign sums the foreign totals the same way.
                Dim Returned As Double = 0.0
                For Each Itm In Me
                    Returned += Itm.PriceTotal
                Next
                Return Returned
            End Get
        End Property

        Public ReadOnly Property PriceTotalForeign As Double
            Get
                Dim Returned As Double = 0.0
                For Each Itm In Me
                    Returned += Itm.PriceTotalForeign
                Next
                Return Returned
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One evaluated catalog item; all values are fixed in the constructor and exposed read-only.
    ''' </summary>
    Public Class PromoEvaluationItem
        Private _IDCatalogItem As Integer = -1
        Private _BrandName As String = ""
        Private _IDProductGroup As Integer = -1
        Private _IDProductSubgroup As Integer = -1
        Private _IDProductSortiment As Integer = -1

        Private _Qty As Double = 0.0
        Private _PriceTotal As Double = 0.0
        Private _PriceTotalForeign As Double = 0.0

        Public ReadOnly Property IDCatalogItem As Integer
            Get
                Return _IDCatalogItem
            End Get
        End Property

        Public ReadOnly Property BrandName As String
            Get
                Return _BrandName
            End Get
        End Property

        Public ReadOnly Property IDProductGroup As Integer
            Get
                Return _IDProductGroup
            End Get
        End Property

        Public ReadOnly Property IDProductSubgroup As Integer
            Get
                Return _IDProductSubgroup
            End Get
        End Property

        Public ReadOnly Property IDProductSortiment As Integer
            Get
                Return _IDProductSortiment
            End Get
        End Property

        Public ReadOnly Property Qty As Double
            Get
                Return _Qty
            End Get
        End Property

        Public ReadOnly Property PriceTotal As Double
            Get
                Return _PriceTotal
            End Get
        End Property

        Public ReadOnly Property PriceTotalForeign As Double
            Get
                Return _PriceTotalForeign
            End Get
        End Property

        ''' <summary>
        ''' The caller's quantity and prices are stored first, so they stay set even if the lookup
        ''' fails. The product row then supplies the brand and the group, subgroup and sortiment
        ''' IDs. If no row exists for IDCatalogItem, or the query throws, these keep their defaults
        ''' of "" and -1.
        ''' </summary>
        Public Sub New(ByVal IDCatalogItem As Integer, ByVal Qty As Double, ByVal PriceTotal As Double, ByVal PriceTotalForeign As Double)
            _IDCatalogItem = IDCatalogItem
            _Qty = Qty
            _PriceTotal = PriceTotal
            _PriceTotalForeign = PriceTotalForeign
            Try
                Using sqlCmd As New NSCore.SQLClient.SQLCommand
                    Dim dataReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                    ' isnull maps missing values to the same defaults the fields start with. A
                    ' product with no group therefore reads -1 whether or not its row exists.
                    sqlCmd.CommandText = "SELECT isnull(TecDoc_BrandName,'') as BrandName, isnull(ID_Skupina,-1) as IDGroup, isnull(ID_Podskupina,-1) as IDSubgroup, isnull(ID_Sortiment,-1) as IDSortiment FROM SKLAD_Produkty with (nolock) WHERE ID=" & Me.IDCatalogItem
                    dataReader = sqlCmd.ExecuteReader
                    If dataReader.Read Then
                        _BrandName = dataReader.Item("BrandName")
                        _IDProductGroup = dataReader.Item("IDGroup")
                        _IDProductSubgroup = dataReader.Item("IDSubgroup")
                        _IDProductSortiment = dataReader.Item("IDSortiment")
                    End If
                    dataReader.Close()
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub
    End Class

    Public Class PromoBanner
        Public Shared Function Update(ByVal ID As Integer, ByVal FilePath As String) As Boolean
            Try
                Using sqlCmd As New NSCore.SQLClient.SQLCommand
                    sqlCmd.CommandText = "
	UPDATE		MARKETING_DocumentPrinting 
	SET			PromoBannerData = @Obrazek 
	WHERE		ID = " & ID

                    Dim b() As Byte
                    Using fs As New System.IO.FileStream(FilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        Using rBinary As New System.IO.BinaryReader(fs)
                            ' fs.Length is a Long converted to Integer for ReadBytes. A file
                            ' longer than Integer.MaxValue bytes throws OverflowException, so the
                            ' function returns False.
                            b = rBinary.ReadBytes(fs.Length)
                            rBinary.Close()
                            fs.Close()
                        End Using
                    End Using

                    sqlCmd.Parameters.AddWithValue("@Obrazek", b)
                    sqlCmd.ExecuteNonQuery(2)
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Sets PromoBannerData to NULL for row ID. True means no exception was thrown, not that a
        ''' row changed.
        ''' </summary>
        Public Shared Function Clear(ByVal ID As Integer) As Boolean
            Using sqlCmd As New NSCore.SQLClient.SQLCommand
            Try
                sqlCmd.CommandText = "
	UPDATE		MARKETING_DocumentPrinting 
	SET			PromoBannerData = Null 
	WHERE		ID = " & ID
                sqlCmd.ExecuteNonQuery(2)
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
            End Using
        End Function

        ''' <summary>
        ''' Returns the stored banner as an Image. It returns Nothing when the row is missing, when
        ''' the column is NULL so the cast to Byte() fails, or when the bytes are not a readable
        ''' image. Only failures outside the inner Try are logged.
        ''' </summary>
        Public Shared Function GetImage(ByVal ID As Integer) As System.Drawing.Image
            Using sqlCmd As New NSCore.SQLClient.SQLCommand
            Dim dataReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing

            Try
                Dim Returned As [Drawing].Image = Nothing
                Dim Succes As Boolean = False
                sqlCmd.CommandText = "Select PromoBannerData from MARKETING_DocumentPrinting with (nolock) where ID=" & ID
                dataReader = sqlCmd.ExecuteReader
                If dataReader.Read Then
                    Try
                        Dim b() As Byte = dataReader("PromoBannerData")
                        ' The MemoryStream is not disposed here because Image.FromStream requires
                        ' its stream to stay open for the lifetime of the returned image.
                        Dim mstream As New MemoryStream(b)
                        Returned = [Drawing].Image.FromStream(mstream)
                        Succes = True
                    Catch
                        Succes = False
                    End Try
                End If
                dataReader.Close()

                If Succes Then Return Returned Else Return Nothing
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return Nothing
            End Try
            End Using
        End Function

        ''' <summary>
        ''' Returns the ID of a banner whose PromoValidFrom to PromoValidTo window contains the
        ''' current time, or -1 when there is none or the query fails. With several active rows
        ''' ExecuteScalar takes the first row returned, and with no ORDER BY which row that is is
        ''' not defined.
        ''' </summary>
        Public Shared Function GeIDActiveBanner() As Integer
            Try
                Dim Returned As Integer = -1
                Using sqlCmd As New NSCore.SQLClient.SQLCommand
                    sqlCmd.CommandText = " IF NOT EXISTS (SELECT ID FROM MARKETING_DocumentPrinting with (nolock) where PromoValidFrom<=getdate() and PromoValidTo>=getdate())    BEGIN      SELECT -1 as ID    END  ELSE    BEGIN	  SELECT ID FROM MARKETING_DocumentPrinting With (nolock) where PromoValidFrom<=getdate() And PromoValidTo>=getdate() END "
                    Returned = sqlCmd.ExecuteScalar
                End Using

                Return Returned
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return -1
            End Try
        End Function
    End Class

End Namespace
