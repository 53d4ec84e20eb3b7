' Builds a physical-difference protocol for a DynamicInventory. First,
' PhysicalProtocol.CountPhysicalProtocolItems computes the difference lines. Then
' Protocol.CreateProtocol makes a PhysicalCorrections header, and the lines are written as
' concatenated SQL in batches of 20 with a 300-second timeout. ProtocolID is set only after every
' batch has run, and the catch block uses this to tell a partly written protocol from a finished
' one.
Imports Ixleza.ElvaLia.SQLClient

Namespace Warehouse.Inventory.Processes
Public Class GeneratingPhysicalProtocolProcess
    Inherits Processing.AsyncWorker

    Public Inventory As DynamicInventory = Nothing

    Public OrderIDs As New List(Of Integer)
    Public PositionIDs As New List(Of Integer)

    ''' <summary>
    ''' Stays -1 until all lines are written, so a caller sees a positive value only for a complete
    ''' protocol.
    ''' </summary>
    Public ProtocolID As Integer = -1

    Public Sub New()
        MyBase.New(True, "Generování protokolu fyzických rozdílů", False, Processing.PerformanceImpact.mid)
    End Sub

    Public Sub Run(ByVal Inventory As DynamicInventory)
        Me.Inventory = Inventory

        MyBase.RunAsync()
    End Sub

    Protected Overrides Sub Process()
        Using SQL As New SQLCommand
            Dim protoID As Integer
            Try
                Me.ReportProgress(0, "")

                Dim protoLines As New List(Of PhysicalProtocolItem)

                Me.ReportProgress(2, 0, "Počítání fyzických rozdílů", 1, 0, "")
                ' The lines are computed before the header is created; if this throws, protoID is
                ' still zero and the catch deletes nothing.
                protoLines = PhysicalProtocol.CountPhysicalProtocolItems(Me.Inventory).Values.ToList
                Me.ReportProgress(2, 0, "Počítání fyzických rozdílů", 1, 1, "")

                protoID = Protocol.CreateProtocol(ProtocolType.PhysicalCorrections, Me.Inventory.ID, "")

                ' A header ID of zero or less writes nothing and leaves ProtocolID at -1.
                If protoID > 0 Then
                    SQL.CommandText = " "

                    Me.ReportProgress(2, 1, "Zápis fyzických rozdílů", protoLines.Count, 0, "")
                    Dim Count As Integer = 0
                    For Each protoLine As PhysicalProtocolItem In protoLines
                        SQL.CommandText &= Protocol.CreatePhysicalProtocolItemSQLQuery(protoID, protoLine)

                        Count += 1

                        If Count Mod 20 = 0 Then
                            SQL.ExecuteNonQuery(300)

                            ' Set to empty rather than a space, so with exactly 40 lines the check
                            ' after the loop finds nothing left and runs no extra statement.
                            SQL.CommandText = ""

                            Me.ReportProgress(2, 1, "Zápis fyzických rozdílů", protoLines.Count, Count, "")
                        End If


                    Next

                    If SQL.CommandText <> "" Then
                        SQL.ExecuteNonQuery(300)
                    End If

                    Me.ProtocolID = protoID

                    Me.ReportProgress(2, 1, "Zápis fyzických rozdílů", protoLines.Count, Count, "")
                End If
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodInfo.GetCurrentMethod())
                ' A protocol whose lines were not all written is removed again with the lines
                ' written so far, so no partial protocol stays and a new run starts from none.
                If protoID > 0 AndAlso Me.ProtocolID <> protoID Then
                    SQL.CommandText = " DELETE FROM INVENTURA_Dynamic_Protocol_Item WHERE ProtocolID = " & SQL.AddParameter("@ProtocolID", SqlDbType.Int, protoID) & " "
                    SQL.ExecuteNonQuery()
                    ' Runs after the item rows are deleted, so the header is removed last.
                    Protocol.DeletePhysicalProtocol(Me.Inventory.ID, protoID)
                End If
            End Try
        End Using
    End Sub
End Class
End Namespace
