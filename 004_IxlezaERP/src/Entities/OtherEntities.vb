' Holds in-memory stock quantities per product across one main stock and further stocks, plus
' small result and list containers. StockStateByProductIDs owns an optional MainStock and a list
' of OtherStocks. Each of these is a StockDispositionByProductIDs holding
' StockDispositionByProductIDItem rows, keyed by product and, for distributive stocks, by supplier
' and branch. Callers build the state with AddMainStock, AddOtherStocks and
' AddDistributiveStockAmount, then query it with the lookup and total methods, which walk the same
' lists on every call. StockDisposition, OperationResult, RegisterCustomerResult, Downloads and
' Invoices are standalone data carriers.
Namespace Entities

    ''' <summary>
    ''' MainStock stays Nothing until it is set or AddMainStock is called, while OtherStocks starts
    ''' as an empty list, so the methods null-check only MainStock.
    ''' </summary>
    <Serializable>
    Public Class StockStateByProductIDs

        ''' <summary>
        ''' Hlavní sklad
        ''' </summary>
        Public Property MainStock As StockDispositionByProductIDs
        ''' <summary>
        ''' Distributive stocks sit here alongside ordinary ones, told apart only by IsDistributive,
        ''' which the total methods use to include or exclude them.
        ''' </summary>
        Public Property OtherStocks As New List(Of StockDispositionByProductIDs)

        ''' <summary>
        ''' True when the ID matches MainStock or any entry of OtherStocks, whether or not that
        ''' stock holds any product.
        ''' </summary>
        Public Function HasStock(stockID As Integer) As Boolean

            Return (Me.MainStock IsNot Nothing AndAlso Me.MainStock.StockID = stockID) OrElse
                   Me.OtherStocks.Exists(Function(x) x.StockID = stockID)

        End Function

        ''' <summary>
        ''' MainStock is checked first; if it has this ID but lacks the product, the search falls
        ''' through to OtherStocks. Find returns the first matching row, so when merged rows repeat
        ''' a product only that first row is tested, e.g. rows 0 and 3 give False.
        ''' </summary>
        Public Function HasOnStock(stockID As Integer, productID As Integer) As Boolean

            If Me.MainStock IsNot Nothing AndAlso Me.MainStock.StockID = stockID AndAlso Me.MainStock.Items.Exists(Function(x) x.ProductID = productID) Then

                Return Me.MainStock.Items.Find(Function(x) x.ProductID = productID).Amount > 0

            ElseIf Me.OtherStocks.Exists(Function(x) x.StockID = stockID) AndAlso
                    Me.OtherStocks.Find(Function(x) x.StockID = stockID).Items.Exists(Function(y) y.ProductID = productID) Then

                Return Me.OtherStocks.Find(Function(x) x.StockID = stockID).Items.Find(Function(y) y.ProductID = productID).Amount > 0

            End If

            Return False

        End Function

        ''' <summary>
        ''' Same lookup order as HasOnStock, returning the first matching row's amount, or 0 when
        ''' the stock or product is absent, so zero stock and no data look alike.
        ''' </summary>
        Public Function OnStockAmount(stockID As Integer, productID As Integer) As Double

            If Me.MainStock IsNot Nothing AndAlso Me.MainStock.StockID = stockID AndAlso Me.MainStock.Items.Exists(Function(x) x.ProductID = productID) Then
                Return Me.MainStock.Items.Find(Function(x) x.ProductID = productID).Amount
            ElseIf Me.OtherStocks.Exists(Function(x) x.StockID = stockID) AndAlso
                Me.OtherStocks.Find(Function(x) x.StockID = stockID).Items.Exists(Function(y) y.ProductID = productID) Then
                Return Me.OtherStocks.Find(Function(x) x.StockID = stockID).Items.Find(Function(y) y.ProductID = productID).Amount
            End If

            Return 0

        End Function

        ''' <summary>
        ''' Sums every row of the product in MainStock, so repeated rows from AddMainStock add up,
        ''' e.g. rows 2 and 3 give 5; returns 0 when MainStock is Nothing.
        ''' </summary>
        Public Function GetMainStockTotalAmount(productID As Integer) As Double

            Dim totalAmount As Double = 0

            If Me.MainStock IsNot Nothing Then

                For Each item As StockDispositionByProductIDItem In Me.MainStock.Items

                    If item.ProductID = productID Then totalAmount += item.Amount

                Next

            End If

            Return totalAmount

        End Function

        ''' <summary>
        ''' Covers only non-distributive entries of OtherStocks; MainStock is not included.
        ''' </summary>
        Public Function GetOtherStocksTotalAmount(productID As Integer) As Double

            Dim totalAmount As Double = 0

            For Each stock As StockDispositionByProductIDs In Me.OtherStocks

                If Not stock.IsDistributive Then

                    For Each item As StockDispositionByProductIDItem In stock.Items

                        If item.ProductID = productID Then totalAmount += item.Amount

                    Next

                End If

            Next

            Return totalAmount

        End Function

        ''' <summary>
        ''' Unlike the other totals, this includes distributive stocks as well as MainStock. Each
        ''' listed ID is summed separately, so an ID listed twice is counted twice; an empty list
        ''' gives 0.
        ''' </summary>
        Public Function GetTotalAmount(productIDs As List(Of Integer)) As Double

            Dim totalAmount As Double = 0

            For Each productID As Integer In productIDs

                If Me.MainStock IsNot Nothing Then

                    For Each item As StockDispositionByProductIDItem In Me.MainStock.Items

                        If item.ProductID = productID Then totalAmount += item.Amount

                    Next

                End If

                For Each stock As StockDispositionByProductIDs In Me.OtherStocks

                    For Each item As StockDispositionByProductIDItem In stock.Items

                        If item.ProductID = productID Then totalAmount += item.Amount

                    Next

                Next

            Next

            Return totalAmount

        End Function

        ''' <summary>
        ''' Equals GetMainStockTotalAmount plus GetOtherStocksTotalAmount for the same product,
        ''' computed in one pass.
        ''' </summary>
        Public Function GetTotalAmountWithoutDistributiveStocks(productID As Integer) As Double

            Dim totalAmount As Double = 0

            If Me.MainStock IsNot Nothing Then

                For Each item As StockDispositionByProductIDItem In Me.MainStock.Items

                    If item.ProductID = productID Then totalAmount += item.Amount

                Next

            End If

            For Each stock As StockDispositionByProductIDs In Me.OtherStocks

                If Not stock.IsDistributive Then

                    For Each item As StockDispositionByProductIDItem In stock.Items

                        If item.ProductID = productID Then totalAmount += item.Amount

                    Next

                End If

            Next

            Return totalAmount

        End Function

        ''' <summary>
        ''' Complement of GetOtherStocksTotalAmount within OtherStocks: only rows of distributive
        ''' stocks, over all suppliers and branches.
        ''' </summary>
        Public Function GetDistributiveStocksTotalAmount(productID As Integer) As Double

            Dim totalAmount As Double = 0

            For Each stock As StockDispositionByProductIDs In Me.OtherStocks

                If stock.IsDistributive Then

                    For Each item As StockDispositionByProductIDItem In stock.Items

                        If item.ProductID = productID Then totalAmount += item.Amount

                    Next

                End If

            Next

            Return totalAmount

        End Function

        ''' <summary>
        ''' A branchID of 0 acts as a wildcard. Example: rows for branch 7 (amount 4) and branch 9
        ''' (amount 6) give 4 for branchID 7 and 10 for branchID 0.
        ''' </summary>
        Public Function GetDistributiveStocksTotalAmount(productID As Integer, branchID As Integer) As Double

            Dim totalAmount As Double = 0

            For Each stock As StockDispositionByProductIDs In Me.OtherStocks

                If stock.IsDistributive Then

                    For Each item As StockDispositionByProductIDItem In stock.Items

                        If item.ProductID = productID And (branchID = item.SupplierBranchID Or branchID = 0) Then totalAmount += item.Amount

                    Next

                End If

            Next

            Return totalAmount

        End Function

        ''' <summary>
        ''' Does nothing when OtherStocks holds no distributive stock. A missing
        ''' supplier/branch/product row is created with the given amount; a negative amount lowers
        ''' an existing row.
        ''' </summary>
        Public Sub AddDistributiveStockAmount(amount As Double, productID As Integer, supplierID As Integer, supplierBranchID As Integer)

            For Each stock As StockDispositionByProductIDs In Me.OtherStocks

                If stock.IsDistributive Then

                    ' Existence is checked by supplier, branch and product.
                    If stock.Items.Exists(Function(x) x.SupplierID = supplierID AndAlso x.SupplierBranchID = supplierBranchID AndAlso x.ProductID = productID) Then

                        ' Only items matching on product, supplier and supplier branch are
                        ' updated. This runs for every
                        ' distributive stock, so with two such stocks the amount goes into each.
                        For Each item As StockDispositionByProductIDItem In stock.Items

                            If item.ProductID = productID AndAlso item.SupplierID = supplierID AndAlso item.SupplierBranchID = supplierBranchID Then item.Amount += amount

                        Next

                    Else

                        stock.Items.Add(New StockDispositionByProductIDItem(productID, supplierID, supplierBranchID, amount))

                    End If

                End If

            Next

        End Sub

        ''' <summary>
        ''' The first call adopts the passed object itself; later calls append its rows without
        ''' merging, so one product may appear in several rows, which the sum methods add up but the
        ''' Find-based lookups read only the first of.
        ''' </summary>
        Public Sub AddMainStock(mainStock As StockDispositionByProductIDs)

            If Me.MainStock IsNot Nothing Then

                Me.MainStock.Items.AddRange(mainStock.Items)

            Else

                Me.MainStock = mainStock

            End If

        End Sub

        ''' <summary>
        ''' Stocks are matched by StockID; a known ID gets the incoming rows appended and keeps its
        ''' own IsDistributive flag, an unknown one is added by reference.
        ''' </summary>
        Public Sub AddOtherStocks(otherStocks As List(Of StockDispositionByProductIDs))

            For Each otherStock As StockDispositionByProductIDs In otherStocks

                If Me.OtherStocks.Exists(Function(x) x.StockID = otherStock.StockID) Then

                    Me.OtherStocks.Find(Function(x) x.StockID = otherStock.StockID).Items.AddRange(otherStock.Items)

                Else

                    Me.OtherStocks.Add(otherStock)

                End If

            Next

        End Sub

    End Class

    ''' <summary>
    ''' One warehouse's rows for a set of products; both constructors start an empty Items list so
    ''' rows can be added at once.
    ''' </summary>
    <Serializable>
    Public Class StockDispositionByProductIDs

        Public Property StockID As Integer
        Public Property IsDistributive As Boolean
        Public Property Items As List(Of StockDispositionByProductIDItem)

        Public Sub New(stockID As Integer)

            Me.StockID = stockID
            ' Default for the one-argument form, so such stocks count as ordinary in the totals.
            Me.IsDistributive = False
            Me.Items = New List(Of StockDispositionByProductIDItem)

        End Sub

        Public Sub New(stockID As Integer, isDistributive As Boolean)

            Me.StockID = stockID
            Me.IsDistributive = isDistributive
            Me.Items = New List(Of StockDispositionByProductIDItem)

        End Sub

    End Class

    ''' <summary>
    ''' One product amount row; supplier and branch matter for distributive stocks, where
    ''' AddDistributiveStockAmount keys on them.
    ''' </summary>
    <Serializable>
    Public Class StockDispositionByProductIDItem

        Public Property ProductID As Integer
        Public Property SupplierID As Integer
        Public Property SupplierBranchID As Integer
        Public Property Amount As Double

        Public Sub New(productID As Integer, amount As Double)

            Me.ProductID = productID
            ' -1 marks a row without supplier; AddDistributiveStockAmount matches such a row only
            ' when called with -1, and the branch-filtered distributive total counts it only for
            ' branchID -1 or 0.
            Me.SupplierID = -1
            Me.SupplierBranchID = -1
            Me.Amount = amount

        End Sub

        Public Sub New(productID As Integer, supplierID As Integer, supplierBranchID As Integer, amount As Double)

            Me.ProductID = productID
            Me.SupplierID = supplierID
            Me.SupplierBranchID = supplierBranchID
            Me.Amount = amount

        End Sub

    End Class

    ''' <summary>
    ''' A single stock quantity with an optional free-text foreign delivery time, shown through
    ''' GetLimitedAmount.
    ''' </summary>
    <Serializable>
    Public Class StockDisposition

        Public Property StockID As Integer
        Public Property Amount As Double
        Public Property ForeignDeliveryTime As String

        Public Sub New()

        End Sub

        Public Sub New(stockID As Integer, amount As Double)

            Me.StockID = stockID
            Me.Amount = amount

        End Sub

        Public Sub New(stockID As Integer, amount As Double, foreignDeliveryTime As String)

            Me.StockID = stockID
            Me.Amount = amount
            Me.ForeignDeliveryTime = foreignDeliveryTime

        End Sub

        ''' <summary>
        ''' Only the limits 0, 5, 10 and 100 cap the value; any other limit returns the full amount,
        ''' and 0 hides it. Example: amount 12 with limit 10 gives "&gt; 10", amount 10 gives "10",
        ''' limit 7 gives "12". ToString follows the current culture.
        ''' </summary>
        Public Function GetLimitedAmount(limit As Double) As String

            Select Case limit

                Case 0

                    Return ""

                Case 5

                    Return If(Me.Amount > 5, "> 5", Me.Amount.ToString())

                Case 10

                    Return If(Me.Amount > 10, "> 10", Me.Amount.ToString())

                Case 100

                    Return If(Me.Amount > 100, "> 100", Me.Amount.ToString())

                Case Else

                    Return Me.Amount.ToString()

            End Select

        End Function

    End Class

    ''' <summary>
    ''' NewRecordID is set by none of the constructors and must be assigned by the caller.
    ''' </summary>
    <Serializable>
    Public Class OperationResult

        Public Property IsValid As Boolean
        Public Property NewRecordID As Long
        Public Property ErrorText As String

        Public Property ReturnValue As String

        Public Sub New(isValid As Boolean)

            Me.IsValid = isValid

        End Sub

        ''' <summary>
        ''' A message always marks the result invalid.
        ''' </summary>
        Public Sub New(errorText As String)

            Me.IsValid = False
            Me.ErrorText = errorText

        End Sub

        ''' <summary>
        ''' A lone String argument binds to the error constructor, so a success carrying a value
        ''' needs this two-argument form.
        ''' </summary>
        Public Sub New(isValid As Boolean, returnValue As String)

            Me.IsValid = isValid
            Me.ReturnValue = returnValue

        End Sub

    End Class

    ''' <summary>
    ''' Uses data contract serialization, so only the DataMember properties are serialized.
    ''' </summary>
    <Runtime.Serialization.DataContract>
    Public Class RegisterCustomerResult
        <Runtime.Serialization.DataMember>
        Public Property IsValid As Boolean
        <Runtime.Serialization.DataMember>
        Public Property UserAllreadyExists As Boolean
        <Runtime.Serialization.DataMember>
        Public Property CustomerID As Integer
        <Runtime.Serialization.DataMember>
        Public Property HeadquatersID As Integer
        <Runtime.Serialization.DataMember>
        Public Property DeliveryID As Integer
        <Runtime.Serialization.DataMember>
        Public Property CustomerName As String
        <Runtime.Serialization.DataMember>
        Public Property CurrencyID As Integer
        <Runtime.Serialization.DataMember>
        Public Property Guid As String
        <Runtime.Serialization.DataMember>
        Public Property Errors As List(Of [Error])

        ''' <summary>
        ''' Leaves Errors as Nothing, so readers must check before iterating.
        ''' </summary>
        Public Sub New(isValid As Boolean)
            Me.IsValid = isValid
        End Sub

        ''' <summary>
        ''' Always yields an invalid result with a non-null Errors list; no arguments or an explicit
        ''' Nothing give an empty list.
        ''' </summary>
        Public Sub New(ParamArray errorsParam() As [Error])

            Me.IsValid = False
            Me.Errors = New List(Of [Error])

            If errorsParam IsNot Nothing Then
                For Each e In errorsParam
                    Me.Errors.Add(e)
                Next
            End If


        End Sub

        ''' <summary>
        ''' Values are fixed explicitly so the serialized numbers stay stable.
        ''' </summary>
        Public Enum [Error]
            General = 0
            DuplicateEmail = 1
            DuplicateDIC = 2
            DuplicateICO = 3
        End Enum

    End Class

    ''' <summary>
    ''' Items starts empty so callers can add straight away.
    ''' </summary>
    Public Class Downloads

        Public Property Items As List(Of DownloadItem)

        Public Sub New()

            Me.Items = New List(Of DownloadItem)

        End Sub

    End Class

    Public Class DownloadItem

        Public Property ID As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property FileName As String
        Public Property Size As Double

        Public Sub New(id As Integer, name As String, description As String, fileName As String, size As Double)

            Me.ID = id
            Me.Name = name
            Me.Description = description
            Me.FileName = fileName
            Me.Size = size


        End Sub

    End Class

    ''' <summary>
    ''' Same pattern as Downloads: an empty list ready on construction.
    ''' </summary>
    Public Class Invoices

        Public Property Items As List(Of InvoiceItem)

        Public Sub New()

            Me.Items = New List(Of InvoiceItem)

        End Sub

    End Class

End Namespace
