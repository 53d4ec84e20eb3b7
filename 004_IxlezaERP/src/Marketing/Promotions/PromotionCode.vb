' Looks up a promotion code in MARKETING_PromotionCodes, decides whether it can be used now, and
' works out the discount it gives on an evaluation's items. EvaluatePromoCode reads the code's row
' into a PromotionCodeInfo. It checks the date window and the branch, then calls LoadLimitations
' to fill the brand, catalog-item and group lists. Only after that does it read
' DiscountValueForeign, which filters the items of the ValidationParams through those lists. The
' Delete methods remove a promotion, or single limitation rows by their own row ID. Each method
' logs and swallows exceptions instead of throwing.
Imports Microsoft.Data.SqlClient
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Marketing.Promotions
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.SQLClient
Imports SQLCommand = Ixleza.ElvaLia.SQLClient.SQLCommand
Namespace Marketing.Promotions
Public Class PromotionCode

#Region "Methods"

    ''' <summary>
    ''' Returns a PromotionCodeInfo in every case; callers must check Status rather than expect an
    ''' exception. A Valid result also has AffectedItems filled by the DiscountValueForeign read.
    ''' </summary>
    Public Shared Function EvaluatePromoCode(ByVal params As ValidationParams) As PromotionCodeInfo
        ' Status starts at _na, so if an exception occurs before any status is assigned, the
        ' caller receives _na.
        Dim PromoCode As New PromotionCodeInfo(params)

        Try
            Using SQL As New SQLCommand
                Dim rdr As SqlDataReader = Nothing
                Dim QueryText As String

                QueryText = ""
                QueryText &= vbCrLf & "SELECT    * "
                QueryText &= vbCrLf & "FROM      MARKETING_PromotionCodes with (nolock) "
                ' The code is upper-cased and its single quotes are doubled, so it stays a single
                ' string literal in the query text.
                QueryText &= vbCrLf & "WHERE     PromoCode = '" & params.Code.ToUpper.Replace("'", "''") & "' "

                SQL.CommandText = QueryText
                rdr = SQL.ExecuteReader()

                With PromoCode

                    ' Only the first matching row is read; any further rows with the same
                    ' PromoCode are ignored.
                    If rdr.Read Then
                        .ID = CInt(rdr("ID"))
                        .IDCustomerGroup = CInt(rdr("IDCustomerGroup"))
                        .IDBranch = CInt(rdr("IDBranch"))
                        .Code = CStr(rdr("PromoCode"))
                        .Name = CStr(rdr("PromoName"))
                        .IDServiceItem = CInt(rdr("IDDiscountItem"))
                        .DiscountPercent = CDbl(rdr("DiscountPercent"))
                        ' DBNull becomes Nothing, so the Date? properties can represent an open
                        ' start or end.
                        .ValidFrom = If(rdr("ValidFrom") Is DBNull.Value, Nothing, rdr("ValidFrom"))
                        .ValidTo = If(rdr("ValidTo") Is DBNull.Value, Nothing, rdr("ValidTo"))
                        ' Only a stored value of exactly 1 turns a limitation on; any other value
                        ' leaves that filter off.
                        .BrandsLimited = (rdr("LimitedBrands").ToString.ToInt32 = 1)
                        .CatalogItemsLimited = (rdr("LimitedItems").ToString.ToInt32 = 1)
                        .GroupsLimited = (rdr("LimitedGroups").ToString.ToInt32 = 1)

                        ' With a nullable ValidFrom, a Nothing start makes this comparison
                        ' Nothing, which If treats as False, so a code without a start date is
                        ' CodeInvalid.
                        If (.ValidFrom <= Date.Now) Then
                            ' A missing end date means the code stays valid indefinitely once
                            ' started.
                            If (.ValidTo Is Nothing) Then
                                .Status = PromotionCodeStatuses.Valid
                            ElseIf (.ValidTo >= Date.Now) Then
                                .Status = PromotionCodeStatuses.Valid
                            Else
                                .Status = PromotionCodeStatuses.CodeInvalid
                            End If
                        Else
                            .Status = PromotionCodeStatuses.CodeInvalid
                        End If
                    Else
                        .Status = PromotionCodeStatuses.CodeNotFound
                    End If

                    ' The reader is closed here because LoadLimitations opens new readers through
                    ' its own command.
                    rdr.Close()
                    ' A positive IDBranch ties the code to one branch. For example, promo IDBranch
                    ' 4 with params IDBranch 7 gives ValidNotApplicable. An IDBranch of 0 or -1
                    ' lets the code apply at any branch.
                    If .Status = PromotionCodeStatuses.Valid And .IDBranch > 0 And params.IDBranch <> .IDBranch Then .Status = PromotionCodeStatuses.ValidNotApplicable
                    If .Status = PromotionCodeStatuses.Valid Then
                        ' Limits must be loaded before the discount is read, because the brand, item
                        ' and group filters use these lists.
                        LoadLimitations(PromoCode)
                        ' Reading this property also rebuilds AffectedItems. A zero total, for
                        ' example when no item passes the brand, item or group filters, marks the
                        ' code as not applicable.
                        If .DiscountValueForeign <= 0 Then .Status = PromotionCodeStatuses.ValidNotApplicable
                    End If
                End With
            End Using
        Catch ex As Exception
            ' Errors are only logged; the partially filled PromoCode is still returned below.
            Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return PromoCode
    End Function

    ''' <summary>
    ''' Appends the promo's brand names, catalog item IDs and product group IDs to the existing
    ''' lists. On error the lists may hold only the rows read so far.
    ''' </summary>
    Private Shared Sub LoadLimitations(ByRef PromoCode As PromotionCodeInfo)
        ' Each of the three queries filters its limitation table by the promo's ID, loaded earlier
        ' by EvaluatePromoCode.
        Try
            Using SQL As New SQLCommand
                Dim rdr As SqlDataReader = Nothing
                Dim QueryText As String

                QueryText = ""
                With PromoCode
                    QueryText = "SELECT * FROM MARKETING_PromotionCodes_Brands with (nolock) " & "WHERE IDPromo=" & PromoCode.ID
                    SQL.CommandText = QueryText
                    rdr = SQL.ExecuteReader()
                    While rdr.Read
                        .Brands.Add(CStr(rdr("BrandName")))
                    End While
                    ' Each reader is closed before the next query is run on the same command.
                    rdr.Close()

                    QueryText = "SELECT * FROM MARKETING_PromotionCodes_Items with (nolock) " & "WHERE IDPromo=" & PromoCode.ID
                    SQL.CommandText = QueryText
                    rdr = SQL.ExecuteReader()
                    While rdr.Read
                        .CatalogItems.Add(CInt(rdr("IDCatalogItem")))
                    End While
                    rdr.Close()

                    QueryText = "SELECT * FROM MARKETING_PromotionCodes_Groups with (nolock) " & "WHERE IDPromo=@IDPromo"
                    SQL.CommandText = QueryText
                    ' The parameter is added to the command only for this last query; the two
                    ' earlier queries embed the ID in the text.
                    SQL.Parameters.AddWithValue("@IDPromo", PromoCode.ID)
                    rdr = SQL.ExecuteReader()
                    While rdr.Read
                        .Groups.Add(CInt(rdr("IDGroup")))
                    End While
                    rdr.Close()
                End With
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Sends one batch of three statements: the promotion row, then its brand rows and its item
    ''' rows, all keyed by the promotion ID. Returns True when no exception is raised and False
    ''' after logging one.
    ''' </summary>
    Public Shared Function Delete(ByVal ID As Integer) As Boolean
        Try
            Using SQL As New SQLCommand
                Dim QueryText As String

                QueryText = ""
                QueryText &= "DELETE     MARKETING_PromotionCodes WHERE ID=" & ID & " "
                QueryText &= "DELETE     MARKETING_PromotionCodes_Brands WHERE IDPromo=" & ID & " "
                QueryText &= "DELETE     MARKETING_PromotionCodes_Items WHERE IDPromo=" & ID & " "

                SQL.CommandText = QueryText
                SQL.ExecuteNonQuery(3)
                Return True
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ID here is the row ID in MARKETING_PromotionCodes_Items, not the promotion ID, so it removes
    ''' one catalog-item limitation.
    ''' </summary>
    Public Shared Function DeleteLimitationCatalogItem(ByVal ID As Integer) As Boolean
        Try
            Using SQL As New SQLCommand
                Dim QueryText As String

                QueryText = ""
                QueryText &= "DELETE     MARKETING_PromotionCodes_Items WHERE ID=" & ID & " "

                SQL.CommandText = QueryText
                SQL.ExecuteNonQuery(3)
                Return True
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ID is the row ID in MARKETING_PromotionCodes_Brands, so only that single brand limitation is
    ''' removed.
    ''' </summary>
    Public Shared Function DeleteLimitationBrand(ByVal ID As Integer) As Boolean
        Try
            Using SQL As New SQLCommand
                Dim QueryText As String

                QueryText = ""
                QueryText &= "DELETE     MARKETING_PromotionCodes_Brands WHERE ID=" & ID & " "

                SQL.CommandText = QueryText
                SQL.ExecuteNonQuery(3)
                Return True
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

#End Region

#Region "Classes"

    ''' <summary>
    ''' Carries the entered code and the branch into EvaluatePromoCode. Through PromoEvaluation it
    ''' is also the item collection that DiscountValueForeign enumerates.
    ''' </summary>
    Public Class ValidationParams
        Inherits PromoEvaluation

        Private _Code As String = ""
        Public ReadOnly Property Code As String
            Get
                Return _Code
            End Get
        End Property
        Private _IDBranch As Integer = -1
        Public ReadOnly Property IDBranch As Integer
            Get
                Return _IDBranch
            End Get
        End Property

        ''' <summary>
        ''' Partner and currency go to the base evaluation; code and branch can only be set here,
        ''' because their properties are read-only.
        ''' </summary>
        Public Sub New(ByVal Code As String, ByVal IDPartner As Integer, ByVal IDBranch As Integer, ByVal ForeignCurrency As Currencies)
            MyBase.New(IDPartner, ForeignCurrency)
            Me._Code = Code
            Me._IDBranch = IDBranch
        End Sub
    End Class

    ''' <summary>
    ''' Holds the outcome of one evaluation. The -1 and empty defaults remain when no database row
    ''' was found.
    ''' </summary>
    Public Class PromotionCodeInfo
        Private _Params As ValidationParams = Nothing
        Public ReadOnly Property Params As ValidationParams
            Get
                Return Me._Params
            End Get
        End Property

        ''' <summary>
        ''' _na means no status has been decided yet.
        ''' </summary>
        Private _Status As PromotionCodeStatuses = PromotionCodeStatuses._na
        Public Property Status As PromotionCodeStatuses
            Get
                Return _Status
            End Get
            Set(value As PromotionCodeStatuses)
                _Status = value
            End Set
        End Property

        Private _ID As Integer = -1
        Public Property ID As Integer
            Get
                Return _ID
            End Get
            Set(value As Integer)
                _ID = value
            End Set
        End Property
        Private _IDBranch As Integer = -1
        Public Property IDBranch As Integer
            Get
                Return _IDBranch
            End Get
            Set(value As Integer)
                _IDBranch = value
            End Set
        End Property
        Private _IDCustomerGroup As Integer = -1
        Public Property IDCustomerGroup As Integer
            Get
                Return _IDCustomerGroup
            End Get
            Set(value As Integer)
                _IDCustomerGroup = value
            End Set
        End Property
        Private _Code As String = ""
        Public Property Code As String
            Get
                Return _Code
            End Get
            Set(value As String)
                _Code = value
            End Set
        End Property
        Private _Name As String = ""
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property
        Private _IDServiceItem As Integer = -1
        Public Property IDServiceItem As Integer
            Get
                Return _IDServiceItem
            End Get
            Set(value As Integer)
                _IDServiceItem = value
            End Set
        End Property
        Private _DiscountPercent As Double = 0.0
        Public Property DiscountPercent As Double
            Get
                Return _DiscountPercent
            End Get
            Set(value As Double)
                _DiscountPercent = value
            End Set
        End Property
        ''' <summary>
        ''' Owned and rewritten by DiscountValueForeign; it is read-only, so callers get the same
        ''' list instance each time.
        ''' </summary>
        Private _AffectedItems As New List(Of PromoEvaluationItem)
        Public ReadOnly Property AffectedItems As List(Of PromoEvaluationItem)
            Get
                Return _AffectedItems
            End Get
        End Property

        ''' <summary>
        ''' Computed on every read and not cached. Each item that passes all active filters adds its
        ''' foreign total times DiscountPercent / 100. For example, 250.0 at 10 percent adds 25.0.
        ''' </summary>
        Public ReadOnly Property DiscountValueForeign As Double
            Get
                Dim DiscountValue As Double = 0.0
                ' Clearing first keeps repeated reads from adding duplicate items.
                Me.AffectedItems.Clear()
                For Each Item In Me.Params
                    ' An inactive filter is skipped whatever its list holds, so the lists matter
                    ' only when their flag is set.
                    If (Me.BrandsLimited = True And Not Me.Brands.Contains(Item.BrandName)) Then Continue For
                    If (Me.CatalogItemsLimited = True And Not Me.CatalogItems.Contains(Item.IDCatalogItem)) Then Continue For
                    If (Me.GroupsLimited = True And Not Me.Groups.Contains(Item.IDProductGroup)) Then Continue For

                    ' The result is summed in the evaluation's foreign currency without rounding.
                    DiscountValue = DiscountValue + Item.PriceTotalForeign / 100.0 * Me.DiscountPercent
                    Me.AffectedItems.Add(Item)
                Next
                Return DiscountValue
            End Get
        End Property

        Private _ValidFrom As Date? = Nothing
        Public Property ValidFrom As Date?
            Get
                Return _ValidFrom
            End Get
            Set(value As Date?)
                _ValidFrom = value
            End Set
        End Property
        Private _ValidTo As Date? = Nothing
        Public Property ValidTo As Date?
            Get
                Return _ValidTo
            End Get
            Set(value As Date?)
                _ValidTo = value
            End Set
        End Property

        Private _BrandsLimited As Boolean = False
        Public Property BrandsLimited As Boolean
            Get
                Return _BrandsLimited
            End Get
            Set(value As Boolean)
                _BrandsLimited = value
            End Set
        End Property
        ''' <summary>
        ''' The limitation lists start empty, so LoadLimitations can append to them without a null
        ''' check.
        ''' </summary>
        Private _Brands As New List(Of String)
        Public Property Brands As List(Of String)
            Get
                Return _Brands
            End Get
            Set(value As List(Of String))
                _Brands = value
            End Set
        End Property

        Private _CatalogItemsLimited As Boolean = False
        Public Property CatalogItemsLimited As Boolean
            Get
                Return _CatalogItemsLimited
            End Get
            Set(value As Boolean)
                _CatalogItemsLimited = value
            End Set
        End Property
        Private _CatalogItems As New List(Of Integer)
        Public Property CatalogItems As List(Of Integer)
            Get
                Return _CatalogItems
            End Get
            Set(value As List(Of Integer))
                _CatalogItems = value
            End Set
        End Property

        Private _GroupsLimited As Boolean = False
        Public Property GroupsLimited As Boolean
            Get
                Return _GroupsLimited
            End Get
            Set(value As Boolean)
                _GroupsLimited = value
            End Set
        End Property
        Private _Groups As New List(Of Integer)
        Public Property Groups As List(Of Integer)
            Get
                Return _Groups
            End Get
            Set(value As List(Of Integer))
                _Groups = value
            End Set
        End Property

        ''' <summary>
        ''' The params are kept so that DiscountValueForeign can enumerate their items later.
        ''' </summary>
        Sub New(ByVal params As ValidationParams)
            Me._Params = params
        End Sub
    End Class

#End Region

End Class
End Namespace
