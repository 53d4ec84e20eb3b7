' Holds one invoice's header values and its product lines, and turns them into three text exports:
' an XML document, a semicolon-separated CSV with invoice data repeated on every row, and a
' shorter semicolon CSV with period decimals. The amount still to pay and the closed state are not
' stored. They are worked out on each read from PriceWithVAT and PriceWithVATPayed, so they always
' match the current values of those two properties. All three export methods loop over Products,
' which neither constructor assigns, so the caller must set it before exporting.
Imports System.Xml
Imports System.Text

Namespace Entities
    Public Class InvoiceItem
        Public Property ID As Integer
        Public Property Number As String
        Public Property IssueDate As Date
        Public Property DUZP As Date
        Public Property DueDate As Date

        Public Property TypeName As String
        Public Property TypeID As Integer

        Public Property Price As Double
        Public Property PriceWithVAT As Double
        Public Property PriceWithVATPayed As Double
        ''' <summary>
        ''' Worked out again on every read, and negative when more was paid than owed: 100 owed and
        ''' 120 paid gives -20.
        ''' </summary>
        Public ReadOnly Property PriceWithVATToPay As Double
            Get
                Return PriceWithVAT - PriceWithVATPayed
            End Get
        End Property

        Public Property CurrencyCode As String
        Public Property CurrencySymbol As String
        Public Property CurrencyFormatMask As String
        ''' <summary>
        ''' The closed test depends on TypeID. Type 8 needs the amount to pay to be exactly zero,
        ''' while any other type only needs it below 0.009, which absorbs tiny floating-point
        ''' leftovers.
        ''' </summary>
        Public ReadOnly Property IsClosed As Boolean
            Get
                ' The type 8 branch tests Doubles for equality, so a type 8 invoice with 0.004 or
                ' -20 left to pay is not closed. Another type with the same amounts is closed,
                ' because both are below 0.009.
                If TypeID = 8 Then
                    Return (PriceWithVATToPay = 0)
                Else
                    Return (PriceWithVATToPay < 0.009)
                End If
            End Get
        End Property

        Public Property Notes As String
        ''' <summary>
        ''' Both constructors leave this as Nothing, and the export methods loop over it without
        ''' checking first.
        ''' </summary>
        Public Property Products As List(Of InvoiceProduct)


        Sub New()
        End Sub
        ''' <summary>
        ''' Copies every argument into the property of the same name. Products is not assigned here.
        ''' </summary>
        Sub New(id As Integer, number As String, issueDate As Date, duzp As Date, dueDate As Date, typeName As String, price As Double, priceWithVAT As Double, priceWithVATPayed As Double, currencyCode As String, currencySymbol As String, currencyFormatMask As String, notes As String, typeID As Integer)
            Me.ID = id
            Me.Number = number
            Me.IssueDate = issueDate
            Me.DUZP = duzp
            Me.DueDate = dueDate
            Me.TypeName = typeName
            Me.Price = price
            Me.PriceWithVAT = priceWithVAT
            Me.PriceWithVATPayed = priceWithVATPayed
            Me.CurrencyCode = currencyCode
            Me.CurrencySymbol = currencySymbol
            Me.CurrencyFormatMask = currencyFormatMask
            Me.Notes = notes
            Me.TypeID = typeID
        End Sub

        ''' <summary>
        ''' Builds the tree with XmlDocument and returns the finished markup. The tree is an XML
        ''' declaration, a root element, one Invoice element that holds the header values as
        ''' attributes, and an Items child with one Item element per product. Numbers and dates use
        ''' parameterless ToString and ToShortDateString, so their text follows the current culture:
        ''' 1234.5 may come out as 1234,5. CurrencyCode, CurrencyFormatMask and TypeID are not
        ''' written.
        ''' </summary>
        Public Function GetXMLFormat() As String
            Dim doc As XmlDocument = New XmlDocument()
            Dim xmlDeclaration As XmlNode
            Dim xmlRoot As XmlElement
            Dim xmlItem As XmlElement
            Dim xmlAttr As XmlAttribute
            Dim xmlItems As XmlNode

            ' The declaration is appended before the root element because XmlDocument keeps its
            ' children in the order they are added and allows only one root element.
            xmlDeclaration = doc.CreateXmlDeclaration("1.0", "utf-8", Nothing)
            doc.AppendChild(xmlDeclaration)

            xmlRoot = doc.CreateElement("Ixleza.XMLService")
            doc.AppendChild(xmlRoot)

            'Invoice
            xmlItem = doc.CreateElement("Invoice")
            xmlRoot.AppendChild(xmlItem)

            xmlAttr = doc.CreateAttribute("ID")
            xmlAttr.Value = Me.ID.ToString()
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("Number")
            xmlAttr.Value = Me.Number
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("IssueDate")
            xmlAttr.Value = Me.IssueDate.ToShortDateString()
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("DUZP")
            xmlAttr.Value = Me.DUZP.ToShortDateString()
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("DueDate")
            xmlAttr.Value = Me.DueDate.ToShortDateString()
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("TypeName")
            xmlAttr.Value = Me.TypeName
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("Price")
            xmlAttr.Value = Me.Price.ToString()
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("PriceWithVAT")
            xmlAttr.Value = Me.PriceWithVAT.ToString()
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("PriceWithVATPayed")
            xmlAttr.Value = Me.PriceWithVATPayed.ToString()
            xmlItem.Attributes.Append(xmlAttr)

            ' Taken from the derived property, so it equals PriceWithVAT minus PriceWithVATPayed
            ' at the moment of the call.
            xmlAttr = doc.CreateAttribute("PriceWithVATToPay")
            xmlAttr.Value = Me.PriceWithVATToPay.ToString()
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("CurrencySymbol")
            xmlAttr.Value = Me.CurrencySymbol
            xmlItem.Attributes.Append(xmlAttr)

            xmlAttr = doc.CreateAttribute("Notes")
            xmlAttr.Value = Me.Notes
            xmlItem.Attributes.Append(xmlAttr)

            'items
            xmlItems = doc.CreateElement("Items")
            xmlItem.AppendChild(xmlItems)

            ' Item elements follow the order of the Products list. An empty list produces an empty
            ' Items element.
            For Each item As InvoiceProduct In Me.Products
                Dim xmlSubItem As XmlNode

                xmlSubItem = doc.CreateElement("Item")
                xmlItems.AppendChild(xmlSubItem)

                xmlAttr = doc.CreateAttribute("ID")
                xmlAttr.Value = item.ID.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("TypeID")
                xmlAttr.Value = item.TypeID.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("GroupID")
                xmlAttr.Value = item.GroupID.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("ProductID")
                xmlAttr.Value = item.ProductID.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                ' ToString is called on each product's string properties, so GroupCode,
                ' ProductCode, Name, Manufacturer, TypeName and DeliveryNoteNumber must not be
                ' Nothing here.
                xmlAttr = doc.CreateAttribute("GroupCode")
                xmlAttr.Value = item.GroupCode.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("ProductCode")
                xmlAttr.Value = item.ProductCode.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("Name")
                xmlAttr.Value = item.Name.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("Manufacturer")
                xmlAttr.Value = item.Manufacturer.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("Amount")
                xmlAttr.Value = item.Amount.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                ' Products built with the shorter InvoiceProduct constructor export 0 for both
                ' retail prices, because those properties keep their default value.
                xmlAttr = doc.CreateAttribute("PerPieceRetailPrice")
                xmlAttr.Value = item.PerPieceRetailPrice.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("PerPieceRetailPriceWithVAT")
                xmlAttr.Value = item.PerPieceRetailPriceWithVAT.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("PerPiecePrice")
                xmlAttr.Value = item.PerPiecePrice.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("PerPiecePriceWithVAT")
                xmlAttr.Value = item.PerPiecePriceWithVAT.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("TotalPrice")
                xmlAttr.Value = item.TotalPrice.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("TotalPriceWithVAT")
                xmlAttr.Value = item.TotalPriceWithVAT.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("Discount")
                xmlAttr.Value = item.Discount.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("TypeName")
                xmlAttr.Value = item.TypeName.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)

                xmlAttr = doc.CreateAttribute("DeliveryNoteNumber")
                xmlAttr.Value = item.DeliveryNoteNumber.ToString()
                xmlSubItem.Attributes.Append(xmlAttr)
            Next

            Return doc.OuterXml
        End Function

        ''' <summary>
        ''' Writes a header line, then one line per product. The invoice-level values IssueDate,
        ''' DueDate, Number and Notes are repeated on every product line.
        ''' </summary>
        Public Function GetCSVFormat() As String
            Dim builder As StringBuilder = New StringBuilder()
            builder.AppendLine("Code;Mark;Name;Quantity;UnitPriceWithoutVAT;IssueDate;DueDate;InvoiceNumber;Notes;")

            For Each item As InvoiceProduct In Me.Products
                ' Values are joined with the & operator, so Doubles use current-culture
                ' formatting. A Nothing string, such as Notes or a product Name, becomes an empty
                ' field here instead of throwing as it would in the XML export.
                builder.AppendLine(item.GroupCode & ";" & item.Manufacturer & ";" & item.Name & ";" & item.Amount & ";" & item.PerPiecePrice & ";" & IssueDate.ToShortDateString() & ";" & DueDate.ToShortDateString() & ";" & Number & ";" & Notes)
            Next
            Return builder.ToString()
        End Function

        ''' <summary>
        ''' A narrower export with only code, mark, quantity and unit price for each product.
        ''' </summary>
        Public Function GetCSVApsiFormat() As String
            Dim builder As StringBuilder = New StringBuilder()
            builder.AppendLine("Code;Mark;Quantity;UnitPriceWithoutVAT")

            For Each item As InvoiceProduct In Me.Products
                ' Only the unit price has its commas changed to periods, so under a culture that
                ' uses a decimal comma, 12,5 is written as 12.5. Amount keeps the culture's
                ' separator.
                builder.AppendLine(item.GroupCode & ";" & item.Manufacturer & ";" & item.Amount & ";" & item.PerPiecePrice.ToString().Replace(",", "."))
            Next
            Return builder.ToString()
        End Function
    End Class

End Namespace
