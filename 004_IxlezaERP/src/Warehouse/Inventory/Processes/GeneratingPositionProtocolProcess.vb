' Builds a position-difference protocol for an inventory in one warehouse. First,
' PositionProtocolItem.CountPositionProtocolItems computes the difference lines. Then a
' PositionCorrections header is created, and the lines are written as concatenated SQL in batches
' of 20 with a 300-second timeout. ProtocolID is published only after every batch has run, which
' is what the catch block checks before it deletes a partial protocol.
Imports Ixleza.ElvaLia.SQLClient

Namespace Warehouse.Inventory.Processes
Public Class GeneratingPositionProtocolProcess
    Inherits Processing.AsyncWorker

    Public InventoryID As Integer = -1

    Public OrderIDs As New List(Of Integer)

    Public WarehouseID As Integer = -1

    ''' <summary>
    ''' Remains -1 until every line is written; callers read it to get the finished protocol.
    ''' </summary>
    Public ProtocolID As Integer = -1

    Public Sub New()
        MyBase.New(True, "Generování protokolu pozičních rozdílů", False, Processing.PerformanceImpact.mid)
    End Sub

    Public Sub Run(ByVal InventoryID As Integer, ByVal WarehouseID As Integer)
        Me.InventoryID = InventoryID
        Me.WarehouseID = WarehouseID

        MyBase.RunAsync()
    End Sub

    Protected Overrides Sub Process()
        Using SQL As New SQLCommand
            Dim protoID As Integer
            Try
                Me.ReportProgress(0, "")

                Dim protoLines As New List(Of PositionProtocolItem)

                Me.ReportProgress(2, 0, "Počítání pozičních rozdílů", 1, 0, "")
                ' Both InventoryID and WarehouseID select the lines. A failure here happens before
                ' a header exists, so nothing is deleted.
                protoLines = PositionProtocolItem.CountPositionProtocolItems(Me.InventoryID, Me.WarehouseID).Values.ToList
                Me.ReportProgress(2, 0, "Počítání pozičních rozdílů", 1, 1, "")

                protoID = Protocol.CreateProtocol(ProtocolType.PositionCorrections, Me.InventoryID, "")

                ' When CreateProtocol returns zero or less, no lines are written and ProtocolID
                ' keeps -1.
                If protoID > 0 Then
                    SQL.CommandText = " "

                    Me.ReportProgress(2, 1, "Zápis pozičních rozdílů", protoLines.Count, 0, "")
                    Dim Count As Integer = 0
                    For Each protoLine As PositionProtocolItem In protoLines
                        SQL.CommandText &= Protocol.CreatePositionProtocolItemSQLQuery(protoID, protoLine)

                        Count += 1

                        ' For example, 25 lines give one execution of 20 here and one of 5 after
                        ' the loop.
                        If Count Mod 20 = 0 Then
                            SQL.ExecuteNonQuery(300)

                            ' Cleared to empty, so the check after the loop skips the extra
                            ' execution when the line count is a multiple of 20.
                            SQL.CommandText = ""

                            Me.ReportProgress(2, 1, "Zápis pozičních rozdílů", protoLines.Count, Count, "")
                        End If


                    Next

                    If SQL.CommandText <> "" Then
                        SQL.ExecuteNonQuery(300)
                    End If

                    ' Set only after the final batch has run, so an exception in any batch leaves
                    ' it different from protoID.
                    Me.ProtocolID = protoID

                    Me.ReportProgress(2, 1, "Zápis pozičních rozdílů", protoLines.Count, Count, "")
                End If
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodInfo.GetCurrentMethod())
                ' A protocol whose lines were not all written is removed again with the lines
                ' written so far, so no partial protocol stays and a new run starts from none.
                If protoID > 0 AndAlso Me.ProtocolID <> protoID Then
                    SQL.CommandText = " DELETE FROM INVENTURA_Dynamic_Protocol_Item WHERE ProtocolID = " & SQL.AddParameter("@ProtocolID", SqlDbType.Int, protoID) & " "
                    SQL.ExecuteNonQuery()
                    ' Removes the header after its item rows have been deleted.
                    Protocol.DeletePositionProtocol(Me.InventoryID, protoID)
                End If
            End Try
        End Using
    End Sub

End Class
End Namespace
