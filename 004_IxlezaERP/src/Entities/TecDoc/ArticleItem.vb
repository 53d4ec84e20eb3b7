' Defines a data-contract article record that carries identifiers, code, brand, OE number, number
' kind, image-map region and engine codes for serialization. Each constructor fills a different
' subset of fields, and any field it skips keeps its type default: 0, Nothing, or
' NumberTypes.Article, because that member is 0. The copy constructor takes only the identity,
' code, name and brand fields from another item.
Imports System.Runtime.Serialization

Namespace Entities.TecDoc
<DataContract()>
Public Class ArticleItem


    <DataMember()>
    Public Property CrossSettings() As CrossSettings

    <DataMember()>
    Public Property ID As Long

    <DataMember()>
    Public Property GroupID As Integer

    <DataMember()>
    Public Property LinkID As Long

    <DataMember()>
    Public Property StateID As Long

    <DataMember()>
    Public Property GenericID As Long

    <DataMember()>
    Public Property Code As String

    <DataMember()>
    Public Property CodePair As String

    <DataMember()>
    Public Property Name As String

    <DataMember()>
    Public Property BrandName As String

    <DataMember()>
    Public Property BrandID As Long

    <DataMember()>
    Public Property SortNumber As Integer

    <DataMember()>
    Public Property OENumber As String

    <DataMember()>
    Public Property NumberType As NumberTypes

    <DataMember()>
    Public Property ImageMap As ArticleItemImageMap

    <DataMember()>
    Public Property EngineCodes As String


    ''' <summary>
    ''' Copies only ID, GenericID, Code, CodePair, Name, BrandName and BrandID, so LinkID, StateID,
    ''' SortNumber, NumberType, CrossSettings, ImageMap and EngineCodes stay at their defaults;
    ''' passing Nothing throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal item As ArticleItem)
        ID = item.ID
        GenericID = item.GenericID
        Code = item.Code
        CodePair = item.CodePair
        Name = item.Name
        BrandName = item.BrandName
        BrandID = item.BrandID
    End Sub

    Public Sub New(ByVal id As Long)
        Me.ID = id
    End Sub
    Public Sub New(ByVal id As Long, ByVal linkID As Long)
        Me.ID = id
        Me.LinkID = linkID
    End Sub
    Public Sub New(ByVal id As Long, ByVal genericID As Long, ByVal code As String, ByVal codePair As String, ByVal name As String, ByVal brandName As String, ByVal brandID As Long)
        Me.ID = id
        Me.GenericID = genericID
        Me.Code = code
        Me.CodePair = codePair
        Me.Name = name
        Me.BrandName = brandName
        Me.BrandID = brandID
    End Sub
    ''' <summary>
    ''' Same as the seven-argument constructor, but it also sets NumberType.
    ''' </summary>
    Public Sub New(ByVal id As Long, ByVal genericID As Long, ByVal code As String, ByVal codePair As String, ByVal name As String, ByVal brandName As String, ByVal brandID As Long, ByVal numberType As NumberTypes)
        Me.ID = id
        Me.GenericID = genericID
        Me.Code = code
        Me.CodePair = codePair
        Me.Name = name
        Me.BrandName = brandName
        Me.BrandID = brandID
        Me.NumberType = numberType
    End Sub

    ''' <summary>
    ''' This is the only constructor that sets LinkID, StateID and SortNumber together; NumberType
    ''' is left as Article (0).
    ''' </summary>
    Public Sub New(ByVal id As Long, ByVal linkID As Long, ByVal stateID As Long, ByVal genericID As Long, ByVal code As String, ByVal codePair As String, ByVal name As String, ByVal brandName As String, ByVal brandID As Long, ByVal sortNumber As Integer)
        Me.ID = id
        Me.LinkID = linkID
        Me.StateID = stateID
        Me.GenericID = genericID
        Me.Code = code
        Me.CodePair = codePair
        Me.Name = name
        Me.BrandName = brandName
        Me.BrandID = brandID
        Me.SortNumber = sortNumber
    End Sub

    ''' <summary>
    ''' Because _NA is -1 rather than 0, an item whose NumberType was never set reads as Article,
    ''' not _NA.
    ''' </summary>
    Public Enum NumberTypes
        _NA = -1
        Article = 0
        OE = 1
        Trade = 2
        Comparable = 3
        Replacement = 4
        Replaced = 5
        EAN = 6
    End Enum
End Class
End Namespace
