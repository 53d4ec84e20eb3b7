' Models a delivery note and turns it into an XML string or semicolon-separated text for export.
' DeliveryNoteItem holds the header fields plus a list of DeliveryNoteProduct lines. DeliveryNotes
' holds a list of such notes and hosts the States and ConfirmationStates enums used by
' DeliveryNoteItem. A caller fills a DeliveryNoteItem through its constructor or properties,
' assigns Products, and then calls GetXMLFormat or GetCSVFormat. Each export walks Products in
' list order and builds a new string without changing the object. Numbers and dates are formatted
' with the current culture.
Imports System.Collections.Generic

Namespace Entities
''' <summary>
''' Wraps a list of delivery notes and scopes the two enums, so other code refers to them as
''' DeliveryNotes.States and DeliveryNotes.ConfirmationStates.
''' </summary>
Public Class DeliveryNotes


    Public Property Items As List(Of DeliveryNoteItem)

    Public Sub New()
        ' The list is created here so callers can Add to Items at once without a Nothing check; it
        ' starts with zero notes.
        Me.Items = New List(Of DeliveryNoteItem)()
    End Sub

    ''' <summary>
    ''' The values are explicit and not contiguous: _NA is -1 and no member has the value 2, so an
    ''' integer read back as 2 converts without error but matches no named state.
    ''' </summary>
    Public Enum ConfirmationStates As Integer
        _NA = -1
        NotApproved = 0
        Approved = 1
        ApprovedWithNote = 3
    End Enum

    ''' <summary>
    ''' Members take the implicit values 0, 1 and 2 in the order written, so Billed is the default
    ''' for any State that is never assigned.
    ''' </summary>
    Public Enum States As Integer
        Billed
        PartiallyBilled
        Unbilled
    End Enum

End Class

