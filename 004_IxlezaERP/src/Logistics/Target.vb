' Reads and writes the customer confirmation state of a route plan target in
' DOPRAVA_RoutePlan_Target, by target ID. The getter returns Unconfirmed for a null column and on
' any failure. The setter logs errors and does not rethrow them.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors

Namespace Logistics
Public Class Target
  ''' <summary>
  ''' Nastavení schválení zákazníka
  ''' </summary>
  Public Shared Property Status(ByVal TargetID As Integer) As NSCore.Logistics.CustomerConfirmationStates
    Get
      Using Sql As New SQLCommand
        Try
          ' ISNULL returns Unconfirmed for a null Confirmed. If no row has this ID, ExecuteScalar
          ' returns Nothing, ToString throws, and the catch also gives Unconfirmed.
          Sql.CommandText = " 
	SELECT	ISNULL(Confirmed, " & NSCore.Logistics.CustomerConfirmationStates.Unconfirmed & ") AS Confirmed 
	FROM	DOPRAVA_RoutePlan_Target WITH (NOLOCK) 
	WHERE	ID = " & TargetID

          Return CType(Sql.ExecuteScalar.ToString.ToInt32(NSCore.Logistics.CustomerConfirmationStates.Unconfirmed), NSCore.Logistics.CustomerConfirmationStates)
        Catch ex As Exception
          Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
          Return NSCore.Logistics.CustomerConfirmationStates.Unconfirmed
        End Try
      End Using
    End Get

    Set(ByVal value As NSCore.Logistics.CustomerConfirmationStates)
      Using Sql As New SQLCommand
        Try
          Sql.CommandText = " 
	UPDATE	DOPRAVA_RoutePlan_Target 
	SET		Confirmed = " & value & " 
	WHERE	ID = " & TargetID
          ' An unknown TargetID updates no rows without error, and failures are only logged, so
          ' the caller cannot tell whether the write took effect.
          Sql.ExecuteNonQuery()
        Catch ex As Exception
          Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
      End Using
    End Set
  End Property
End Class
End Namespace
