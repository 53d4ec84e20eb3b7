' Applies a batch of MinMaxChange items in the background. Run stores the list and starts the
' AsyncWorker. Its Process override calls Sectors.SetMinMax for each change in list order and
' reports progress after each one.
Imports System.Collections.Generic
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Config.[Global].Products
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Processing

Namespace Warehouse.Locations.Processes

	Public Class PresetChangesProcess

		Inherits Processing.AsyncWorker

		Private Changes As List(Of MinMaxChange)

		Public Sub New()
			MyBase.New(True, "Aplikování změn min/max na pozicích", False, PerformanceImpact.mid)
		End Sub

		Public Sub Run(Changes As List(Of MinMaxChange))
			Me.Changes = Changes
			RunAsync()
		End Sub

		Protected Overrides Sub Process()
			Try
				ReportProgress(1, 0, "Aplikování změn min/max na pozicích", Changes.Count, 0, "")
				Dim iterator As Integer = 0
				For Each Change In Changes
					iterator += 1
					Sectors.SetMinMax(Change.WarehouseID, Change.SectorName, Change.CatalogItemID, Change.Minimum, Change.Maximum)
					ReportProgress(1, 0, "Aplikování změn min/max na pozicích", Changes.Count, iterator, "Min/max " & iterator & " z " & Changes.Count)
				Next
				ReportProgress(1, 1, "Hotovo", 0, 0, "")
			Catch ex As Exception
				' An exception ends the loop, leaving earlier changes applied and later ones
				' skipped. The final Hotovo report is not sent, and a null list also ends up here.
				Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
			End Try
		End Sub

	End Class

End Namespace
