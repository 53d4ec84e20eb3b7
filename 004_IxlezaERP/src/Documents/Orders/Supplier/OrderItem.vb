' Changes the quantity columns of single supplier order items in OBJEDNAVKY_Polozky, and when an
' item's finishing settles its order, also the order's completion flag. Each function sends one
' batch of UPDATE statements, logs any exception and returns False. Otherwise it returns True,
' even when no row has that ID. Cancel and Close fill the cancelled or finished quantity from what
' remains, and FinishItemQuantity adds a partial amount. BackOrders calls Cancel for each stale
' item it finds.
Option Explicit On
Option Strict On

Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Partners.Suppliers
Imports Ixleza.ERP.Documents.Internal


Namespace Documents.Orders.Supplier

    Public Class OrderItem

        Inherits OrderItemBase

        ''' <summary>
        ''' zrusi polozku
        ''' </summary>
        Public Shared Function Cancel(ID As Integer) As Boolean
            Try
                Using sc As New SQLCommand
                    ' The cancelled quantity becomes (Mnozstvi + Mnozstvi_Zakaznici) minus
                    ' QTY_Finished, and the second statement clamps negatives to 0. For example,
                    ' 10 + 2 with 5 finished gives 7, while 15 finished gives -3, which becomes 0.
                    sc.CommandText = "UPDATE		OBJEDNAVKY_Polozky SET QTY_Canceled = (isnull(Mnozstvi,0.0) + isnull(Mnozstvi_Zakaznici,0.0)) - isnull(QTY_Finished,0.0) WHERE ID=" & ID & " " &
                                        "UPDATE		OBJEDNAVKY_Polozky SET QTY_Canceled = CASE WHEN QTY_Canceled < 0 THEN 0.0 ELSE QTY_Canceled END  WHERE ID=" & ID & " " &
                                        "		"
                    sc.ExecuteNonQuery(5)
                End Using
                ' True means only that the batch raised no error, not that a row changed.
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>
        ''' uzavre polozku
        ''' </summary>
        Public Shared Function Close(ID As Integer) As Boolean
            Try
                Using sc As New SQLCommand
                    ' Mirrors Cancel with the roles swapped: QTY_Finished becomes the ordered
                    ' total minus QTY_Canceled, clamped at 0. For example, 10 + 0 with 4 cancelled
                    ' gives 6 finished.
                    sc.CommandText = "UPDATE		OBJEDNAVKY_Polozky SET QTY_Finished = (isnull(Mnozstvi,0.0) + isnull(Mnozstvi_Zakaznici,0.0)) - isnull(QTY_Canceled,0.0) WHERE ID=" & ID & " " &
                                        "UPDATE		OBJEDNAVKY_Polozky SET QTY_Finished = CASE WHEN QTY_Finished < 0 THEN 0.0 ELSE QTY_Finished END  WHERE ID=" & ID & " " &
                                        "		"
                    sc.ExecuteNonQuery(5)
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Funkce provede dokonceni zadaneho mnozstvi polozky
        ''' </summary>
        Public Overloads Shared Function FinishItemQuantity(OrderItemID As Integer, Quantity As Double) As Boolean
            Try
                Using sc As New SQLCommand
                    ' Quantity is added to QTY_Finished, so a negative amount lowers it, and the
                    ' result is clamped at 0. QTY_Closed then reads that updated value and becomes
                    ' 1 once finished reaches Mnozstvi + Mnozstvi_Zakaznici - Mnozstvi_Odecet; for
                    ' example, 10 + 0 - 2 needs 8 finished. Last, the order is marked Je_Vyrizeno
                    ' = 1 when none of its items still has CF_SP_UnpairedQTY > 0. This batch never
                    ' resets the flag to 0, and the statements must stay in this order because
                    ' each reads the previous result.
                    sc.CommandText = vbCrLf & vbTab & "UPDATE" & vbTab & vbTab & "OBJEDNAVKY_Polozky SET QTY_Finished = QTY_Finished + " & Utils.Numeric.ToSQLFormat(Quantity) & " WHERE ID=" & OrderItemID & " " &
                                        vbCrLf & vbTab & "UPDATE" & vbTab & vbTab & "OBJEDNAVKY_Polozky SET QTY_Finished = CASE WHEN QTY_Finished < 0 THEN 0.0 ELSE QTY_Finished END  WHERE ID=" & OrderItemID & " " &
                                        vbCrLf & vbTab & "UPDATE" & vbTab & vbTab & "OBJEDNAVKY_Polozky SET QTY_Closed=CASE WHEN isnull(OBJEDNAVKY_Polozky.QTY_Finished,0.0) >=  isnull(OBJEDNAVKY_Polozky.Mnozstvi,0) + isnull(OBJEDNAVKY_Polozky.Mnozstvi_Zakaznici,0) - isnull(OBJEDNAVKY_Polozky.Mnozstvi_Odecet,0) THEN 1 ELSE 0 END  WHERE ID = " & OrderItemID & " " &
                                        vbCrLf & vbTab &
                                        vbCrLf & vbTab & "DECLARE" & vbTab & vbTab & "@OrderID INT = (SELECT ID_Objednavka FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID = " & OrderItemID & ") " &
                                        vbCrLf & vbTab & "IF Not EXISTS(SELECT ID FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID_Objednavka = @OrderID And CF_SP_UnpairedQTY > 0) " &
                                        vbCrLf & vbTab & "BEGIN " &
                                        vbCrLf & vbTab & vbTab & "UPDATE" & vbTab & vbTab & "OBJEDNAVKY " &
                                        vbCrLf & vbTab & vbTab & "SET" & vbTab & vbTab & vbTab & "Je_Vyrizeno = 1 " &
                                        vbCrLf & vbTab & vbTab & "WHERE" & vbTab & vbTab & "ID = @OrderID " &
                                        vbCrLf & vbTab & "END "

                    ' All statements go in one batch, so an error part-way through leaves the
                    ' earlier updates applied unless the server rolls them back.
                    sc.ExecuteNonQuery(5)
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                Return False
            End Try
        End Function


    End Class

End Namespace
