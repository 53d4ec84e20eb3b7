' Reads stock figures for a product group, whose level-2 products carry warehouse cards in
' SKLAD_Karty. PrehledKaret lists each card with its MJ_FIFO quantity, optionally net of
' reservations. MJRezervace and MJRezervaceVsechnySklady sum MJ_Rezervace for one warehouse or for
' all of them. MJZustatek combines a summed MJ_FIFO with the matching reservation sum into a
' ZustatekSkladoveKarty. The class holds no fields, and each query runs on its own SQLCommand.
Imports System.Collections.Generic
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Part

Namespace Catalogs.Products
Public Class WhsCardGroup


#Region "PROPERTIES AND FUNCTIONS"

#Region "PREHLED KAREK PRODUKTU"
    ''' <summary>
    ''' Returns a map of card ID to quantity for cards of the group's level-2 products in IDSklad
    ''' whose MJ_FIFO is above zero; with CountWithReservations the quantity is MJ_FIFO minus
    ''' MJ_Rezervace.
    ''' </summary>
    Public Shared ReadOnly Property PrehledKaret(ByVal IDSkupina As Integer, ByVal IDSklad As Integer, Optional ByVal CountWithReservations As Boolean = True) As SortedList(Of Integer, Double)
        Get
            Dim sl_IDKarty As New SortedList(Of Integer, Double)
            Using _SQLC As New SQLClient.SQLCommand
                Try
                    _SQLC.CommandText =
                    "SELECT		    SKLAD_Karty.ID , 				" &
                    "isnull(SKLAD_Karty.MJ_FIFO,0.00) " & If(CountWithReservations, " - isnull(SKLAD_Karty.MJ_Rezervace,0.00)", "") & " as MJ_FIFO " &
                    " FROM			SKLAD_Karty		with(nolock) 				" &
                    "INNER JOIN 				SKLAD_Produkty	with(nolock) ON SKLAD_Karty.ID_Produkt = SKLAD_Produkty.ID" &
                    " WHERE		    SKLAD_Produkty.ID_Parent=" & IDSkupina & " AND         " &
                    "       SKLAD_Produkty.ID_Level=2 And 				" &
                    "SKLAD_Karty.ID_Sklad=" & IDSklad & " And 				" &
                    "SKLAD_Karty.MJ_FIFO > 0.0 "

                    While _SQLC.Read
                        ' Subtracting reservations can take a positive MJ_FIFO below zero, and
                        ' such cards are kept with 0: 5 on hand and 7 reserved gives 0, not -2.
                        If _SQLC.Reader("MJ_FIFO").ToString.ToDouble >= 0.0 Then
                            sl_IDKarty.Add(_SQLC.Reader("ID").ToString.ToInt32(-1), _SQLC.Reader("MJ_FIFO").ToString.ToDouble)
                        Else
                            sl_IDKarty.Add(_SQLC.Reader("ID").ToString.ToInt32, 0)
                        End If
                    End While
                    Return sl_IDKarty
                Catch ex As Exception
                    ' SortedList.Add throws on a duplicate key; any exception here leaves only the
                    ' cards read so far in the returned list.
                    Call Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return sl_IDKarty
                End Try
            End Using
        End Get
    End Property

#End Region

#Region "REZERVACE VE SKUPINE"
    Public Shared ReadOnly Property MJRezervace(ByVal IDSkupina As Integer) As Double
        Get
            ' Uses the warehouse of the current session.
            Return MJRezervace(IDSkupina, Session.Info.IDSklad)
        End Get
    End Property
    ''' <summary>
    ''' Sums MJ_Rezervace over the group's level-2 products in IDSklad. The LEFT JOIN keeps products
    ''' without a card in that warehouse, and SUM ignores their NULLs. Errors yield 0.
    ''' </summary>
    Public Shared ReadOnly Property MJRezervace(ByVal IDSkupina As Integer, ByVal IDSklad As Integer) As Double
        Get
            Using _SQLC As New SQLClient.SQLCommand
                _SQLC.CommandTimeout = 10
                Try
                    _SQLC.CommandText = "
	SELECT		SUM(isnull(MJ_Rezervace,0)) as MJ_Rezervace 
	FROM		(SELECT ID,ID_Parent FROM SKLAD_Produkty with (nolock) WHERE ID_Parent=" & IDSkupina & "  And ID_Level=2)SKLAD_Produkty 
  LEFT JOIN	(SELECT ID_Produkt,ID_Sklad,MJ_Rezervace FROM SKLAD_Karty with (nolock) WHERE ID_Sklad=" & IDSklad & ") SKLAD_Karty  
               ON SKLAD_Karty.ID_Produkt=SKLAD_Produkty.ID 
 "
                    Return _SQLC.ExecuteScalar(5).ToString.ToDouble
                Catch Ex As Exception
                    Call Errors.Logger.LogEx(Ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0.0
                End Try
            End Using
        End Get
    End Property
    ''' <summary>
    ''' Sums reservations over the group's level-2 products across all warehouses.
    ''' </summary>
    Private Shared Function MJRezervaceVsechnySklady(ByVal IDSkupina As Integer) As Double
        ' Has no error handling of its own, so an exception reaches the caller; in MJZustatek that
        ' is the catch that zeroes all three values.
        Using _SQLC As New SQLClient.SQLCommand
            _SQLC.CommandTimeout = 10
            _SQLC.CommandText = "
	SELECT		SUM(isnull(SKLAD_Karty.MJ_Rezervace,0)) as MJ_Rezervace 
	FROM		SKLAD_Karty with (nolock) 
  INNER JOIN	SKLAD_Produkty with (nolock) ON SKLAD_Karty.ID_Produkt=SKLAD_Produkty.ID 
	WHERE		SKLAD_Produkty.ID_Parent=" & IDSkupina & " And SKLAD_Produkty.ID_Level=2 
 "
            Return _SQLC.ExecuteScalar(5).ToString.ToDouble
        End Using
    End Function

