' Picks the fastest delivery option to a branch from a list of DeliveryTimesToBranchItem entries,
' each tagged by TypeID 1 or 2, matching the Type enum. GetBranchDelivery keeps entries for the
' branch that have positive stock in their linked stocks. GetSupplierDelivery keeps type-1 entries
' matched against product rows in distributive stocks. Both methods compare candidates by the
' StopTime of GetFirstValidStartStopTime(time) and return the earliest one, or Nothing when no
' entry qualifies.
Namespace Entities
''' <summary>
''' JSON třída pro možné doby doručení (na pobočku) pro pobočky
''' </summary>
<Serializable> Public Class DeliveryTimesToBranch
   ''' <summary>
   ''' Jednotlivé položky (druhy) doručení
   ''' </summary>
   Public Property Items As New List(Of DeliveryTimesToBranchItem)

   Public Function GetBranchDelivery(branchID As Integer, time As Date, ss As Ixleza.ERP.Entities.StockSettings, stockState As Ixleza.ERP.Entities.StockStateByProductIDs, productID As Integer) As DeliveryTimesToBranchItem
      Dim result As DeliveryTimesToBranchItem = Nothing
      For Each item As DeliveryTimesToBranchItem In Me.Items
         If item.BranchID = branchID Then
            Dim onStockAmountSum As Double = 0
            For Each stock As Ixleza.ERP.Entities.Stock In ss.Stocks
               ' Type-2 entries sum every stock whose BranchID equals the entry's SupplierID.
               ' Type-1 entries sum only the stock matching both ConnectedBranchID and
               ' ConnectedStockID. Entries with any other TypeID sum to 0 and are skipped.
               If (stock.BranchID = item.SupplierID AndAlso item.TypeID = 2) OrElse (stock.BranchID = item.ConnectedBranchID AndAlso item.TypeID = 1 AndAlso stock.ID = item.ConnectedStockID) Then
                  onStockAmountSum += stockState.OnStockAmount(stock.ID, productID)
               End If
            Next
            If onStockAmountSum > 0 Then
               Dim startTime = item.GetFirstValidStartStopTime(time).StartTime
               If result Is Nothing Then
                  result = item
               Else
                  ' The comparison is a strict less-than, so when two StopTimes are equal, the
                  ' entry that comes earlier in Items stays selected.
                  If item.GetFirstValidStartStopTime(time).StopTime < result.GetFirstValidStartStopTime(time).StopTime Then
                     result = item
                  End If
               End If
            End If
         End If
      Next
      Return result
   End Function
   ''' <summary>
   ''' Uses two passes. The first records which disposition rows are already claimed by an entry
   ''' with a concrete SupplierBranchID. The second pass can then stop wildcard entries, those with
   ''' SupplierBranchID 0 or -1, from qualifying through the same rows.
   ''' </summary>
   Public Function GetSupplierDelivery(branchID As Integer, time As Date, ss As Ixleza.ERP.Entities.StockSettings, stockState As Ixleza.ERP.Entities.StockStateByProductIDs, productID As Integer) As DeliveryTimesToBranchItem
      Dim result As DeliveryTimesToBranchItem = Nothing
      Dim processedDispositionSupplierBranchItems = New List(Of Ixleza.ERP.Entities.StockDispositionByProductIDItem)
      For Each item As DeliveryTimesToBranchItem In Me.Items.FindAll(Function(x) x.TypeID = 1) 'Poze dodavateluv sklad
         For Each stock As Ixleza.ERP.Entities.StockDispositionByProductIDs In stockState.OtherStocks 'Pouze jeden sklad je distributivni, tak at neopakuju
            If stock.IsDistributive Then
               For Each dispositionSupplierBranchItem As Ixleza.ERP.Entities.StockDispositionByProductIDItem In stock.Items
                  If item.BranchID = branchID AndAlso dispositionSupplierBranchItem.ProductID = productID AndAlso item.SupplierBranchID <> 0 AndAlso
               item.SupplierBranchID <> -1 AndAlso
               dispositionSupplierBranchItem.SupplierID = item.SupplierID AndAlso dispositionSupplierBranchItem.SupplierBranchID = item.SupplierBranchID Then
                     If Not processedDispositionSupplierBranchItems.Contains(dispositionSupplierBranchItem) Then
                        processedDispositionSupplierBranchItems.Add(dispositionSupplierBranchItem)
                     End If
                  End If
               Next
            End If
         Next
      Next
      For Each item As DeliveryTimesToBranchItem In Me.Items.FindAll(Function(x) x.TypeID = 1) 'Poze dodavateluv sklad
         For Each stock As Ixleza.ERP.Entities.StockDispositionByProductIDs In stockState.OtherStocks 'Pouze jeden sklad je distributivni, tak at neopakuju
            If stock.IsDistributive Then
               For Each dispositionSupplierBranchItem As Ixleza.ERP.Entities.StockDispositionByProductIDItem In stock.Items
                  If item.BranchID = branchID AndAlso dispositionSupplierBranchItem.ProductID = productID Then
                     ' Example: entry A has SupplierID 7 and SupplierBranchID 5, and entry B has
                     ' SupplierID 7 and SupplierBranchID 0. A row with SupplierID 7 and
                     ' SupplierBranchID 5 was claimed in pass one, so only A qualifies through it.
                     ' A row with SupplierID 7 and SupplierBranchID 9 qualifies only B.
                     If item.SupplierBranchID = 0 OrElse item.SupplierBranchID = -1 Then
                        If Not processedDispositionSupplierBranchItems.Contains(dispositionSupplierBranchItem) AndAlso
                        dispositionSupplierBranchItem.SupplierID = item.SupplierID Then
                        Else
                           Continue For
                        End If
                     Else
                        If Not (dispositionSupplierBranchItem.SupplierID = item.SupplierID AndAlso dispositionSupplierBranchItem.SupplierBranchID = item.SupplierBranchID) Then
                           Continue For
                        End If
                     End If
                     ' An entry may qualify through several rows and reach this comparison more
                     ' than once; the choice is unaffected because it never beats itself.
                     If result Is Nothing Then
                        result = item
                     Else
                        If item.GetFirstValidStartStopTime(time).StopTime < result.GetFirstValidStartStopTime(time).StopTime Then
                           result = item
                        End If
                     End If
                  End If
               Next
            End If
         Next
      Next

      Return result
   End Function
   ''' <summary>
   ''' Druhy položky doručení
   ''' </summary>
   Enum Type
      ''' <summary>
      ''' These values match the numeric TypeID literals 1 and 2 tested in both methods.
      ''' </summary>
      Supplier = 1
      Branch = 2
   End Enum


End Class
End Namespace
