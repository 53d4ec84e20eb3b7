Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient

Namespace Logistics.RoutePlanner
    Public Module Transports
        ''' <summary>
        ''' The transport services assigned to a device, read from DOPRAVA_Zarizeni_Trasy; an error
        ''' gives an empty list.
        ''' </summary>
        Public Function GetTransportIDsForDevice(ByVal DeviceID As Integer) As List(Of Integer)
            Using SQL As New SQLCommand()
                Try
                    SQL.CommandText = "SELECT IDTrasa FROM DOPRAVA_Zarizeni_Trasy with (nolock) WHERE IDZarizeni = " & SQL.AddParameter("@IDZarizeni", SqlDbType.Int, DeviceID)
                    Return SQL.ExecuteList("IDTrasa")
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return New List(Of Integer)
                End Try
            End Using
        End Function
    End Module
End Namespace
