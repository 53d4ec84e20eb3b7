' Maintains SQL Server indexes and statistics for a named table. Rebuild chooses an action from
' fragmentation: 30 percent or more rebuilds with fill factor 80, and 5 up to under 30
' reorganizes. Anything lower is left alone, unless OnlyIfNecessary is False, which forces a
' rebuild. The table-wide Rebuild takes fragmentation from Table.GetIndexes and passes each index
' to the four-argument overload, while the three-argument overload looks it up itself through
' Fragmentation. Statistics work is handed to the maintenance engine, and Utils turns integer
' lists into SQL list text.
Namespace Database

    Public Class TableIndex

        ''' <summary>
        ''' Outcome of one index action. Err means the statement or the fragmentation lookup threw,
        ''' and the exception is not passed on.
        ''' </summary>
        Public Enum IndexRebuildResult
            NoAction
            Rebuild
            Reorganize
            Err
        End Enum

        Public Property IndexName As String = ""
        Public Property IndexType As String = ""
        Public Property IndexFragmentationPercent As Double = 0.0

        Public Sub New(IndexName As String, IndexType As String, IndexFragmentationPercent As Double)
            Me.IndexName = IndexName
            Me.IndexType = IndexType
            Me.IndexFragmentationPercent = IndexFragmentationPercent
        End Sub

        ''' <summary>
        ''' Returns the outcome for the last index in the list only. With no indexes it returns
        ''' NoAction, the zero value of the enum.
        ''' </summary>
        Public Shared Function Rebuild(Table As String, OnlyIfNecessary As Boolean) As IndexRebuildResult
            Dim Indexes As List(Of TableIndex) = Ixleza.ERP.Database.Table.GetIndexes(Table)
            Dim Result As New IndexRebuildResult

            For Each TableIndex As TableIndex In Indexes
                ' Only nonclustered indexes honour OnlyIfNecessary. Every other type is passed
                ' True, so it is rebuilt or reorganized only when its fragmentation calls for it.
                If TableIndex.IndexType = "NONCLUSTERED INDEX" Then
                    Result = Rebuild(Table, TableIndex.IndexName, OnlyIfNecessary, TableIndex.IndexFragmentationPercent)
                Else
                    Result = Rebuild(Table, TableIndex.IndexName, True, TableIndex.IndexFragmentationPercent)
                End If
            Next

            Return Result
        End Function

        ''' <summary>
        ''' Looks up fragmentation with Fragmentation, and if that throws, the result is Err.
        ''' </summary>
        Public Shared Function Rebuild(Table As String, Index As String, OnlyIfNecessary As Boolean) As IndexRebuildResult
            Try
                Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                    If OnlyIfNecessary Then
                        ' Worked case: 12.5 percent is below 30, so it falls to the next test,
                        ' which it passes, and the index is reorganized. 3 percent passes neither
                        ' test and gives NoAction.
                        If Fragmentation(Table, Index) >= 30.0 Then
                            SQL.CommandText = "ALTER INDEX [" & Replace(Index, "]", "]]") & "] ON [" & Replace(Table, "]", "]]") & "] REBUILD WITH (FILLFACTOR = 80) "
                            ' Rebuilding or reorganizing a large index can run long, so 900
                            ' seconds are allowed.
                            SQL.CommandTimeout = 900
                            SQL.ExecuteNonQuery(2)
                            Return IndexRebuildResult.Rebuild
                        Else
                            If Fragmentation(Table, Index) >= 5.0 And Fragmentation(Table, Index) < 30.0 Then
                                SQL.CommandText = "ALTER INDEX [" & Replace(Index, "]", "]]") & "] ON [" & Replace(Table, "]", "]]") & "] REORGANIZE "
                                SQL.CommandTimeout = 900
                                SQL.ExecuteNonQuery(2)
                                Return IndexRebuildResult.Reorganize
                            Else
                                Return IndexRebuildResult.NoAction
                            End If
                        End If
                    Else
                        SQL.CommandText = "ALTER INDEX [" & Replace(Index, "]", "]]") & "] ON [" & Replace(Table, "]", "]]") & "] REBUILD WITH (FILLFACTOR = 80) "
                        SQL.CommandTimeout = 900
                        SQL.ExecuteNonQuery(2)
                        Return IndexRebuildResult.Rebuild
                    End If
                End Using
            Catch ex As Exception
                Return IndexRebuildResult.Err
            End Try
        End Function

        ''' <summary>
        ''' Uses the fragmentation figure the caller already has, such as one from GetIndexes, so no
        ''' further statistics query runs.
        ''' </summary>
        Public Shared Function Rebuild(Table As String, Index As String, OnlyIfNecessary As Boolean, FragmentationPercent As Double) As IndexRebuildResult
            Try
                Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                    If OnlyIfNecessary Then
                        If FragmentationPercent >= 30.0 Then
                            SQL.CommandText = "ALTER INDEX [" & Replace(Index, "]", "]]") & "] ON [" & Replace(Table, "]", "]]") & "] REBUILD WITH (FILLFACTOR = 80) "
                            SQL.CommandTimeout = 900
                            SQL.ExecuteNonQuery(2)
                            Return IndexRebuildResult.Rebuild
                        Else
                            If FragmentationPercent >= 5.0 And FragmentationPercent < 30.0 Then
                                SQL.CommandText = "ALTER INDEX [" & Replace(Index, "]", "]]") & "] ON [" & Replace(Table, "]", "]]") & "] REORGANIZE "
                                SQL.CommandTimeout = 900
                                SQL.ExecuteNonQuery(2)
                                Return IndexRebuildResult.Reorganize
                            Else
                                Return IndexRebuildResult.NoAction
                            End If
                        End If
                    Else
                        SQL.CommandText = "ALTER INDEX [" & Replace(Index, "]", "]]") & "] ON [" & Replace(Table, "]", "]]") & "] REBUILD WITH (FILLFACTOR = 80) "
                        SQL.CommandTimeout = 900
                        SQL.ExecuteNonQuery(2)
                        Return IndexRebuildResult.Rebuild
                    End If
                End Using
            Catch ex As Exception
                Return IndexRebuildResult.Err
            End Try
        End Function

        ''' <summary>
        ''' Returns the average fragmentation percent for the named index, read in 'SAMPLED' mode.
        ''' It logs any error and then rethrows it.
        ''' </summary>
        Public Shared ReadOnly Property Fragmentation(Table As String, Index As String) As Double
            Get
                Try
                    Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                        SQL.CommandText = "SELECT		isnull(indexstats.avg_fragmentation_in_percent,0.00) as FragPercent FROM		sys.dm_db_index_physic" + _
                            "al_stats (DB_ID(),  OBJECT_ID(N'" + Replace(Table, "'", "''") + "'), OBJECT_ID(N'" + Replace(Index, "'", "''") + "'), NULL, 'SAMPL" + _
                            "ED') AS indexstats 			INNER JOIN 			sys.indexes AS dbindexes ON dbindexes.[object_id] = i" + _
                            "ndexstats.[object_id] AND indexstats.index_id = dbindexes.index_id WHERE		indexstats.da" + _
                            "tabase_id = DB_ID() and 			dbindexes.name = '" + Replace(Index, "'", "''") + "' "
                        ' The physical-stats scan can take minutes on a large index, hence 300
                        ' seconds.
                        SQL.CommandTimeout = 300
                        Return SQL.ExecuteScalar(3)
                    End Using
                Catch ex As Exception
                    Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                    Throw ex
                End Try
            End Get
        End Property

    End Class

    Public Class TableStatistic
        ''' <summary>
        ''' Each call builds a new maintenance engine with a fresh EngineConfiguration. EnfforceAll
        ''' selects between the enforced update and the update only where necessary.
        ''' </summary>
        Public Shared Sub Update(Table As String, Options As UpdateStatisticsOptions, EnfforceAll As Boolean)
            Dim MaintenanceEngine As New Ixleza.ERP.Database.Maintenance.Engine(New Ixleza.ERP.Database.Maintenance.EngineConfiguration)
            If EnfforceAll Then
                MaintenanceEngine.StatisticsUpdateEnforced(Table, Options)
            Else
                MaintenanceEngine.StatisticsUpdateNecessary(Table, Options)
            End If
        End Sub
        Public Shared Sub Clear(Table As String)
            Dim MaintenanceEngine As New Ixleza.ERP.Database.Maintenance.Engine(New Ixleza.ERP.Database.Maintenance.EngineConfiguration)
            MaintenanceEngine.StasticsClear(Table)
        End Sub
    End Class

    Public Class Utils
        ''' <summary>
        ''' Joins the values into a comma list such as "3,7" from {3, -1, 7}. Negative values are
        ''' dropped and at most 5000 values are kept. An empty list, or one holding only negatives,
        ''' gives an empty string.
        ''' </summary>
        Public Shared Function ListToSQL(l As List(Of Integer)) As String
            If l.Count = 0 Then Return ""
            Dim txt As String = ""
            For Each i As Integer In l.FindAll(Function(x) x > -1).Take(5000)
                If txt.Length = 0 Then txt &= i Else txt &= "," & i
            Next
            Return txt
        End Function
    End Class

End Namespace
