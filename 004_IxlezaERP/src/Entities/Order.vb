' Models an order as an OrderItem holding header fields and a list of OrderProduct lines. Both
' classes are marked as data contracts, so their DataMember properties can be serialized by
' DataContractSerializer. As with delivery notes, a caller fills an OrderItem and assigns
' Products. It then calls GetXMLFormat or GetCSVFormat, each of which walks Products in list order
' and returns a new string. OrderProduct.States gives each line its own completion state, which
' the XML export writes as the member name.
Imports System.Runtime.Serialization


Namespace Entities
''' <summary>
''' Properties without an access modifier are Public in a VB class, so every member here is public
''' even where none is written.
''' </summary>
<DataContract()> _
Public Class OrderItem
    <DataMember()> _
    Property ID As Integer
    <DataMember()> _
    Property Number As String
    <DataMember()> _
    Property IssueDate As Date
    <DataMember()> _
    Property Type As Orders.Types

    <DataMember()> _
    Property Recipient As String

    <DataMember()> _
    Property RecipientEmail As String

    <DataMember()> _
    Property Transport As String
    <DataMember()> _
    Property SubordinatedTransport As String
    <DataMember()> _
    Property SubordinatedTransportValue As Double

    <DataMember()> _
    Property Price As Double
    <DataMember()> _
    Property PriceWithVAT As Double
    <DataMember()> _
    Property CurrencyCode As String
    ''' <summary>
    ''' CurrencySymbol has no DataMember attribute, so DataContractSerializer leaves it out. Its
    ''' value is lost when an OrderItem is serialized and deserialized.
    ''' </summary>
    Property CurrencySymbol As String
    <DataMember()> _
    Property CurrencyFormatMask As String

    <DataMember()> _
    Property Notes As String

    ''' <summary>
    ''' No constructor assigns Products, so it must be set before either export is called; both
    ''' iterate it directly and fail on Nothing.
    ''' </summary>
    <DataMember()> _
    Property Products As List(Of OrderProduct)

    Sub New()

    End Sub

    ''' <summary>
    ''' Copies each argument into the property of the same name; Products is left unassigned.
    ''' </summary>
    Sub New(id As Integer, number As String, issueDate As Date, type As Orders.Types, recipient As String, recipientEmail As String, transport As String, subordinatedTransport As String, subordinatedTransportValue As Double, price As Double, priceWithVAT As Double, currencyCode As String, currencySymbol As String, currencyFormatMask As String, notes As String)
        Me.ID = id
        Me.Number = number
        Me.IssueDate = issueDate
        Me.Type = type
        Me.Recipient = recipient
        Me.RecipientEmail = recipientEmail
        Me.Transport = transport
        Me.SubordinatedTransport = subordinatedTransport
        Me.SubordinatedTransportValue = subordinatedTransportValue
        Me.Price = price
        Me.PriceWithVAT = priceWithVAT
        Me.CurrencyCode = currencyCode
        Me.CurrencySymbol = currencySymbol
        Me.CurrencyFormatMask = currencyFormatMask
        Me.Notes = notes
    End Sub

    ''' <summary>
    ''' Builds Ixleza.XMLService &gt; Order &gt; Items &gt; Item. It writes CurrencyCode but not
    ''' RecipientEmail, SubordinatedTransport, SubordinatedTransportValue, CurrencySymbol or
    ''' CurrencyFormatMask, so those cannot be recovered from this output.
    ''' </summary>
    Public Function GetXMLFormat() As String
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.AppendChild(xmlDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
        Dim rootElement As Xml.XmlElement = xmlDoc.CreateElement("Ixleza.XMLService")
        xmlDoc.AppendChild(rootElement)

        Dim recordsElement As Xml.XmlElement = xmlDoc.CreateElement("Order")
        rootElement.AppendChild(recordsElement)

        Dim recordElementAttribute As Xml.XmlAttribute = xmlDoc.CreateAttribute("ID")
        recordElementAttribute.Value = Me.ID.ToString
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Number")
        recordElementAttribute.Value = Me.Number
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("IssueDate")
        ' ToShortDateString and the numeric ToString calls below all use the current culture, so
        ' output differs between machines with different regional settings.
        recordElementAttribute.Value = Me.IssueDate.ToShortDateString
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Type")
        ' Writes the Orders.Types member name rather than its integer value.
        recordElementAttribute.Value = Me.Type.ToString
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Recipient")
        recordElementAttribute.Value = Me.Recipient
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Transport")
        recordElementAttribute.Value = Me.Transport
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Price")
        recordElementAttribute.Value = Me.Price.ToString
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("PriceWithVAT")
        recordElementAttribute.Value = Me.PriceWithVAT.ToString
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("CurrencyCode")
        recordElementAttribute.Value = Me.CurrencyCode
        recordsElement.Attributes.Append(recordElementAttribute)

        recordElementAttribute = xmlDoc.CreateAttribute("Notes")
        recordElementAttribute.Value = Me.Notes
        recordsElement.Attributes.Append(recordElementAttribute)

        Dim itemsElement As Xml.XmlNode
        itemsElement = xmlDoc.CreateElement("Items")
        recordsElement.AppendChild(itemsElement)

        Dim itemElement As Xml.XmlNode
        ' Each product becomes one Item element in list order. An empty list leaves an empty Items
        ' element.
        For Each Item As OrderProduct In Me.Products
            itemElement = xmlDoc.CreateElement("Item")
            itemsElement.AppendChild(itemElement)

            recordElementAttribute = xmlDoc.CreateAttribute("ID")
            recordElementAttribute.Value = Item.ID.ToString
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
            ' Name and the other String values are read with ToString, so a product whose string
            ' member is Nothing throws NullReferenceException here and no XML is returned.
            recordElementAttribute.Value = Item.Name.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("Manufacturer")
            recordElementAttribute.Value = Item.Manufacturer.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("Amount")
            recordElementAttribute.Value = Item.Amount.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            ' The per-line Price and PriceWithVAT are exported, while PricePerPiece and VATRate
            ' are not written to the XML.
            recordElementAttribute = xmlDoc.CreateAttribute("Price")
            recordElementAttribute.Value = Item.Price.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("PriceWithVAT")
            recordElementAttribute.Value = Item.PriceWithVAT.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("Discount")
            recordElementAttribute.Value = Item.Discount.ToString
            itemElement.Attributes.Append(recordElementAttribute)

            recordElementAttribute = xmlDoc.CreateAttribute("State")
            ' Writes the line's OrderProduct.States name, for example "PartiallyCompleted".
            recordElementAttribute.Value = Item.State.ToString
            itemElement.Attributes.Append(recordElementAttribute)

        Next

        Return xmlDoc.OuterXml
    End Function

    ''' <summary>
    ''' Produces one header line and then one row per product. Rows are separated by the environment
    ''' newline, and values are not quoted or escaped.
    ''' </summary>
    Public Function GetCSVFormat() As String
        Dim resultCSV As New System.Text.StringBuilder

        ' Column mapping: OrderID holds Number, Code holds GroupCode, Mark holds Manufacturer, and
        ' UnitPriceWithoutVAT holds PricePerPiece.
        resultCSV.AppendLine("OrderID" & ";" & "Date" & ";" & "Code" & ";" & "Mark" & ";" & "Name" & ";" & "Quantity" & ";" & "UnitPriceWithoutVAT")
        For Each Item As OrderProduct In Me.Products
            ' Each row repeats the order's Number and date. For order "N1" with a product "A1",
            ' "M", "Bolt", Amount 2 and PricePerPiece 3.5 the row is "N1;<short
            ' date>;A1;M;Bolt;2;3.5", with culture-dependent date and decimal formats.
            resultCSV.AppendLine(Me.Number & ";" & Me.IssueDate.ToShortDateString & ";" & Item.GroupCode & ";" & Item.Manufacturer & ";" & Item.Name & ";" & Item.Amount & ";" & Item.PricePerPiece.ToString)
        Next

        Return resultCSV.ToString()
    End Function

End Class

''' <summary>
''' One order line; every property is a DataMember, so the whole line round-trips through
''' DataContractSerializer.
''' </summary>
<DataContract()> _
Public Class OrderProduct

    <DataMember()> _
    Public Property ID As Integer
    <DataMember()> _
    Public Property GroupID As Integer
    <DataMember()> _
    Public Property ProductID As Integer
    <DataMember()> _
    Public Property GroupCode As String
    <DataMember()> _
    Public Property ProductCode As String
    <DataMember()> _
    Public Property Name As String
    <DataMember()> _
    Public Property Manufacturer As String
    <DataMember()> _
    Public Property Amount As Double
    <DataMember()> _
    Public Property PricePerPiece As Double
    <DataMember()> _
    Public Property Price As Double
    <DataMember()> _
    Public Property PriceWithVAT As Double
    <DataMember()> _
    Public Property VATRate As Double
    <DataMember()> _
    Public Property Discount As Double
    <DataMember()> _
    Public Property State As States

    ''' <summary>
    ''' This is the only constructor, so code must supply all fourteen values in this order to
    ''' create a line.
    ''' </summary>
    Sub New(id As Integer, groupID As Integer, productID As Integer, groupCode As String, productCode As String, name As String, manufacturer As String, amount As Double, pricePerPiece As Double, price As Double, priceWithVAT As Double, vatRate As Double, discount As Double, state As States)
        Me.ID = id
        Me.GroupID = groupID
        Me.ProductID = productID
        Me.GroupCode = groupCode
        Me.ProductCode = productCode
        Me.Name = name
        Me.Manufacturer = manufacturer
        Me.Amount = amount
        Me.PricePerPiece = pricePerPiece
        Me.Price = price
        Me.PriceWithVAT = priceWithVAT
        Me.VATRate = vatRate
        Me.Discount = discount
        Me.State = state
    End Sub

    ''' <summary>
    ''' Members take the implicit values 0, 1 and 2 in the order written, so an unset State reads as
    ''' Completed.
    ''' </summary>
    Public Enum States As Integer
        Completed
        PartiallyCompleted
        Unaccomplished
    End Enum
End Class
End Namespace
