' Reads and updates warehouse positions in SKLAD_CIS_Pozice. TablePositionsWithPattern produces a
' SQL derived table that adds a type sort rank, a padded coordinate sort key and a display name
' built from the configured position pattern. GetPositionInfo and GetListOfPositions join this
' table to turn rows into PositionInfo objects. AreBlocked sets the blocked flag for many
' positions through batched UPDATE statements.
Imports System
Imports System.Data.SqlClient
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Controls
Imports System.Collections.Generic
Imports Ixleza.ElvaLia.TypeExtensions
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Warehouse.Repositories
Imports SQLCommand = Ixleza.ElvaLia.SQLClient.SQLCommand

Namespace Warehouse.Locations

    Public Class Position

        Public Shared Function TablePositionsWithPattern() As String
            Try
                ' The pattern is embedded as a SQL string literal with single quotes doubled. Each
                ' token is replaced by its coordinate column, with NULL becoming empty. For
                ' example, pattern '[S]-[RE]' with Sektor 'A' and Regal '12' gives 'A-12'.
                Dim PositionPattern As String = Config.Configuration(Of Config.[Global].Products.General).O.PositionPattern
                ' Expedition maps to sort ranks: 2 gives 1, 1 gives 2, NULL or 0 gives 3, 3 gives
                ' 4, and any other value gives 0. For the coordinate key, each of the eight parts
                ' is right-padded with zeros and cut to 8 characters, so Sektor 'A' becomes
                ' 'A0000000'.
                Return "
	SELECT	ID, 
			IsBlocked, 
			CASE isnull(Expedition, " & 0 & ") 
				WHEN " & 2 & "	THEN 1 
				WHEN " & 1 & "		THEN 2 
				WHEN " & 0 & "		THEN 3 
				WHEN " & 3 & "		THEN 4 
				ELSE 0 
			END	PositionTypeOrderable, 
			left(Sektor+'00000000', 8) + left(Patro+'00000000', 8) + left(Ulice+'00000000', 8) + left(Rada+'00000000', 8) + left(Regal+'00000000', 8) + left(Police+'00000000', 8) + left(Oddil+'00000000', 8) + left(OddilPolice+'00000000', 8) PositionOrderable, 
			REPLACE( REPLACE( REPLACE( REPLACE( REPLACE( REPLACE( REPLACE( REPLACE( '" & If(PositionPattern, "").Replace("'", "''") & "', '[S]', isnull(Sektor, '')) 
, '[PA]', isnull(Patro, '')) 
, '[U]', isnull(Ulice, '')) 
, '[RA]', isnull(Rada, '')) 
, '[RE]', isnull(Regal, '')) 
, '[PO]', isnull(Police, '')) 
, '[O]', isnull(Oddil, '')) 
, '[OP]', isnull(OddilPolice, '')) as Position 
FROM   SKLAD_CIS_Pozice with (nolock) "
            Catch ex As Exception
                Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                ' The fallback keeps the same column names so joining queries still run, with
                ' every row given rank 1 and empty names.
                Return " SELECT ID, IsBlocked, 1 PositionTypeOrderable, '' PositionOrderable, '' Position FROM SKLAD_CIS_Pozice WITH (NOLOCK) "
            End Try
        End Function

        ''' <summary>
        ''' This write-only property takes the ID list as a parameter. Assigning True or False sets
        ''' IsBlocked to 1 or 0 for those IDs, and a null or empty list does nothing.
        ''' </summary>
        Public Shared WriteOnly Property AreBlocked(PositionIDs As List(Of Integer)) As Boolean
            Set(value As Boolean)
                Using DBCommand As New SQLCommand
                    Try
                        If PositionIDs Is Nothing OrElse PositionIDs.Count <= 0 Then Return
                        Dim IDs As String = ""
                        Dim IteratorCount = 0
                        For Each PositionID In PositionIDs
                            IDs &= If(IDs.Length <> 0, "," & PositionID, PositionID & "")
                            IteratorCount += 1
                            ' IDs are sent in IN lists of at most 100. For 250 IDs, two UPDATEs
                            ' run inside the loop and the remaining 50 run after it.
                            If IteratorCount Mod 100 = 0 Then
                                DBCommand.CommandText = "
	UPDATE		SKLAD_CIS_Pozice 
	SET			IsBlocked = " & If(value, 1, 0) & " 
	WHERE		ID IN (" & IDs & ") "
                                DBCommand.ExecuteNonQuery()
                                IDs = ""
                                IteratorCount = 0
                            End If
                        Next
                        If IteratorCount > 0 Then
                            DBCommand.CommandText = "
	UPDATE		SKLAD_CIS_Pozice 
	SET			IsBlocked = " & If(value, 1, 0) & " 
	WHERE		ID IN (" & IDs & ") "
                            DBCommand.ExecuteNonQuery()
                        End If
                    Catch ex As Exception
                        ' An error stops further batches, but batches already executed remain
                        ' applied.
                        Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    End Try
                End Using
            End Set
        End Property

        Public Shared Function GetPositionInfo(PositionID As Integer) As PositionInfo
            Try
                ' This default is returned when the ID is unknown or deleted: ID -1, Regular type
                ' and an empty name.
                Dim Output As PositionInfo = New PositionInfo(-1, PositionType.Regular, "")
                Using DBCommand As New SQLCommand
                    Dim PositionsWithPattern As String = TablePositionsWithPattern()
                    DBCommand.CommandText = " 
	SELECT		SKLAD_CIS_Pozice.ID, 
				SKLAD_CIS_Pozice.Expedition, 
				Positions.Position 
	FROM		SKLAD_CIS_Pozice					with (nolock) 
	LEFT JOIN	(" & PositionsWithPattern & ") Positions ON Positions.ID = SKLAD_CIS_Pozice.ID 
	WHERE		SKLAD_CIS_Pozice.Deleted = 0 AND SKLAD_CIS_Pozice.ID=" & PositionID
                    If DBCommand.Read Then
                        ' Expedition is converted to an integer and passed as the PositionType. A
                        ' NULL Position from the LEFT JOIN reads as an empty name.
                        Output = New PositionInfo(DBCommand.Reader("ID").ToString.ToInt32(-1),
                            DBCommand.Reader("Expedition").ToString.ToInt32, DBCommand.Reader("Position").ToString.Trim)
                    End If
                End Using
                Return Output
            Catch ex As Exception
                Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Return New PositionInfo(-1, PositionType.Regular, "")
            End Try
        End Function

        Public Shared Function GetListOfPositions(WarehouseID As Integer, FilterPositionType As Boolean, PositionType As PositionType) As List(Of PositionInfo)
            Using DBCommand As New SQLCommand
                Try
                    Dim Output As New List(Of PositionInfo)
                    Dim PositionsWithPattern As String = TablePositionsWithPattern()
                    ' The Expedition filter is appended only when FilterPositionType is True. Rows
                    ' are ordered by the Expedition sort rank, then by display name rather than by
                    ' PositionOrderable.
                    DBCommand.CommandText = " 
	SELECT		SKLAD_CIS_Pozice.ID, 
				SKLAD_CIS_Pozice.Expedition, 
				Positions.Position 
	FROM		SKLAD_CIS_Pozice					with (nolock) 
	LEFT JOIN	(" & PositionsWithPattern & ") Positions ON Positions.ID = SKLAD_CIS_Pozice.ID 
	WHERE		SKLAD_CIS_Pozice.ID_Sklad = " & WarehouseID & " 
			" & If(FilterPositionType, "AND SKLAD_CIS_Pozice.Expedition = " & PositionType, "") &
        " 
          AND SKLAD_CIS_Pozice.Deleted = 0 
	ORDER BY	Positions.PositionTypeOrderable, Positions.Position "
                    Do While DBCommand.Read
                        Output.Add(New PositionInfo(DBCommand.Reader("ID").ToString.ToInt32(-1),
                            DBCommand.Reader("Expedition").ToString.ToInt32, DBCommand.Reader("Position").ToString.Trim))
                    Loop
                    Return Output
                Catch ex As Exception
                    ' Unlike GetPositionInfo, errors reach the caller instead of being logged
                    ' here.
                    Throw ex
                End Try
            End Using
        End Function

    End Class

End Namespace
