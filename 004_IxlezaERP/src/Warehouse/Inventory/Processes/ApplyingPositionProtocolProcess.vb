' Applies each item of a position protocol in a background worker and then marks the protocol
' applied. Run stores ProtocolID before starting the worker. Process loads the items, hands each
' one to ApplyPositionProtocolItem in list order and reports progress in three stages.
Imports Ixleza.ERP.Warehouse.Locations

Namespace Warehouse.Inventory.Processes

	''' <summary>
	''' Zápis pozičních rozdílů
	''' </summary>
	Public Class ApplyingPositionProtocolProcess
		Inherits Processing.AsyncWorker

		Public ProtocolID As Integer = -1

		Public Sub New()
			MyBase.New(True, "Aplikování pozičních rozdílů z protokolu", False, Processing.PerformanceImpact.mid)
		End Sub

		Public Sub Run(ByVal ProtocolID As Integer)

			Me.ProtocolID = ProtocolID
			MyBase.RunAsync()

		End Sub

		Protected Overrides Sub Process()

			Try

				ReportProgress(0, "")

				Dim poziční_protokol_polozky As List(Of PositionProtocolItem) = New List(Of PositionProtocolItem)

				ReportProgress(3, 0, "Načtení pozičních rozdílů", 1, 0, "")
				' A ProtocolID of 0 or less does nothing. An exception is logged and leaves the
				' protocol unmarked, and items applied before it are not undone here.
				If Me.ProtocolID > 0 Then
					poziční_protokol_polozky = PositionProtocolItem.LoadPositionProtocolItems(Me.ProtocolID)

					Dim counter As Integer = 0
					ReportProgress(3, 1, "Zápis pozičních rozdílů", poziční_protokol_polozky.Count, 0, "")
					For Each protokol_pozice As PositionProtocolItem In poziční_protokol_polozky
						PositionProtocolItem.ApplyPositionProtocolItem(protokol_pozice)
						counter += 1
						ReportProgress(3, 1, "Zápis pozičních rozdílů", poziční_protokol_polozky.Count, counter, "")
					Next

					ReportProgress(3, 2, "Uzavření protokolu", 1, 0, "")
					Protocol.SetProtocolApplied(Me.ProtocolID)

				End If

			Catch ex As Exception
				Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
			End Try

		End Sub

	End Class

End Namespace
