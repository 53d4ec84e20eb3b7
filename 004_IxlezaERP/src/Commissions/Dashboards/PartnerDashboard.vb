' Builds a per-month view of the commissions one external beneficiary earned on issued documents
' over a chosen number of past months. The constructor stores the beneficiary and the month count,
' resolves the base and partner currencies, then calls LoadData. LoadData first creates one empty
' DashboardItem per month, keyed "yyyy_MM", in the inherited Items collection, and then fills each
' with DashboardSubitem rows read from the database. The totals, averages and groupings are
' recomputed from Items on every read.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors

Namespace Commissions.Dashboards
    Public Class PartnerDashboard
        Inherits Dashboard

#Region "Attributes"

#Region "Commissions"

        ''' <summary>
        ''' Averages SummaryValue only over months whose value is not zero, so empty months do not
        ''' pull the average down: months of 100, 0 and 50 give 150 / 2 = 75. With no non-zero month
        ''' it returns 0 instead of dividing by zero.
        ''' </summary>
        Public ReadOnly Property MonthlyAverageValue As Double
            Get
                Dim SummaryValuePeriodCount As Integer = 0
                Dim SummaryValueTotal As Double = 0
                For Each Item In Items.Values
                    If Item.SummaryValue <> 0 Then
                        SummaryValueTotal += Item.SummaryValue
                        SummaryValuePeriodCount += 1
                    End If
                Next
                If SummaryValuePeriodCount > 0 Then
                    Return SummaryValueTotal / SummaryValuePeriodCount
                Else
                    Return 0
                End If
            End Get
        End Property


        ''' <summary>
        ''' Applies the MonthlyAverageValue rule to SummaryValueForeign: zero months are left out of
        ''' both the total and the count, and 0 is returned when every month is zero.
        ''' </summary>
        Public ReadOnly Property MonthlyAverageValueForeign As Double
            Get
                Dim SummaryValuePeriodCount As Integer = 0
                Dim SummaryValueTotal As Double = 0
                For Each Item In Items.Values
                    If Item.SummaryValueForeign <> 0 Then
                        SummaryValuePeriodCount += 1
                        SummaryValueTotal += Item.SummaryValueForeign
                    End If
                Next
                If SummaryValuePeriodCount > 0 Then
                    Return SummaryValueTotal / SummaryValuePeriodCount
                Else
                    Return 0
                End If
            End Get
        End Property


        ''' <summary>
        ''' Plain sum of every month's SummaryValue, zero months included; 0 when Items is empty.
        ''' </summary>
        Public ReadOnly Property SummaryValue As Double
            Get
                Dim Total = 0.0
                For Each Item In Items.Values
                    Total += Item.SummaryValue
                Next
                Return Total
            End Get
        End Property

        ''' <summary>
        ''' Foreign-currency counterpart of SummaryValue, summing SummaryValueForeign over all
        ''' months.
        ''' </summary>
        Public ReadOnly Property SummaryValueForeign As Double
            Get
                Dim Total = 0.0
                For Each Item In Items.Values
                    Total += Item.SummaryValueForeign
                Next
                Return Total
            End Get
        End Property

#End Region

#End Region

