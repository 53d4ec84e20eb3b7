' Defines serializable temporary price objects: a fixed Mnozstvi and Cena pair, surcharge items
' with their list type, and a price collection keyed by product. Each surcharge item is fixed at
' construction except ExRate and RateDivide. Those two decide how CenaCizi and CenaCiziDph convert
' Value into the foreign amount. The collection stores TemporaryCatalogItemPrice entries by
' product ID and copies its own CurrencyDigits onto each item it accepts, so that value should be
' set before items are added.
Option Explicit On

Imports System.Collections.Generic
Imports Microsoft.Data.SqlClient
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.eKasaClient
Imports Ixleza.ElvaLia.EETClient
Imports Ixleza.ElvaLia.eKasaModelClient
Imports Ixleza.ERP.Helpers
Imports Ixleza.ERP.DataObjects
Imports Ixleza.ERP.Admin
Imports Ixleza.ERP.Catalog
Imports Ixleza.ERP.Catalog.Terms
Imports Ixleza.ERP.Sales
Imports Ixleza.ERP.Metadata
Imports Ixleza.ERP.Finance

Namespace Prices.Product

    ''' <summary>
    ''' Individuální/dočasná cena
    ''' </summary>
    <Serializable()> _
    Public Class TemporaryIndividualPrice

        ''' <summary>
        ''' Both values are set only by the constructor, so an instance never changes after
        ''' creation.
        ''' </summary>
        Private _mnozstvi As Decimal = 0
        Private _cena As Decimal = 0

        Public Sub New(ByVal mnozstvi As Decimal, ByVal cena As Decimal)
            _mnozstvi = mnozstvi
            _cena = cena
        End Sub

        Public ReadOnly Property Mnozstvi As Decimal
            Get
                Return _mnozstvi
            End Get
        End Property

        Public ReadOnly Property Cena As Decimal
            Get
                Return _cena
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Adds nothing to List and exists as a named, serializable collection of surcharge items.
    ''' </summary>
    <Serializable()>
    Public Class TemporaryPriplatkyPolozky
        Inherits List(Of TemporaryPriplatekPolozka)
    End Class

    ''' <summary>
    ''' Připřátkové položky k dokladu
    ''' </summary>
    <Serializable()> _
    Public Class TemporaryPriplatekPolozka
        ''' <summary>
        ''' Every constructor overwrites these defaults, because the short constructor also ends in
        ''' the full one.
        ''' </summary>
        Private iID As Integer = -1
        Private iKod As String = ""
        Private iName As String = ""
        Private iValue As Double = 0
        Private iValueIncTax As Double = 0
        Private iTax As Double = 0
        Private iQty As Double = 1

        Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Kod As String _
                       , ByVal Value As Double, ByVal ValueIncTax As Double, ByVal Tax As Double, ByVal exRate As Double, ByVal Qty As Double)
            iID = ID
            iKod = Kod
            iName = Name
            iValue = Value
            iValueIncTax = ValueIncTax
            iTax = Tax
            iQty = Qty
            Me.ExRate = exRate
        End Sub

        ''' <summary>
        ''' Sets ExRate and Qty to 1, and RateDivide stays False, so CenaCizi then equals Value.
        ''' </summary>
        Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Kod As String _
                       , ByVal Value As Double, ByVal ValueIncTax As Double, ByVal Tax As Double)
            Me.New(ID, Name, Kod, Value, ValueIncTax, Tax, 1, 1)
        End Sub

        Public ReadOnly Property ID() As Integer
            Get
                Return iID
            End Get
        End Property

        Public ReadOnly Property Kod() As String
            Get
                Return iKod
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return iName
            End Get
        End Property

        Public ReadOnly Property Value() As Double
            Get
                Return iValue
            End Get
        End Property

        Public ReadOnly Property ValueIncTax() As Double
            Get
                Return iValueIncTax
            End Get
        End Property

        Public ReadOnly Property Tax() As Double
            Get
                Return iTax
            End Get
        End Property

        Public ReadOnly Property Qty() As Double
            Get
                Return iQty
            End Get
        End Property

        Private _ExRate As Double = 1
        Public Property ExRate() As Double
            Get
                Return _ExRate
            End Get
            Set(ByVal value As Double)
                _ExRate = value
            End Set
        End Property

        ''' <summary>
        ''' Converts Value by ExRate and does not apply Qty. With Value 100 and ExRate 25,
        ''' RateDivide True gives 4 and RateDivide False gives 2500.
        ''' </summary>
        Public ReadOnly Property CenaCizi() As Double
            Get
                Dim Vysledek As New Double
                If RateDivide Then
                    Vysledek = iValue / _ExRate
                Else
                    Vysledek = iValue * _ExRate
                End If
                Return Vysledek
            End Get
        End Property
        ''' <summary>
        ''' Adds Tax as a percentage before converting, and works from Value rather than
        ''' ValueIncTax. For example, Value 100, Tax 21 and ExRate 25 with RateDivide True give 121
        ''' / 25 = 4.84.
        ''' </summary>
        Public ReadOnly Property CenaCiziDph() As Double
            Get
                Dim CenaCizi As New Double
                If RateDivide Then
                    CenaCizi = iValue * (1 + iTax / 100) / _ExRate
                Else
                    CenaCizi = iValue * (1 + iTax / 100) * _ExRate
                End If
                Return CenaCizi
            End Get
        End Property

        ''' <summary>
        ''' Defaults to False, so conversions multiply by ExRate unless a caller switches it.
        ''' </summary>
        Private _RateDivide As Boolean
        Public Property RateDivide As Boolean
            Get
                Return _RateDivide
            End Get
            Set(value As Boolean)
                _RateDivide = value
            End Set
        End Property


    End Class

    ''' <summary>
    ''' Množstevní ceny katalogového produktu (zatím společné pro doklady i objednávky)
    ''' </summary>
    <Serializable()> _
    Public Class TemporaryCatalogItemPriceResult

        ''' <summary>
        ''' Keys are the product ID followed by "_KEY" and are ordered as strings, so "10_KEY" sorts
        ''' before "2_KEY".
        ''' </summary>
        Private iList As SortedList(Of String, TemporaryCatalogItemPrice)
        ''' <summary>
        ''' Zaokrouhlovat na desetinné počty měny
        ''' </summary>
        Public Property CurrencyDigits As Integer = 2

        ''' <summary>
        ''' Smazání kolekce
        ''' </summary>
        Public Sub Clear()
            iList.Clear()
        End Sub

        ''' <summary>
        ''' The list is created only here, so every instance starts empty with the given digit
        ''' count.
        ''' </summary>
        Public Sub New(ByVal CurrencyDigits As Integer)
            iList = New SortedList(Of String, TemporaryCatalogItemPrice)
            Me.CurrencyDigits = CurrencyDigits
        End Sub

        ''' <summary>
        ''' Přidání položky do produktu
        ''' </summary>
        ''' <param name="Item">Cenová položka produktu</param>
        Public Sub Add(ByVal Item As TemporaryCatalogItemPrice)
            ' A second item for a product ID that is already stored is silently ignored, and its
            ' CurrencyDigits is left untouched.
            If Not iList.ContainsKey(Item.IDProdukt & "_KEY") Then
                With Item
                    ' The item takes the collection's current CurrencyDigits, and changing that
                    ' property later does not reach items already added.
                    .CurrencyDigits = CurrencyDigits
                End With
                iList.Add(Item.IDProdukt & "_KEY", Item)
            End If
        End Sub

        ''' <summary>
        ''' The index is a position in string-sorted key order, not insertion order, and an index
        ''' outside 0 to Count - 1 throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As TemporaryCatalogItemPrice
            Get
                Return iList.Values(index)
            End Get
        End Property

        Public ReadOnly Property ItemByIDProdukt(ByVal IDProdukt As Integer) As TemporaryCatalogItemPrice
            Get
                Dim Returner As TemporaryCatalogItemPrice
                If iList.ContainsKey(IDProdukt & "_KEY") Then
                    Returner = iList.Item(IDProdukt & "_KEY")
                Else
                    ' A missing product yields a new placeholder built with -1 instead of Nothing,
                    ' so callers need no null check.
                    Returner = New TemporaryCatalogItemPrice(-1)
                End If
                Return Returner
            End Get
        End Property

        ''' <summary>
        ''' Počet položek
        ''' </summary>
        Public ReadOnly Property Count
            Get
                Return iList.Count
            End Get
        End Property

    End Class
End Namespace
