' Splits a requested stock quantity of a product across warehouse cards in one warehouse,
' producing AutoSplitterItem rows that say which card supplies how much. The constructor stores
' its arguments and immediately runs SplitItems, so SplittedItems is filled once construction
' returns. The product's own card is drawn on first, then sibling products under the same parent
' in the same warehouse. Any shortfall is either added as an unavailable row or dropped, depending
' on NotAvailableBehaviaor.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient


Namespace Catalogs.Products
Public Class AutoSplitter

    ''' <summary>
    ''' IDProdukt is kept only when CatalogItemBase.IsSubProduct accepts it; otherwise it becomes
    ''' -1, which makes SplitItems skip the own-card step. IDSkupina is still derived from the
    ''' original argument, so the sibling lookup runs either way.
    ''' </summary>
    Public Sub New(ByVal IDProdukt As Integer, ByVal IDSklad As Integer, ByVal Pozadavek As Double, ByVal NAB As NotAvailableBehaviaor, ByVal IgnoreReservation As Boolean)

        If CatalogItemBase.IsSubProduct(IDProdukt) = False Then Me.IDProdukt = -1 Else Me.IDProdukt = IDProdukt
        Me.IDSkupina = CatalogItemProduct.IDCatalogItem(IDProdukt)
        Me.IDSklad = IDSklad
        Me.NAB = NAB
        Me.Qty = Pozadavek
        Me.IgnoreReservation = IgnoreReservation
        ' Nothing runs the split again after construction, so changing the properties later does
        ' not alter SplittedItems.
        Me.SplitItems()
    End Sub

    ''' <summary>
    ''' Worked example: Qty 10, the own card has 4 available, and the siblings return 3 then 5. The
    ''' own card gives a row of 4 (6 left), the first sibling a row of 3 (3 left), and the second a
    ''' row of 3 that covers the rest (0 left). Had the siblings held only 2 in total, 4 would
    ''' remain, and with IncludeNotAvailableQty a final row of 4 with Available = False would be
    ''' added.
    ''' </summary>
    Private Sub SplitItems()
        Dim DispozitivniMnozstvi As Double = 0
        Dim PotrebneMnozstvi As Double = Qty

        If IDProdukt > 0 Then
            If IgnoreReservation = True Then DispozitivniMnozstvi = WhsCard.MJZustatek(IDProdukt, IDSklad).MJSkladem Else DispozitivniMnozstvi = WhsCard.MJZustatek(IDProdukt, IDSklad).MJDispozice

            ' If the own card covers the request it takes all of it, and a partial positive
            ' balance takes what it has. A balance of zero or below adds nothing and leaves the
            ' full quantity for the siblings.
            If DispozitivniMnozstvi >= PotrebneMnozstvi Then
                ' metodika 1 - soupis jeden radek

                Dim Item As New AutoSplitterItem
                Item.IDProdukt = IDProdukt
                Item.IDSkladKarta = WhsCard.GetID(IDProdukt, IDSklad, True)
                Item.QtySplitted = PotrebneMnozstvi
                Item.Available = True
                PotrebneMnozstvi = 0

                SplittedItems.Add(Item)

            ElseIf DispozitivniMnozstvi < PotrebneMnozstvi And DispozitivniMnozstvi > 0 Then
                Dim Item As New AutoSplitterItem
                Item.IDProdukt = IDProdukt
                Item.IDSkladKarta = WhsCard.GetID(IDProdukt, IDSklad, True)
                Item.QtySplitted = DispozitivniMnozstvi
                Item.Available = True
                PotrebneMnozstvi = PotrebneMnozstvi - DispozitivniMnozstvi

                SplittedItems.Add(Item)
            End If
        End If

        ' Reached only while some quantity is still uncovered, including when the product was not
        ' a sub-product and the own-card step was skipped.
        If PotrebneMnozstvi > 0 Then
            Using SQL As New SQLCommand
                Try
                    ' Selects every card in the same warehouse whose product sits at level 2 under
                    ' IDSkupina, excluding the requested product itself. Unless IgnoreReservation
                    ' is set, the reserved quantity is subtracted from MJ_FIFO so Skladem is the
                    ' free amount, with nulls counted as zero.
                    SQL.CommandText = "
	SELECT		SKLAD_Karty.ID, 
				SKLAD_Karty.ID_Produkt, 
				isnull(SKLAD_Karty.MJ_FIFO,0.00) " & If(IgnoreReservation = False, "  - isnull(SKLAD_Karty.MJ_Rezervace,0.00) ", " ") & " as Skladem 
	FROM		SKLAD_Karty			with (nolock)  
	LEFT JOIN	SKLAD_Produkty		with (nolock)	ON	SKLAD_Produkty.ID = SKLAD_Karty.ID_Produkt 
	WHERE		SKLAD_Karty.ID_Sklad = " & IDSklad & " 
			AND SKLAD_Produkty.ID_Parent = " & IDSkupina & " 
			AND SKLAD_Produkty.ID_Level = 2 
			AND SKLAD_Karty.ID_Produkt != " & IDProdukt

                    ' Rows are used in the order the query returns them. Once the need reaches
                    ' zero, the remaining rows are still read but ignored.
                    Do While SQL.Read
                        If PotrebneMnozstvi > 0 Then

                            DispozitivniMnozstvi = SQL.Reader("Skladem").ToString.ToDouble

                            ' Rows whose Skladem is zero or negative match neither branch and add
                            ' nothing.
                            If DispozitivniMnozstvi >= PotrebneMnozstvi Then
                                ' metodika 1 - soupis jeden radek

                                Dim Item As New AutoSplitterItem
                                Item.IDProdukt = SQL.Reader("ID_Produkt").ToString.ToInt32(-1)
                                Item.IDSkladKarta = SQL.Reader("ID").ToString.ToInt32(-1)
                                Item.QtySplitted = PotrebneMnozstvi

                                Item.Available = True
                                PotrebneMnozstvi = 0
                                If NAB = NotAvailableBehaviaor.IncludeNotAvailableQty Or DispozitivniMnozstvi > 0 Then SplittedItems.Add(Item)

                            ElseIf DispozitivniMnozstvi < PotrebneMnozstvi And DispozitivniMnozstvi > 0 Then
                                ' metodika 2 - soupis ve vice radcich
                                Dim Item As New AutoSplitterItem
                                Item.IDProdukt = SQL.Reader("ID_Produkt").ToString.ToInt32(-1)
                                Item.IDSkladKarta = SQL.Reader("ID").ToString.ToInt32(-1)
                                Item.QtySplitted = DispozitivniMnozstvi
                                Item.Available = True
                                PotrebneMnozstvi = PotrebneMnozstvi - DispozitivniMnozstvi

                                If NAB = NotAvailableBehaviaor.IncludeNotAvailableQty Or DispozitivniMnozstvi > 0 Then SplittedItems.Add(Item)
                            End If
                        End If
                    Loop

                    ' Whatever the siblings could not cover is handled here. With
                    ' IncludeNotAvailableQty it becomes one row against the requested product's
                    ' own card, marked Available = False. With ExcludeNotAvailableQty the rows
                    ' simply sum to less than Qty.
                    If PotrebneMnozstvi > 0 Then

                        Select Case NAB
                            Case NotAvailableBehaviaor.IncludeNotAvailableQty
                                Dim Item As New AutoSplitterItem
                                Item.IDProdukt = IDProdukt
                                Item.IDSkladKarta = WhsCard.GetID(IDProdukt, IDSklad, True)
                                Item.QtySplitted = PotrebneMnozstvi
                                Item.Available = False
                                PotrebneMnozstvi = 0
                                SplittedItems.Add(Item)

                            Case NotAvailableBehaviaor.ExcludeNotAvailableQty
                                ' nad not available nic nepridavam algoritmus konci
                        End Select
                    End If
                Catch ex As Exception
                    ' The error is logged and rethrown, so no partial split reaches the caller.
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Throw
                End Try
            End Using
        End If
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Starts empty and is appended to by SplitItems; the setter lets a caller replace the whole
    ''' list.
    ''' </summary>
    Private _SplittedItems As List(Of AutoSplitterItem) = New List(Of AutoSplitterItem)
    Public Property SplittedItems() As List(Of AutoSplitterItem)
        Get
            Return Me._SplittedItems
        End Get
        Set(ByVal value As List(Of AutoSplitterItem))
            Me._SplittedItems = value
        End Set
    End Property

    ''' <summary>
    ''' Set from CatalogItemProduct.IDCatalogItem in the constructor and used as the ID_Parent
    ''' filter of the sibling query.
    ''' </summary>
    Private _IDSkupina As Integer = -1
    Public Property IDSkupina() As Integer
        Get
            Return Me._IDSkupina
        End Get
        Set(ByVal value As Integer)
            Me._IDSkupina = value
        End Set
    End Property

    Private _IDSklad As Integer = -1
    Public Property IDSklad() As Integer
        Get
            Return Me._IDSklad
        End Get
        Set(ByVal value As Integer)
            Me._IDSklad = value
        End Set
    End Property

    Private _IDProdukt As Integer = -1
    Public Property IDProdukt() As Integer
        Get
            Return Me._IDProdukt
        End Get
        Set(ByVal value As Integer)
            Me._IDProdukt = value
        End Set
    End Property

    Private _Qty As Double = 0.0
    Public Property Qty() As Double
        Get
            Return Me._Qty
        End Get
        Set(ByVal value As Double)
            Me._Qty = value
        End Set
    End Property

    Private _NAB As NotAvailableBehaviaor = NotAvailableBehaviaor.IncludeNotAvailableQty
    Public Property NAB() As NotAvailableBehaviaor
        Get
            Return Me._NAB
        End Get
        Set(ByVal value As NotAvailableBehaviaor)
            Me._NAB = value
        End Set
    End Property

    Private _IgnoreReservation As Boolean = False
    Public Property IgnoreReservation() As Boolean
        Get
            Return Me._IgnoreReservation
        End Get
        Set(ByVal value As Boolean)
            Me._IgnoreReservation = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Decides only what happens to quantity left over after all cards are used.
    ''' IncludeNotAvailableQty, the default, adds it as an unavailable row; ExcludeNotAvailableQty
    ''' drops it.
    ''' </summary>
    Public Enum NotAvailableBehaviaor As Integer
        IncludeNotAvailableQty = 0
        ExcludeNotAvailableQty = 1
    End Enum

End Class


''' <summary>
''' One result row of the split: the product and warehouse card supplying QtySplitted. Available is
''' False only for the leftover row that AutoSplitter adds under IncludeNotAvailableQty.
''' </summary>
Public Class AutoSplitterItem

    Public Sub New()

    End Sub

    Private _IDProdukt As Integer = -1
    Public Property IDProdukt() As Integer
        Get
            Return Me._IDProdukt
        End Get
        Set(ByVal value As Integer)
            Me._IDProdukt = value
        End Set
    End Property

    Private _IDSkladKarta As Integer = -1
    Public Property IDSkladKarta() As Integer
        Get
            Return Me._IDSkladKarta
        End Get
        Set(ByVal value As Integer)
            Me._IDSkladKarta = value
        End Set
    End Property

    Private _QtySplitted As Double = 0.0
    Public Property QtySplitted() As Double
        Get
            Return Me._QtySplitted
        End Get
        Set(ByVal value As Double)
            Me._QtySplitted = value
        End Set
    End Property

    Private _Available As Boolean = True
    Public Property Available() As Boolean
        Get
            Return Me._Available
        End Get
        Set(ByVal value As Boolean)
            Me._Available = value
        End Set
    End Property

End Class

End Namespace
