' Holds a product price rule: a name, mode and percent given at construction, plus a list of rule
' items. Each rule item has an ID, an index, a price source, a charge and a set of excluded
' supplier IDs. The items are loaded from an XML string when the rule is built. XMLRules writes
' them back out in the same element and attribute layout that the parser reads. Validity is fixed
' at construction: the parameterless constructor gives an invalid, empty rule, and the parsing
' constructor stays valid unless loading throws.
Imports Ixleza.ERP.Errors

Namespace Prices.Product

    ''' <summary>
    ''' Pravidlo pro výpočet ceny produktu. Obsahuje pouze informace, jak vypočítat cenu produktu.
    ''' Nemá žádnou návaznost, jakéhokoliv dalšího typu ceník
    ''' </summary>
    Public Class RCPriceRule
        Private iName As String = ""
        ''' <summary>
        ''' This list is public and mutable, and XMLRules serializes whatever it holds at the time
        ''' of the call, including items added after construction.
        ''' </summary>
        Public Property Rules As New List(Of RCPriceRuleItem)
        Private iMode As RCPriceRuleModes = RCPriceRuleModes._NA
        Private iPercent As Double = 0
        Private iValid As Boolean = False

        ''' <summary>
        ''' Name, Mode and Percent are stored as given, without checks. An empty XMLRules gives a
        ''' valid rule with no items. Nothing makes the length check in the parser throw, which is
        ''' caught and leaves the rule invalid.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal Mode As RCPriceRuleModes, ByVal Percent As Double,
                       ByVal XMLRules As String)
            iName = Name
            iMode = Mode
            iPercent = Percent
            ' Valid is set before parsing and is cleared again when the XML fails to load.
            iValid = True
            RulesFomXML(XMLRules)
        End Sub

        ''' <summary>
        ''' Leaves the name empty, the mode at _NA, the percent at 0 and no items.
        ''' </summary>
        Public Sub New()
            iValid = False
        End Sub

        Public ReadOnly Property Valid As Boolean
            Get
                Return iValid
            End Get
        End Property


        Public ReadOnly Property Name As String
            Get
                Return iName
            End Get
        End Property

        Public ReadOnly Property Mode As RCPriceRuleModes
            Get
                Return iMode
            End Get
        End Property

        Public ReadOnly Property Percent As Double
            Get
                Return iPercent
            End Get
        End Property

        ''' <summary>
        ''' Builds a fresh document on every read. Only Rules is written: Name, Mode and Percent are
        ''' not part of the XML and must be passed to the constructor separately. Numeric and enum
        ''' values become attribute text through implicit conversion, and PriceCharge is formatted
        ''' in the current culture.
        ''' </summary>
        Public ReadOnly Property XMLRules As String
            Get
                Dim XMLDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument
                Dim NewXMLAttribute As Xml.XmlAttribute
                Dim AttrName As String = ""

                Dim XMLDeclaration As System.Xml.XmlDeclaration = XMLDoc.CreateXmlDeclaration("1.0", "WINDOWS-1250", Nothing)
                XMLDoc.AppendChild(XMLDeclaration)

                Dim XMLRoot As Xml.XmlElement = XMLDoc.CreateElement("Configuration")
                XMLDoc.AppendChild(XMLRoot)

                Dim XMLRuleItems As Xml.XmlElement = XMLDoc.CreateElement("RuleItems")
                XMLRoot.AppendChild(XMLRuleItems)
                For Each RuleItem As RCPriceRuleItem In Rules
                    Dim XMLRuleItem As Xml.XmlElement = XMLDoc.CreateElement("RuleItem")
                    XMLRuleItems.AppendChild(XMLRuleItem)
                    AttrName = "RuleID"
                    NewXMLAttribute = XMLDoc.CreateAttribute(AttrName)
                    NewXMLAttribute.Value = RuleItem.RuleID
                    XMLRuleItem.Attributes.Append(NewXMLAttribute)

                    AttrName = "RuleIndex"
                    NewXMLAttribute = XMLDoc.CreateAttribute(AttrName)
                    NewXMLAttribute.Value = RuleItem.RuleIndex
                    XMLRuleItem.Attributes.Append(NewXMLAttribute)

                    AttrName = "PriceType"
                    NewXMLAttribute = XMLDoc.CreateAttribute(AttrName)
                    NewXMLAttribute.Value = RuleItem.PriceType
                    XMLRuleItem.Attributes.Append(NewXMLAttribute)
                    AttrName = "PriceCharge"
                    NewXMLAttribute = XMLDoc.CreateAttribute(AttrName)
                    NewXMLAttribute.Value = RuleItem.PriceCharge
                    XMLRuleItem.Attributes.Append(NewXMLAttribute)

                    ' The DisallowSuppliers element is written even when it is empty, because the
                    ' parser requires it on every RuleItem.
                    Dim XMLDisallowSuppliers As Xml.XmlElement = XMLDoc.CreateElement("DisallowSuppliers")
                    XMLRuleItem.AppendChild(XMLDisallowSuppliers)

                    For Each SupplierID As Integer In RuleItem.DisallowSuppliers
                        Dim XMLDisallowSupplierItem As Xml.XmlElement = XMLDoc.CreateElement("DisallowSupplier")
                        XMLDisallowSuppliers.AppendChild(XMLDisallowSupplierItem)
                        AttrName = "IDSupplier"
                        NewXMLAttribute = XMLDoc.CreateAttribute(AttrName)
                        NewXMLAttribute.Value = SupplierID
                        XMLDisallowSupplierItem.Attributes.Append(NewXMLAttribute)
                    Next

                Next
                Return XMLDoc.InnerXml
            End Get
        End Property

        ''' <summary>
        ''' Any error (missing node or attribute, non-numeric value) is logged and marks the rule invalid. Items
        ''' added before the failure stay in Rules, so a rule can be partly loaded.
        ''' </summary>
        Private Sub RulesFomXML(ByVal XML As String)
            Try
                ' An empty string skips parsing and leaves Valid as the constructor set it.
                If XML.Length > 0 Then
                    Dim XMLDoc As New System.Xml.XmlDocument
                    XMLDoc.InnerXml = XML
                    ' Configuration and RuleItems must both exist; otherwise SelectSingleNode
                    ' returns Nothing and the next call on it throws. Every child of RuleItems is
                    ' treated as a RuleItem, whatever its element name.
                    For Each RuleItem As Xml.XmlNode In XMLDoc.SelectSingleNode("Configuration").SelectSingleNode("RuleItems").ChildNodes
                        Dim charge As Double = 0

                        ' PriceCharge is the only optional attribute, and without it the charge is
                        ' 0. CDbl parses the text using the current culture.
                        If RuleItem.Attributes("PriceCharge") IsNot Nothing Then
                            charge = CDbl(RuleItem.Attributes("PriceCharge").Value)
                        End If
                        ' Arguments follow the constructor's order (ID, price type, index,
                        ' charge), not the attribute order. RuleID, PriceType and RuleIndex must
                        ' be present, or reading Value on Nothing throws.
                        Dim NewRuleItem As New RCPriceRuleItem(RuleItem.Attributes("RuleID").Value,
                                                               RuleItem.Attributes("PriceType").Value,
                                                               RuleItem.Attributes("RuleIndex").Value,
                                                               charge)
                        For Each DisallowedSupplier As Xml.XmlNode In RuleItem.SelectSingleNode("DisallowSuppliers").ChildNodes
                            Dim SupplierID As Integer = DisallowedSupplier.Attributes("IDSupplier").Value
                            NewRuleItem.DisallowSuppliers.Add(SupplierID)
                        Next

                        ' An item is added only after all of its suppliers parse. For example,
                        ' with two RuleItems where the second lacks DisallowSuppliers, Rules ends
                        ' with one item and Valid is False.
                        Rules.Add(NewRuleItem)
                    Next
                End If

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                iValid = False
            End Try
        End Sub

    End Class


    ''' <summary>
    ''' Položka pravidla pro výpočet ceny produktu.
    ''' </summary>
    Public Class RCPriceRuleItem
        ''' <summary>
        ''' The -1 and PriceList defaults never survive construction, since both constructors set
        ''' every one of these properties.
        ''' </summary>
        Public Property RuleID As Integer = -1
        Public Property RuleIndex As Integer = -1
        Public Property PriceType As RCPriceCondtionValueSource = RCPriceCondtionValueSource.PriceList
        Public Property DisallowSuppliers As New List(Of Integer)
        Public Property PriceCharge As Double = 0
        Public Sub New(ByVal iRuleID As Integer, ByVal iPriceType As RCPriceCondtionValueSource,
                       ByVal RuleIndex As Integer, ByVal PriceCharge As Double)
            Me.RuleID = iRuleID
            Me.PriceType = iPriceType
            Me.RuleIndex = RuleIndex
            Me.PriceCharge = PriceCharge
        End Sub

        ''' <summary>
        ''' Passing Nothing throws as soon as its first property is read.
        ''' </summary>
        Public Sub New(ByVal Rule As RCPriceRuleItem)
            Me.RuleID = Rule.RuleID
            Me.PriceType = Rule.PriceType
            Me.RuleIndex = Rule.RuleIndex
            ' The copy gets its own list, so adding a supplier to either item does not show in
            ' the other.
            Me.DisallowSuppliers = New List(Of Integer)(Rule.DisallowSuppliers)
            Me.PriceCharge = Rule.PriceCharge
        End Sub

    End Class

End Namespace
