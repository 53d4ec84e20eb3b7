' Creates inventory check orders for a list of positions and blocks those positions. For each
' position, PositionOrder.GetCreateSQLCommand returns an order ID and its SQL text. These texts
' are joined into one command and run after every 20 positions processed, with a 300-second
' timeout. Positions whose commands were just run are then flagged with Position.AreBlocked. Run
' sets InventoryID and PositionIDs and then starts the base worker.
Imports Ixleza.ElvaLia.SQLClient

Namespace Warehouse.Inventory.Processes
Public Class CreatingPositionOrdersProcess
    Inherits Processing.AsyncWorker

    Public InventoryID As Integer = -1
    Public PositionIDs As New List(Of Integer)
    ''' <summary>
    ''' Process adds each returned order ID here and never clears the list, so it keeps the IDs from
    ''' every run of this instance.
    ''' </summary>
    Public OrderIDs As New List(Of Integer)

    Public Sub New()
        MyBase.New(True, "Vytváření inventurních příkazů ke kontrole", False, Processing.PerformanceImpact.mid)
    End Sub

    Public Sub Run(ByVal InventoryID As Integer, ByVal PositionIDs As List(Of Integer))
        Me.InventoryID = InventoryID
        Me.PositionIDs = PositionIDs

        MyBase.RunAsync()
    End Sub

    Protected Overrides Sub Process()
        Using SQL As New SQLCommand
            Try
                Me.ReportProgress(1, 0, Session.Info.Language.GetValue(StringLibrary.ID.GENERATEPOSITIONORDERSPROCESSPROCESSING__INIT, -1), 1, 0, "")

                If Me.InventoryID > 0 Then
                    SQL.CommandText = " "
                    Dim Count As Integer = 0
                    Dim posIDS As New List(Of Integer)

                    Me.ReportProgress(1, 0, Session.Info.Language.GetValue(StringLibrary.ID.GENERATEPOSITIONORDERSPROCESSPROCESSING_, -1), Me.PositionIDs.Count, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__ITEM_0_OUT_OF_1, Count, Me.PositionIDs.Count))

                    ' Count includes positions that produced no order, so a batch can hold fewer
                    ' than 20 commands. For example, with 45 positions the command is run after
                    ' positions 20 and 40 and again after the loop.
                    For Each PositionID As Integer In Me.PositionIDs
                        Dim ValuePair As KeyValuePair(Of Integer, String) = PositionOrder.GetCreateSQLCommand(Me.InventoryID, PositionID, Session.Info.User.ID)

                        ' Only a positive key adds SQL, records the order ID and queues the
                        ' position for blocking.
                        If ValuePair.Key > 0 Then
                            SQL.CommandText &= " " & ValuePair.Value
                            Me.OrderIDs.Add(ValuePair.Key)
                            posIDS.Add(PositionID)
                        End If

                        Count += 1

                        If Count Mod 20 = 0 Then
                            SQL.ExecuteNonQuery(300)
                            ' Blocking runs only after the batch's SQL has executed, and only for
                            ' the positions whose orders were in that batch.
                            Locations.Position.AreBlocked(posIDS) = True
                            SQL.CommandText = " "
                            posIDS.Clear()

                            Me.ReportProgress(1, 0, Session.Info.Language.GetValue(StringLibrary.ID.GENERATEPOSITIONORDERSPROCESSPROCESSING_, -1), Me.PositionIDs.Count, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__ITEM_0_OUT_OF_1, Count, Me.PositionIDs.Count))
                        End If
                    Next

                    ' Runs the commands gathered since the last flush and blocks their positions.
                    If SQL.CommandText <> "" Then
                        SQL.ExecuteNonQuery(300)
                        Locations.Position.AreBlocked(posIDS) = True
                    End If

                    Me.ReportProgress(1, 0, Session.Info.Language.GetValue(StringLibrary.ID.GENERATEPOSITIONORDERSPROCESSPROCESSING_, -1), Me.PositionIDs.Count, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__ITEM_0_OUT_OF_1, Count, Me.PositionIDs.Count))
                End If
            Catch ex As Exception
                ' Logs and stops. Batches already executed and positions already blocked stay as
                ' they are.
                Errors.Logger.LogEx(ex, Reflection.MethodInfo.GetCurrentMethod())
            End Try
        End Using
    End Sub

End Class
End Namespace