''' <summary>
''' Carries one delivery note's header data and its product lines, and is the object the export
''' functions read from.
''' </summary>
Public Class DeliveryNoteItem


    Public Property ID As Integer
    Public Property Number As String
    Public Property IssueDate As Date
    Public Property Recipient As String
    Public Property Transport As String
    Public Property Notes As String
    Public Property Price As Double
    Public Property PriceWithVAT As Double
    Public Property CurrencyCode As String
    Public Property CurrencySymbol As String
    Public Property CurrencyFormatMask As String
    ''' <summary>
    ''' Neither constructor assigns State, so it stays Billed (0) until set, and GetXMLFormat then
    ''' writes "Billed".
    ''' </summary>
    Public Property State As DeliveryNotes.States
    Public Property ConfirmationState As DeliveryNotes.ConfirmationStates
    Public Property ConfirmationNote As String
    ''' <summary>
    ''' Neither constructor assigns Products, so it must be set before calling GetXMLFormat or
    ''' GetCSVFormat; both loop over it directly, and a For Each over Nothing throws
    ''' NullReferenceException.
    ''' </summary>
    Public Property Products As List(Of DeliveryNoteProduct)


    Sub New()
    End Sub

    ''' <summary>
    ''' Copies each argument into the property of the same name; State and Products are left at
    ''' their defaults.
    ''' </summary>
    Sub New(id As Integer, number As String, issueDate As Date, recipient As String, transport As String, notes As String, price As Double, priceWithVAT As Double, currencyCode As String, currencySymbol As String, currencyFormatMask As String, confirmationState As DeliveryNotes.ConfirmationStates, confirmationNote As String)
        Me.ID = id
        Me.Number = number
        Me.IssueDate = issueDate
        Me.Recipient = recipient
        Me.Transport = transport
        Me.Notes = notes
        Me.Price = price
        Me.PriceWithVAT = priceWithVAT
        Me.CurrencyCode = currencyCode
        Me.CurrencySymbol = currencySymbol
        Me.CurrencyFormatMask = currencyFormatMask
        Me.ConfirmationState = confirmationState
        Me.ConfirmationNote = confirmationNote
    End Sub

#Region "Export"
    ''' <summary>
    ''' Builds a document shaped as Ixleza.XMLService &gt; DeliveryNote (header values as
    ''' attributes) &gt; Items &gt; one Item per product. It writes CurrencySymbol but not
    ''' CurrencyCode, CurrencyFormatMask, ConfirmationState or ConfirmationNote.
    ''' </summary>
    Public Function GetXMLFormat() As String
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.AppendChild(xmlDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
        Dim rootElement As Xml.XmlElement = xmlDoc.CreateElement("Ixleza.XMLService")
        xmlDoc.AppendChild(rootElement)

        Dim recordsElement As Xml.XmlElement = xmlDoc.CreateElement("DeliveryNote")
        rootElement.AppendChild(recordsElement)

        Dim recordElementAttribute As Xml.XmlAttribute = xmlDoc.CreateAttribute("ID")
        recordElementAttribute.Value = Me.ID.ToString
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Number")
        recordElementAttribute.Value = Me.Number
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("IssueDate")
        ' ToShortDateString follows the current culture, so the same date can be written in a
        ' different order or with different separators on another machine.
        recordElementAttribute.Value = Me.IssueDate.ToShortDateString
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Recipient")
        recordElementAttribute.Value = Me.Recipient
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Transport")
        recordElementAttribute.Value = Me.Transport
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Price")
        ' Double.ToString uses the current culture's decimal separator, so 12.5 may come out as
        ' "12,5"; a reader must parse it with the same culture.
        recordElementAttribute.Value = Me.Price.ToString
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("PriceWithVAT")
        recordElementAttribute.Value = Me.PriceWithVAT.ToString
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("CurrencySymbol")
        recordElementAttribute.Value = Me.CurrencySymbol
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Notes")
        recordElementAttribute.Value = Me.Notes
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("State")
        ' Enum ToString writes the member name, such as "PartiallyBilled", not its number.
        recordElementAttribute.Value = Me.State.ToString
        recordsElement.Attributes.Append(recordElementAttribute)

        Dim itemsElement As Xml.XmlNode
        itemsElement = xmlDoc.CreateElement("Items")
        ' Items is appended even when Products is empty, giving an empty Items element.
        recordsElement.AppendChild(itemsElement)

        Dim itemElement As Xml.XmlNode
        ' Products must not be Nothing here. Items are written in list order, one Item element
        ' each.
        For Each Item As DeliveryNoteProduct In Me.Products
            itemElement = xmlDoc.CreateElement("Item")
            itemsElement.AppendChild(itemElement)

            recordElementAttribute = xmlDoc.CreateAttribute("ID")
            recordElementAttribute.Value = Item.ID.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("TypeID")
            recordElementAttribute.Value = Item.TypeID.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("GroupID")
            recordElementAttribute.Value = Item.GroupID.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("ProductID")
            recordElementAttribute.Value = Item.ProductID.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("GroupCode")
            recordElementAttribute.Value = Item.GroupCode.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("ProductCode")
            recordElementAttribute.Value = Item.ProductCode.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("Name")
            ' Each product value is converted with ToString, so any member that is a reference set
            ' to Nothing throws NullReferenceException and stops the export.
            recordElementAttribute.Value = Item.Name.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("Manufacturer")
            recordElementAttribute.Value = Item.Manufacturer.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("Amount")
            recordElementAttribute.Value = Item.Amount.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("PerPiecePrice")
            recordElementAttribute.Value = Item.PerPiecePrice.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("PerPiecePriceWithVAT")
            recordElementAttribute.Value = Item.PerPiecePriceWithVAT.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("TotalPrice")
            recordElementAttribute.Value = Item.TotalPrice.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("TotalPriceWithVAT")
            recordElementAttribute.Value = Item.TotalPriceWithVAT.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("Discount")
            recordElementAttribute.Value = Item.Discount.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("TypeName")
            recordElementAttribute.Value = Item.TypeName.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("InvoiceNumber")
            recordElementAttribute.Value = Item.InvoiceNumber.ToString
            itemElement.Attributes.Append(recordElementAttribute)
        Next

        ' OuterXml returns the whole document, with its utf-8 declaration, as one unindented
        ' string.
        Return xmlDoc.OuterXml
    End Function

    ''' <summary>
    ''' Produces a header line and then one line per product. Fields are joined with ";" and are not
    ''' quoted or escaped, so a value containing ";" or a line break shifts the columns of that row.
    ''' </summary>
    Public Function GetCSVFormat() As String
        Dim resultCSV As New System.Text.StringBuilder

        ' The header names five columns, matching the five values written per product below.
        resultCSV.AppendLine("Code" & ";" & "Mark" & ";" & "Name" & ";" & "Quantity" & ";" & "UnitPriceWithoutVAT")
        For Each Item As DeliveryNoteProduct In Me.Products
            ' For GroupCode "A1", Manufacturer "M", Name "Bolt", Amount 2 and PerPiecePrice 3.5
            ' this writes "A1;M;Bolt;2;3.5", with the decimal separator taken from the current
            ' culture.
            resultCSV.AppendLine(Item.GroupCode & ";" & Item.Manufacturer & ";" & Item.Name & ";" & Item.Amount & ";" & Item.PerPiecePrice)
        Next

        Return resultCSV.ToString()
    End Function
#End Region
End Class
End Namespace
