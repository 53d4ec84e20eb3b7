' Describes a TecDoc catalog article with identifiers, codes and text fields, plus child
' collections for images, downloads, attributes, usage numbers, replacements, applications and OE
' numbers. Each of the three constructors creates every collection, giving each one its own fresh
' empty instance, so nothing is Nothing after construction. The constructors differ only in which
' identifiers they fill: none, the code, code pair and brand, or the full set including article,
' link, number type and generic article IDs. Fields a constructor does not receive keep their
' defaults, which are 0 for the Long IDs, the zero value for NumberType and Nothing for the
' strings.
Imports System.Collections.Generic
Imports Ixleza.ERP.Entities.TecDoc

Namespace Entities
<Serializable>
Public Class CatalogTecDocItem
#Region " Properties "

    Public Property GenericArticleID As Long

    Public Property ArticleID As Long

    Public Property ArticleLinkID As Long

    Public Property Code As String

    Public Property CodePair As String

    Public Property BrandID As Long

    ''' <summary>
    ''' Typed by the NumberTypes enum nested in ArticleItem, and set only by the full constructor.
    ''' </summary>
    Public Property NumberType As ArticleItem.NumberTypes
    Public Property Name As String
    Public Property AdditionalName As String
    Public Property Manufacturer As String
    Public Property ShortDescription As String
    Public Property Images As List(Of ProductImage)
    Public Property Downloads As ProductDownloads
    Public Property Attributes As List(Of ProductAttribute)
    Public Property UsageNumbers As List(Of String)
    ''' <summary>
    ''' ReplacedByNumbers and ReplacedNumbers share a type but each constructor gives them separate
    ''' instances, so adding to one never changes the other.
    ''' </summary>
    Public Property ReplacedByNumbers As ReplacedNumbers
    Public Property ReplacedNumbers As ReplacedNumbers
    Public Property Applications As Applications
    Public Property OENumbers As TecDoc.OENumbers
    Public Property HasPartsList As Boolean
    Public Property IsProductionTerminated As Boolean
    Public Property SearchedForOENumber As String
    Public Property InfoText As String
    Public Property EngineCodes As String

#End Region ' Properties

#Region " Constructors "

    ''' <summary>
    ''' Sets no identifiers, so GenericArticleID, ArticleID, ArticleLinkID and BrandID stay 0 until
    ''' assigned.
    ''' </summary>
    Sub New()
        Images = New List(Of ProductImage)
        Downloads = New ProductDownloads()
        Attributes = New List(Of ProductAttribute)
        UsageNumbers = New List(Of String)
        Applications = New Applications()
        OENumbers = New TecDoc.OENumbers()
        ReplacedByNumbers = New ReplacedNumbers()
        ReplacedNumbers = New ReplacedNumbers()
    End Sub

    Sub New(code As String, codePair As String, brandID As Long)
        Me.Code = code
        Me.CodePair = codePair
        Me.BrandID = brandID
        Images = New List(Of ProductImage)
        Downloads = New ProductDownloads()
        Attributes = New List(Of ProductAttribute)
        UsageNumbers = New List(Of String)
        Applications = New Applications()
        OENumbers = New TecDoc.OENumbers()
        ReplacedByNumbers = New ReplacedNumbers()
        ReplacedNumbers = New ReplacedNumbers()
    End Sub

    ''' <summary>
    ''' The genericID argument is stored in GenericArticleID, and the remaining arguments map onto
    ''' the properties of the same name.
    ''' </summary>
    Sub New(articleID As Long, articleLinkID As Long, code As String, codePair As String, brandID As Long, numberType As ArticleItem.NumberTypes,
        genericID As Long)
        Me.ArticleID = articleID
        Me.ArticleLinkID = articleLinkID
        Me.Code = code
        Me.CodePair = codePair
        Me.BrandID = brandID
        Me.NumberType = numberType
        Me.GenericArticleID = genericID
        Images = New List(Of ProductImage)
        Downloads = New ProductDownloads()
        Attributes = New List(Of ProductAttribute)
        UsageNumbers = New List(Of String)
        Applications = New Applications()
        OENumbers = New TecDoc.OENumbers()
        ReplacedByNumbers = New ReplacedNumbers()
        ReplacedNumbers = New ReplacedNumbers()
    End Sub

#End Region ' Constructors
End Class
End Namespace