#End Region

#Region "MJ ZUSTATEK SKLADOVE KARTY"
    ''' <summary>
    ''' With VsechnySklady false, stock and reservations are summed for IDSklad only; with true,
    ''' IDSklad is ignored and both sums cover all warehouses.
    ''' </summary>
    Public Shared ReadOnly Property MJZustatek(ByVal IDSkupina As Integer, ByVal IDSklad As Integer, Optional VsechnySklady As Boolean = False) As ZustatekSkladoveKarty
        Get
            Dim Zustatek As New ZustatekSkladoveKarty
            Using _SQLC As New SQLClient.SQLCommand
                Try
                    If Not VsechnySklady Then
                        ' Grouping by parent and warehouse and filtering in HAVING leaves at most
                        ' one row, the total for this group in this warehouse.
                        _SQLC.CommandText = "
SELECT			sum(MJ_FIFO) as MJ_FIFO 
FROM				SKLAD_Karty with (nolock) 
						INNER JOIN 
						SKLAD_Produkty with(nolock) ON SKLAD_Karty.ID_Produkt = SKLAD_Produkty.ID 
GROUP BY		SKLAD_Produkty.ID_Parent,SKLAD_Karty.ID_Sklad 
HAVING			SKLAD_Produkty.ID_Parent=" & IDSkupina & " And 
						SKLAD_Karty.ID_Sklad=" & IDSklad & ""
                    Else
                        _SQLC.CommandText = "
SELECT			sum(MJ_FIFO) as MJ_FIFO 
FROM				SKLAD_Karty with (nolock) 
						INNER JOIN 
						SKLAD_Produkty with(nolock) 
						ON SKLAD_Karty.ID_Produkt = SKLAD_Produkty.ID 
GROUP BY		SKLAD_Produkty.ID_Parent 
HAVING			SKLAD_Produkty.ID_Parent=" & IDSkupina & ""
                    End If
                    Zustatek.MJSkladem = _SQLC.ScalarDouble
                    Zustatek.MJRezervace = If(VsechnySklady, MJRezervaceVsechnySklady(IDSkupina), MJRezervace(IDSkupina, IDSklad))
                    ' Available is stock minus reservations and can go negative: 12 on hand and 5
                    ' reserved give 7, while 3 and 5 give -2.
                    Zustatek.MJDispozice = Zustatek.MJSkladem - Zustatek.MJRezervace
                    Return Zustatek
                Catch ex As Exception
                    Call Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Zustatek.MJSkladem = 0.0
                    Zustatek.MJRezervace = 0.0
                    Zustatek.MJDispozice = 0.0
                    Return Zustatek
                End Try
            End Using
        End Get
    End Property

#End Region

#End Region

End Class
End Namespace
