' Web service form of a TecDoc catalog article: identifiers, codes, brand, descriptive text,
' images, attributes, usage and OE numbers, replacement lists, applications and two flags. The
' copy constructor fills it from the Entities article. It rebuilds only the attributes as WS
' ProductAttribute objects and assigns the other collections and TecDoc-typed members straight
' from the source.
Imports System.Runtime.Serialization

Namespace Entities.WS

<DataContract(Name:="CatalogTecDocItem")>
Public Class CatalogTecDocItem

    <DataMember()> Public Property GenericArticleID() As Long
    <DataMember()> Public Property ArticleID() As Long
    <DataMember()> Public Property ArticleLinkID() As Long
    <DataMember()> Public Property Code() As String
    <DataMember()> Public Property CodePair() As String

    <DataMember()> Public Property BrandID() As Long
    <DataMember()> Public Property Name() As String
    <DataMember()> Public Property AdditionalName() As String
    <DataMember()> Public Property Manufacturer() As String
    <DataMember()> Public Property ShortDescription() As String

    ''' <summary>
    ''' Images, Attributes and UsageNumbers start as empty lists on a default-constructed item,
    ''' while the four TecDoc-typed members below start as Nothing.
    ''' </summary>
    <DataMember()> Public Property Images() As New List(Of ProductImage)
    <DataMember()> Public Property Attributes() As New List(Of ProductAttribute)
    <DataMember()> Public Property UsageNumbers() As New List(Of String)
    <DataMember()> Public Property ReplacedByNumbers() As Entities.TecDoc.ReplacedNumbers
    <DataMember()> Public Property ReplacedNumbers() As Entities.TecDoc.ReplacedNumbers
    <DataMember()> Public Property Applications() As Entities.TecDoc.Applications
    <DataMember()> Public Property OENumbers() As Entities.TecDoc.OENumbers

    <DataMember()> Public Property HasPartsList() As Boolean
    <DataMember()> Public Property IsProductionTerminated() As Boolean

    Sub New()

    End Sub

    ''' <summary>
    ''' The source must not be Nothing, and neither may its Attributes list, which the query
    ''' enumerates. Name, AdditionalName, Manufacturer, ShortDescription, HasPartsList and
    ''' IsProductionTerminated are not assigned, so they keep Nothing or False.
    ''' </summary>
    Sub New(ByVal catalogTecDocItem As Entities.CatalogTecDocItem)
        Me.ArticleID = catalogTecDocItem.ArticleID
        Me.ArticleLinkID = catalogTecDocItem.ArticleLinkID
        Me.Code = catalogTecDocItem.Code
        Me.CodePair = catalogTecDocItem.CodePair
        Me.BrandID = catalogTecDocItem.BrandID

        Me.GenericArticleID = catalogTecDocItem.GenericArticleID
        Me.Images = catalogTecDocItem.Images

        Me.Attributes = (From x As Entities.ProductAttribute In catalogTecDocItem.Attributes
                        Select New ProductAttribute(x)).ToList

        Me.UsageNumbers = catalogTecDocItem.UsageNumbers
        Me.Applications = catalogTecDocItem.Applications
        Me.OENumbers = catalogTecDocItem.OENumbers
        Me.ReplacedByNumbers = catalogTecDocItem.ReplacedByNumbers
        Me.ReplacedNumbers = catalogTecDocItem.ReplacedNumbers
    End Sub

End Class

End Namespace
