Imports System.Globalization
Imports System.Threading
Imports System.Xml.Linq
Imports Ixleza.ERP.Entities
Imports Ixleza.ERP.Entities.XsltDataSources

''' <summary>
''' Each test gets its own instance, so the constructor and Dispose wrap every test: the thread
''' culture is invariant while it runs and is put back afterwards.
''' </summary>
Public Class DocumentExportTests
    Implements IDisposable

    ''' <summary>
    ''' The field initializer runs before the constructor body, so this holds the caller's culture,
    ''' not the invariant one set below.
    ''' </summary>
    Private ReadOnly culture As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New()
        ' Expected texts such as "01/05/2024" (month first) and "1234.5" (dot decimal) hold only
        ' under the invariant culture.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Restores the thread's culture so that later work on the same thread formats numbers and
        ' dates as before.
        Thread.CurrentThread.CurrentCulture = culture
    End Sub

    <Fact>
    Public Sub InvoiceExportsHeaderAndLinesAsXmlAndCsv()
        ' One invoice with one product line; the assertions below read its number, note, dates and
        ' the line's code, brand, name, quantity 2 and unit price 50.
        Dim invoice As New InvoiceItem(5, "FV1", New Date(2024, 1, 5), New Date(2024, 1, 5), New Date(2024, 1, 19), "Invoice", 100, 121, 21, "CZK", "Kč", "0.00", "note", 1)
        invoice.Products = New List(Of InvoiceProduct) From {New InvoiceProduct(1, 1, 7, 70, "ABC-1", "P1", "Filter", "Bosch", 2, 50, 60.5, 100, 121, 0, "Goods", "DL1")}

        Dim xml = XDocument.Parse(invoice.GetXMLFormat())
        Dim head = xml.Root.Element("Invoice")
        ' The value expected here is 100, one of the figures passed to the constructor, written as
        ' plain invariant text.
        Assert.Equal("100", head.Attribute("PriceWithVATToPay").Value)
        Assert.Equal("Filter", head.Element("Items").Element("Item").Attribute("Name").Value)
        Assert.False(invoice.IsClosed)
        ' The full CSV header ends with a semicolon but the data row does not; both dates appear
        ' month first, issue date then due date.
        Assert.Equal("Code;Mark;Name;Quantity;UnitPriceWithoutVAT;IssueDate;DueDate;InvoiceNumber;Notes;" & Environment.NewLine &
                     "ABC-1;Bosch;Filter;2;50;01/05/2024;01/19/2024;FV1;note" & Environment.NewLine, invoice.GetCSVFormat())
        ' The Apsi variant keeps only four columns: code, brand, quantity and unit price without
        ' VAT.
        Assert.Equal("Code;Mark;Quantity;UnitPriceWithoutVAT" & Environment.NewLine & "ABC-1;Bosch;2;50" & Environment.NewLine, invoice.GetCSVApsiFormat())
    End Sub

    <Fact>
    Public Sub OrderAndDeliveryNoteCsvCarryTheUnitPrice()
        Dim order As New OrderItem(3, "OBJ1", New Date(2024, 1, 5), Orders.Types.Common, "Shop", "a@b.cz", "PPL", "", 0, 100, 121, "CZK", "Kč", "0.00", "")
        order.Products = New List(Of OrderProduct) From {New OrderProduct(1, 7, 70, "ABC-1", "P1", "Filter", "Bosch", 2, 50, 100, 121, 21, 0, OrderProduct.States.PartiallyCompleted)}
        ' Only the tail is checked: order number and date come before the product's code, brand,
        ' name, quantity and unit price.
        Assert.EndsWith("OBJ1;01/05/2024;ABC-1;Bosch;Filter;2;50" & Environment.NewLine, order.GetCSVFormat())
        Dim item = XDocument.Parse(order.GetXMLFormat()).Root.Element("Order").Element("Items").Element("Item")
        ' The product state enum is written by its name, not its number.
        Assert.Equal("PartiallyCompleted", item.Attribute("State").Value)
        Assert.Equal("100", item.Attribute("Price").Value)

        Dim note As New DeliveryNoteItem(4, "DL1", New Date(2024, 1, 5), "Shop", "PPL", "", 100, 121, "CZK", "Kč", "0.00", DeliveryNotes.ConfirmationStates.Approved, "")
        note.Products = New List(Of DeliveryNoteProduct) From {New DeliveryNoteProduct(1, 1, 4, 5, 7, 70, "ABC-1", "P1", "Filter", "Bosch", 2, 50, 60.5, 100, 121, 0, "Goods", "FV1", New Date(2024, 1, 5))}
        ' The delivery note CSV has five columns and carries no dates or document numbers.
        Assert.Equal("Code;Mark;Name;Quantity;UnitPriceWithoutVAT" & Environment.NewLine & "ABC-1;Bosch;Filter;2;50" & Environment.NewLine, note.GetCSVFormat())
        Assert.Equal("DL1", XDocument.Parse(note.GetXMLFormat()).Root.Element("DeliveryNote").Attribute("Number").Value)
    End Sub

    <Fact>
    Public Sub OrderCompleteSerializesNestedSurchargesForTheTemplate()
        Dim data As New OrderComplete With {.OrderNumber = "OBJ1", .TotalPurchasePrice = 1234.5}
        Dim line As New OrderCompleteProductItem With {.GroupCode = "ABC-1", .Amount = 2}
        line.Surcharges.Add(New OrderCompleteProductSurchargeItem With {.GroupCode = "DEP", .PurchasePricePerPiece = 5})
        data.Items.Add(line)

        ' Serialize produces XML whose element names follow the property and type names, so nested
        ' lists appear as type-named child elements.
        Dim xml = XDocument.Parse(data.Serialize())
        Assert.Equal("1234.5", xml.Root.Element("TotalPurchasePrice").Value)
        ' Salutation was never set, and the test expects no element for it at all.
        Assert.Null(xml.Root.Element("Salutation"))
        Assert.Equal("DEP", xml.Root.Element("Items").Element("OrderCompleteProductItem").Element("Surcharges").Element("OrderCompleteProductSurchargeItem").Element("GroupCode").Value)
        ' ForgottenPassword serializes the same way, and its password appears as an element.
        Assert.Equal("pw", XDocument.Parse(New ForgottenPassword With {.UserName = "u", .Password = "pw"}.Serialize()).Root.Element("Password").Value)
    End Sub

End Class
