' Computes a partner's bonus point balance and records the points spent on purchases in
' SYSTEM_Kontakty_BonusPointsUsing. The balance is everything earned in
' SYSTEM_Kontakty_BonusPoints minus everything listed in the usage table, so adding, changing or
' deleting a usage row directly changes what AvailablePoints reports. A usage row is keyed by four
' item IDs: ERP basket item, e-shop basket item, order item and document item. It is created
' against the basket, then its order item and document item columns are filled in by the two
' Update methods. The read methods look up the spent points by one of these keys.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Core

Namespace BonusSystem


    Public Class BonusPoints
        ''' <summary>
        ''' Each SUM is wrapped in isnull, so a partner with no rows in either table gets 0 rather
        ''' than NULL. For example, 120 points earned and 45 used gives 75. Any exception is logged
        ''' and also reported as 0.
        ''' </summary>
        Public Shared ReadOnly Property AvailablePoints(ByVal IDPartner As Integer) As Double
            Get
                Try
                    Using SQLClient As New SQLClient.SQLCommand()
                        SQLClient.CommandText = "SELECT isnull((SELECT SUM(Points) FROM SYSTEM_Kontakty_BonusPoints with (nolock) where ID_Partner = " & IDPartner.ToString & "),0.0) - " & _
                                                "isnull((SELECT SUM(Points) FROM SYSTEM_Kontakty_BonusPointsUsing with (nolock) where ID_Partner = " & IDPartner.ToString & "),0.0) as Points "
                        Return SQLClient.ScalarDouble
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0.0
                End Try
            End Get
        End Property

        Public Shared Function AddUsedBonusPointsPurchase(ByVal ERPBasektID As Integer, ByVal ESHOPBasketID As Integer, ByVal OrderItemID As Integer, ByVal DocumentItemID As Integer, ByVal Points As Integer, ByVal CustomerID As Integer) As Boolean
            Try
                Using SQLClient As New SQLClient.SQLCommand()
                    ' The existing row must match all four item IDs at once. A row found for the
                    ' same basket item but a different order or document item is not reused, and a
                    ' new row is added instead.
                    SQLClient.CommandText = "SELECT ID FROM SYSTEM_Kontakty_BonusPointsUsing WHERE ID_OrderItem = " & OrderItemID & " AND ID_ERPBasketItem = " & ERPBasektID & " AND ID_EshopBasketItem = " & ESHOPBasketID & " AND ID_DocumentItem = " & DocumentItemID
                    Dim id As Integer = SQLClient.ScalarInt32(-1)
                    Dim oldPoints As Double = 0.0
                    ' The code treats an ID below zero as meaning there is no existing row. In
                    ' that case oldPoints stays 0.
                    If id >= 0 Then
                        SQLClient.CommandText = "SELECT isnull(Points,0.0) FROM SYSTEM_Kontakty_BonusPointsUsing WHERE ID = " & id & " AND ID_Partner = " & CustomerID
                        oldPoints = SQLClient.ScalarDouble(0.0)
                    End If
                    ' When a row is being reused, its old points are added back to the
                    ' balance checked here, since they are about to be overwritten.
                    If AvailablePoints(CustomerID) + oldPoints >= Points Then
                        ' A new row is first created empty through AddRow, and the UPDATE below
                        ' then fills every column. The same UPDATE therefore serves both new and
                        ' reused rows.
                        If id < 0 Then id = Database.Table.AddRow("SYSTEM_Kontakty_BonusPointsUsing")

                        ' Every column is rewritten, including the date, which is reset to the
                        ' server's current time, and the fixed InfoText.
                        SQLClient.CommandText = "UPDATE SYSTEM_Kontakty_BonusPointsUsing" & vbCrLf &
                                            "SET   ID_OrderItem = " & OrderItemID & vbCrLf &
                                            "      ,ID_ERPBasketItem = " & ERPBasektID & vbCrLf &
                                            "      ,ID_EshopBasketItem = " & ESHOPBasketID & vbCrLf &
                                            "      ,ID_DocumentItem = " & DocumentItemID & vbCrLf &
                                            "      ,Date = getdate()" & vbCrLf &
                                            "      ,Points = " & Points & vbCrLf &
                                            "      ,ID_Partner = " & CustomerID & vbCrLf &
                                            "      ,InfoText = 'Prodej zboží za bonusové body'" & vbCrLf &
                                            "WHERE ID = " & id
                        SQLClient.ExecuteNonQuery()
                        ' True means the row was written. False means the balance was too low, or
                        ' an error occurred and was logged.
                        Return True
                    Else
                        Return False
                    End If

                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Public Shared Sub UpdateUsedBonusPointsFromBasket(ByVal ERPBasketID As Integer, ByVal ESHOPBasketID As Integer, ByVal OrderItemID As Integer, ByVal DocumentItemID As Integer, ByVal CustomerID As Integer)
            Try
                Using SQLClient As New SQLClient.SQLCommand()
                    ' The three basket and document IDs in SET are the same values used in WHERE,
                    ' so the only column this update really changes is ID_OrderItem. It links the
                    ' order item to usage rows that were recorded against the basket.
                    SQLClient.CommandText = "UPDATE SYSTEM_Kontakty_BonusPointsUsing" & vbCrLf &
                                        "SET   ID_OrderItem = " & OrderItemID & vbCrLf &
                                        "      ,ID_ERPBasketItem = " & ERPBasketID & vbCrLf &
                                        "      ,ID_EshopBasketItem = " & ESHOPBasketID & vbCrLf &
                                        "      ,ID_DocumentItem = " & DocumentItemID & vbCrLf &
                                        "WHERE ID_ERPBasketItem = " & ERPBasketID & vbCrLf &
                                        "      AND ID_EshopBasketItem = " & ESHOPBasketID & vbCrLf &
                                        "      AND ID_DocumentItem = " & DocumentItemID & vbCrLf &
                                        "      AND ID_Partner = " & CustomerID

                    SQLClient.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                ' Errors are logged and swallowed, so the caller cannot tell whether any row was
                ' updated.
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Shared Sub UpdateUsedBonusPointsFromOrder(ByVal OrderItemID As Integer, ByVal DocumentItemID As Integer, ByVal CustomerID As Integer)
            Try
                Using SQLClient As New SQLClient.SQLCommand()
                    ' This works only on rows whose ID_OrderItem has already been filled, either
                    ' by AddUsedBonusPointsPurchase or by UpdateUsedBonusPointsFromBasket.
                    SQLClient.CommandText = "UPDATE SYSTEM_Kontakty_BonusPointsUsing" & vbCrLf &
                                        "SET   ID_DocumentItem = " & DocumentItemID & vbCrLf &
                                        "WHERE ID_OrderItem = " & OrderItemID & vbCrLf &
                                        "      AND ID_Partner = " & CustomerID
                    SQLClient.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Shared ReadOnly Property PurchaseByBonusPointsBasket(ByVal ERPBasketID As Integer, ByVal EshopBasketID As Integer) As Double
            Get
                Try
                    Using SQLClient As New SQLClient.SQLCommand()
                        ' The lookup matches both basket item IDs. An exception returns 0.0, which
                        ' differs from the -1 passed as the scalar argument.
                        SQLClient.CommandText = "SELECT Points FROM SYSTEM_Kontakty_BonusPointsUsing" & vbCrLf &
                                            "WHERE   ID_EshopBasketItem = " & EshopBasketID & vbCrLf &
                                            "        AND ID_ERPBasketItem = " & ERPBasketID
                        Return SQLClient.ScalarDouble(-1)
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0.0
                End Try
            End Get
        End Property

        Public Shared ReadOnly Property PurchaseByBonusPointsOrder(ByVal OrderItemID As Integer) As Double
            Get
                Try
                    Using SQLClient As New SQLClient.SQLCommand()
                        ' The lookup uses only the order item, with no partner filter.
                        SQLClient.CommandText = "SELECT Points FROM SYSTEM_Kontakty_BonusPointsUsing" & vbCrLf &
                                            "WHERE   ID_OrderItem = " & OrderItemID
                        Return SQLClient.ScalarDouble(-1)
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0.0
                End Try
            End Get
        End Property

        ''' <summary>
        ''' This method has no Try block, so database errors reach the caller. Deleting the rows
        ''' raises the partner's AvailablePoints by the points those rows held.
        ''' </summary>
        Public Shared Sub DeleteBonusPointsUsage(ByVal ERPBasketID As Integer, ByVal EshopBasketID As Integer)
            Using SQLClient As New SQLClient.SQLCommand()
                SQLClient.CommandText = "DELETE SYSTEM_Kontakty_BonusPointsUsing" & vbCrLf &
                                    "WHERE   ID_EshopBasketItem = " & EshopBasketID & vbCrLf &
                                    "        AND ID_ERPBasketItem = " & ERPBasketID
                SQLClient.ExecuteNonQuery()
            End Using
        End Sub
        Public Shared ReadOnly Property PurchaseByBonusPointsDocument(ByVal DocumentItemID As Integer) As Double
            Get
                Try
                    Using SQLClient As New SQLClient.SQLCommand()
                        ' The lookup uses only the document item. An exception is logged and
                        ' returns 0.0.
                        SQLClient.CommandText = "SELECT Points FROM SYSTEM_Kontakty_BonusPointsUsing" & vbCrLf &
                                            "WHERE   ID_DocumentItem = " & DocumentItemID
                        Return SQLClient.ScalarDouble(-1)
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0.0
                End Try
            End Get
        End Property
    End Class
End Namespace