#Region "Constructors"

        ''' <summary>
        ''' HistoryMonths and IDBeneficiary must be set before LoadData runs, because both the month
        ''' buckets and the query filter are built from them; the foreign currency is the one
        ''' recorded for the beneficiary as a partner.
        ''' </summary>
        Public Sub New(IDBeneficiary As Integer, HistoryMonths As Integer)
            Me.HistoryMonths = HistoryMonths
            Me.IDBeneficiary = IDBeneficiary
            CurrencyBase = Culture.Currency.Info
            CurrencyForeign = Culture.Currency.Info(Partners.Partner.IDCurrency(IDBeneficiary))
            LoadData()
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Regroups every subitem of every month under its ProductCode and builds new lists on each
        ''' access. Keys are ordered by the SortedList's default string comparer, and rows without a
        ''' product land under the empty code because the query turns a missing code into ''.
        ''' </summary>
        Public ReadOnly Property ItemsByProduct() As SortedList(Of String, List(Of DashboardSubitem))
            Get
                Dim Result = New SortedList(Of String, List(Of DashboardSubitem))
                For Each Item In Items.Values
                    For Each SubItem In Item.SubItems
                        If Result.ContainsKey(SubItem.ProductCode) Then
                            Result(SubItem.ProductCode).Add(SubItem)
                        Else
                            Result.Add(SubItem.ProductCode, New List(Of DashboardSubitem))
                            Result(SubItem.ProductCode).Add(SubItem)
                        End If
                    Next
                Next

                Return Result
            End Get
        End Property

        ''' <summary>
        ''' Groups the same way as ItemsByProduct but keys on CustomerName, so two customers with
        ''' identical names share one list.
        ''' </summary>
        Public ReadOnly Property ItemsByCustomer() As SortedList(Of String, List(Of DashboardSubitem))
            Get
                Dim Result = New SortedList(Of String, List(Of DashboardSubitem))
                For Each Item In Items.Values
                    For Each SubItem In Item.SubItems
                        If Result.ContainsKey(SubItem.CustomerName) Then
                            Result(SubItem.CustomerName).Add(SubItem)
                        Else
                            Result.Add(SubItem.CustomerName, New List(Of DashboardSubitem))
                            Result(SubItem.CustomerName).Add(SubItem)
                        End If
                    Next
                Next

                Return Result
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Any exception is logged and swallowed, leaving the dashboard with only the buckets and
        ''' subitems added before the failure.
        ''' </summary>
        Private Sub LoadData()
            Try
                Using Command As New SQLClient.SQLCommand
                    Dim Reader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    Dim Query = ""
                    ' The query's lower bound is the first day of the month HistoryMonths months
                    ' back, one month older than the oldest bucket. With HistoryMonths = 3 in May,
                    ' the buckets are May, April and March, while rows from 1 February onward are
                    ' read; the February rows find no key and are dropped below.
                    Dim StartDate = DateTime.Now.AddMonths(HistoryMonths * -1)
                    ' Creates buckets from the current month (i = 0) backwards. Each key is the
                    ' four-digit year, an underscore and the two-digit month, so 2024 and 3 give
                    ' "2024_03", the same format rebuilt from each row below. A HistoryMonths of 0
                    ' or less creates no bucket, so every row is then skipped.
                    For i = 0 To HistoryMonths - 1
                        Dim DateForKey = DateTime.Now.AddMonths(i * -1)
                        Dim Key = DateForKey.Year.ToString("#0000") & "_" & DateForKey.Month.ToString("#00")
                        Dim Item As New DashboardItem(Me, DateForKey.Year, DateForKey.Month)
                        Items.Add(Key, Item)
                    Next

                    Query = ""
                    Query &= vbCrLf & "SELECT	Commissions.ID, "
                    Query &= vbCrLf & "       Doklady.ID as IDDocument, "
                    Query &= vbCrLf & "       isnull(Doklady.ID_Kontakt,-1) as IDPartner, "
                    Query &= vbCrLf & "       isnull(Doklady.Kurz2,1.0000)  as ExRate ,"
                    Query &= vbCrLf & "		year(Doklady.Datum) as PeriodYear , "
                    Query &= vbCrLf & "		month(Doklady.Datum) as PeriodMonth , "
                    ' The partner label is the partner name, followed by the item note in
                    ' parentheses when that note is non-empty; the left joins plus isnull turn a
                    ' missing product or partner into empty strings.
                    Query &= vbCrLf & "       CASE WHEN Len(isnull(Polozky.Poznamka,'')) > 0 THEN isnull(Partneri.Nazev,'') + ' (' + Polozky.Poznamka + ')' "
                    Query &= vbCrLf & "		ELSE isnull(Partneri.Nazev,'') END as PartnerName , "
                    Query &= vbCrLf & "		isnull(Produkty.Kod_Zbozi,'') as ProductCode, "
                    Query &= vbCrLf & "		isnull(Produkty.Nazev_2,'') as ProductName, "
                    Query &= vbCrLf & "		isnull(Polozky.Mnozstvi_Vydej,0.00) as Qty , "
                    Query &= vbCrLf & "		Commissions.ValuePercentResolved , "
                    Query &= vbCrLf & "		Commissions.ValueAmountResolvedForeign, "
                    Query &= vbCrLf & "		Commissions.IDCurrency  "
                    Query &= vbCrLf & "FROM	DOKLADY  "
                    Query &= vbCrLf & "		JOIN "
                    Query &= vbCrLf & "		DOKLADY_Polozky Polozky ON Doklady.ID = Polozky.ID_Doklad  "
                    Query &= vbCrLf & "		JOIN "
                    Query &= vbCrLf & "		dbo.fn_CommissionDocumentItem() Commissions ON Commissions.IDDocumentItem = Polozky.ID  "
                    Query &= vbCrLf & "		LEFT JOIN "
                    Query &= vbCrLf & "		SKLAD_Produkty Produkty on Produkty.ID = Polozky.ID_Produkt    "
                    Query &= vbCrLf & "		LEFT JOIN "
                    Query &= vbCrLf & "		v_KONTAKTY_Nazev Partneri on Partneri.id = doklady.ID_Kontakt   "
                    Query &= vbCrLf & "WHERE	Doklady.Datum >= " & SQLClient.Utils.DateTime.ToSQLDate(New Date(StartDate.Year, StartDate.Month, 1), True) & "  and  "
                    Query &= vbCrLf & "		Commissions.IDBeneficiaryType = " & BeneficiaryTypes.External & " and  "
                    Query &= vbCrLf & "		Commissions.IDBeneficiary = " & IDBeneficiary & " and   "
                    Query &= vbCrLf & "		Doklady.ID_TypDokladu = " & Documents.DocumentPosition.Issued & "   "
                    Command.CommandText = Query
                    Reader = Command.ExecuteReader

                    Dim PartnerItem As DashboardItem
                    While Reader.Read
                        Dim Key As String = Reader("PeriodYear").ToString.ToInt32.ToString("#0000") & "_" & Reader("PeriodMonth").ToString.ToInt32.ToString("#00")
                        ' Only rows whose period matches an existing bucket are kept; Items is
                        ' never extended here.
                        If Items.ContainsKey(Key) Then
                            PartnerItem = Items(Key)
                            Dim ExRate As Double = Reader("ExRate")
                            Dim SummaryValue As Double = 0.00
                            ' ExRate is never null because the query defaults it to 1. The
                            ' configured rate direction decides how the foreign commission amount
                            ' is converted: for 100 at a rate of 25, dividing gives 4 and
                            ' multiplying gives 2500.
                            If Config.Configuration(Of Config.[Global].Currencies.ExchangeRate).O.RateDivide Then
                                SummaryValue = (Reader("ValueAmountResolvedForeign").ToString.ToDouble) / ExRate
                            Else
                                SummaryValue = (Reader("ValueAmountResolvedForeign").ToString.ToDouble) * ExRate
                            End If


                            ' The converted amount is passed as the subitem's value, with the raw
                            ' rate passed alongside it.
                            Dim SubItem = New DashboardSubitem(PartnerItem,
                                                               Reader("ID"),
                                                               Reader("IDPartner"),
                                                               Reader("PartnerName"),
                                                               Reader("ProductName"),
                                                               Reader("ProductCode"),
                                                               Reader("Qty"),
                                                               SummaryValue,
                                                               Reader("ExRate"))
                            PartnerItem.SubItems.Add(SubItem)
                        End If
                    End While
                    Reader.Close()
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
        End Sub

#End Region

    End Class
End Namespace
