' Reads and changes SQL Server table rows and schema through the Ixleza.ElvaLia SQLCommand
' wrapper, building each statement as text. Table and column names go into bracketed identifiers
' with ] doubled, and into string literals with ' doubled. AddRow and DeleteRow pass failures on
' to the caller. GetIndexes and GetColumnsInfo log failures and return an empty or placeholder
' result instead. GetIndexes supplies the fragmentation figures used by TableIndex.Rebuild, and
' GetColumnInfo is a single-name wrapper over GetColumnsInfo.
Imports System.Drawing.Drawing2D
Imports Microsoft.Data.SqlClient
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Database

    Public Class Table

        ''' <summary>
        ''' Schema facts for one column as read from sys.columns, with Exists staying False and the
        ''' other fields keeping their defaults when the column is not found.
        ''' </summary>
        Public Class ColumnInfo

            Public Property Name As String = ""
            Public Property Exists As Boolean = False
            Public Property DataTypeName As String = ""
            ''' <summary>
            ''' Holds characters for nvarchar and nchar after GetColumnsInfo halves the byte count,
            ''' bytes for other types, and -1 for max types, which the halving leaves alone.
            ''' </summary>
            Public Property MaxLength As Integer = 0
            Public Property Precision As Integer = 0
            Public Property Scale As Integer = 0
            Public Property IsNullable As Boolean = False

            Public Sub New(ColumnName)
                Name = ColumnName
            End Sub

        End Class

        ''' <summary>
        ''' Maps a table member to its parent by checking whether its name contains a parent name
        ''' followed by an underscore. For example, any member whose name contains "SKLAD_Produkty_"
        ''' maps to SKLAD_Produkty. Because Contains is used rather than StartsWith, the checks run
        ''' in the listed order and the first hit wins. A parent member itself has no trailing
        ''' underscore after its name, so it falls through to _NA unless another check matches it.
        ''' </summary>
        Public Shared ReadOnly Property Parent(Type As Ixleza.ERP.Database.Tables) As Ixleza.ERP.Database.Tables
            Get
                If Type.ToString.Contains(Tables.AUTOMAT.ToString + "_") Then Return Tables.AUTOMAT
                If Type.ToString.Contains(Tables.BANKA_Prikazy.ToString + "_") Then Return Tables.BANKA_Prikazy
                If Type.ToString.Contains(Tables.BANKA_Vypisy.ToString + "_") Then Return Tables.BANKA_Vypisy
                If Type.ToString.Contains(Tables.BANKA_Prikazy.ToString + "_") Then Return Tables.BANKA_Prikazy
                If Type.ToString.Contains(Tables.MAJETEK.ToString + "_") Then Return Tables.MAJETEK
                If Type.ToString.Contains(Tables.PROJECT.ToString + "_") Then Return Tables.PROJECT
                If Type.ToString.Contains(Tables.PROVOZOVNY.ToString + "_") Then Return Tables.PROVOZOVNY
                If Type.ToString.Contains(Tables.REKLAMACE.ToString + "_") Then Return Tables.REKLAMACE
                If Type.ToString.Contains(Tables.SKLAD_Produkty.ToString + "_") Then Return Tables.SKLAD_Produkty
                If Type.ToString.Contains(Tables.SYSTEM_Kontakty.ToString + "_") Then Return Tables.SYSTEM_Kontakty
                If Type.ToString.Contains(Tables.DOKLADY.ToString + "_") Then Return Tables.DOKLADY
                If Type.ToString.Contains(Tables.OBJEDNAVKY.ToString + "_") Then Return Tables.OBJEDNAVKY
                If Type.ToString.Contains(Tables.UZIVATELE.ToString + "_") Then Return Tables.UZIVATELE
                If Type.ToString.Contains(Tables.VRACENKY.ToString + "_") Then Return Tables.VRACENKY
                Return Tables._NA
            End Get
        End Property

        ''' <summary>
        ''' Inserts one row and returns its ID, or -1 when the insert produced no row. Errors are
        ''' rethrown to the caller.
        ''' </summary>
        Public Shared Function AddRow(Table As String) As Long
            ' Under Serializable isolation, the range read by Max(ID) stays locked until the
            ' insert, so two concurrent calls cannot compute the same next ID.
            Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand(IsolationLevel.Serializable)
                Try
                    ' The batch checks whether the table has an identity column. If it does, it
                    ' inserts default values and lets the server assign the ID. If not, it writes
                    ' Max(ID)+1 itself: a largest ID of 41 gives 42, and an empty table gives 1
                    ' through isnull. Either way the new ID is captured through OUTPUT into
                    ' @NewID.
                    Dim DDL As String = "
DECLARE @IndentON int = (SELECT CASE WHEN isnull((SELECT count(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = 'dbo' and " + _
 "COLUMNPROPERTY(object_id(TABLE_NAME), COLUMN_NAME, 'IsIdentity') = 1  and table_name='" + Replace(Table, "'", "''") + "'),0) > 0 THEN 1 ELSE 0 END ) 
DECLARE @NewID TABLE (ID int)                      
                                                   
 
                                                   
   IF @IndentON = 0                                
       BEGIN                                       
           INSERT INTO [" + Replace(Table, "]", "]]") + "] (ID) OUTPUT inserted.ID into @NewID SELECT (isnull((SELECT Max(ID) FROM [" + Replace(Table, "]", "]]") + "]),0) + 1) 
       END                                         
   ELSE                                            
       BEGIN                                       
		    INSERT INTO [" + Replace(Table, "]", "]]") + "] OUTPUT	Inserted.ID into @NewID Default Values   
       END                                         
                                                   
SELECT isnull((SELECT TOP 1 ID FROM @NewID ),-1)   
   "

                    SQL.CommandText = DDL
                    ' With a one-second limit, a long wait on the Serializable locks ends in an
                    ' exception rather than a hang.
                    SQL.CommandTimeout = 1 '1 SEC
                    Return SQL.ExecuteScalar(10)

                Catch ex As Exception
                    Throw ex
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Returns True whenever the statement runs without error, even when no row had that ID.
        ''' Any failure is rethrown.
        ''' </summary>
        Public Shared Function DeleteRow(TableName As String, RecordID As Integer) As Boolean
            Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    ' RecordID is an Integer, so concatenating it cannot add anything but digits
                    ' to the statement.
                    SQL.CommandText = "DELETE [" + Replace(TableName, "]", "]]") + "] where ID=" & RecordID
                    SQL.CommandTimeout = 15
                    SQL.ExecuteNonQuery(2)
                    Return True

                Catch ex As Exception
                    Throw ex
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Lists the indexes on the table together with their fragmentation. On any error it logs
        ''' the error and returns whatever was collected so far, possibly an empty list.
        ''' </summary>
        Public Shared Function GetIndexes(Table As String) As List(Of TableIndex)
            Dim Result As New List(Of TableIndex)

            Try
                Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                    ' The 'SAMPLED' scan mode reads part of each index rather than every page. The
                    ' outer filter keeps only rows whose object name equals the table name.
                    SQL.CommandText = " select		isnull(TableName,'') as TableName,  			isnull(IndexName,'') as IndexName,  			isnull(IndexType,'') as IndexType,  			" + _
                        "isnull(avg_fragmentation_in_percent,0.00) as FragmentationPercent  from		(  			SELECT		OBJECT_NAME(ind.OBJECT_ID) AS TableName,   					ind." + _
                        "name AS IndexName,  					indexstats.index_type_desc AS IndexType,  					indexstats.avg_fragmentation_in_percent   			FROM		sys.dm_db_in" + _
                        "dex_physical_stats(DB_ID(), OBJECT_ID(N'" + Replace(Table, "'", "''") + "'), NULL, NULL, 'SAMPLED') indexstats   					INNER JOIN  					sys.indexes ind  ON " + _
                        "ind.object_id = indexstats.object_id AND ind.index_id = indexstats.index_id   			WHERE		indexstats.avg_fragmentation_in_percent >= 0.00  			) " + _
                        "DTBL	WHERE TableName = '" + Replace(Table, "'", "''") + "' "

                    ' The physical-stats scan can be slow on large tables, hence 300 seconds.
                    SQL.CommandTimeout = 300

                    While SQL.Read
                        ' A heap has no index name, so isnull turns it into an empty string and
                        ' the row is skipped.
                        If SQL.Reader("IndexName", "").ToString.Trim <> "" Then
                            Dim TableIndex As New TableIndex(SQL.Reader("IndexName", "").ToString.Trim, SQL.Reader("IndexType", "").ToString, SQL.Reader("FragmentationPercent", 0.00))
                            Result.Add(TableIndex)
                        End If
                    End While
                End Using
            Catch ex As Exception
                Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try

            Return Result
        End Function

        ''' <summary>
        ''' The key is always present because GetColumnsInfo adds an entry for every requested name
        ''' before querying.
        ''' </summary>
        Public Shared Function GetColumnInfo(TableName As String, ColumnName As String) As Table.ColumnInfo
            Return GetColumnsInfo(TableName, New List(Of String)({ColumnName}))(ColumnName)
        End Function

        ''' <summary>
        ''' Returns one entry per requested name, keyed without regard to case, whether or not the
        ''' column exists. Names that differ only by case count as duplicates and make Add throw.
        ''' </summary>
        Public Shared Function GetColumnsInfo(TableName As String, ColumnsName As List(Of String)) As SortedList(Of String, Table.ColumnInfo)
            Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    Dim ColumnsInfo As New SortedList(Of String, Table.ColumnInfo)(StringComparer.OrdinalIgnoreCase)
                    Dim ColumnsNameTxt As String = ""
                    For Each ColumnName As String In ColumnsName
                        ColumnsInfo.Add(ColumnName, New Table.ColumnInfo(ColumnName))
                        ' Builds a quoted IN list: the names Id and O'Neil become 'Id', 'O''Neil'.
                        ColumnsNameTxt += If(ColumnsNameTxt.Length > 0, ", ", "") + "'" + Replace(ColumnName, "'", "''") + "'"
                    Next

                    SQL.CommandText = "
	SELECT		sys.columns.name			ColumnName, 
				sys.types.Name				DataTypeName, 
				sys.columns.max_length		MaxLength, 
				sys.columns.precision		Precision, 
				sys.columns.scale			Scale, 
				sys.columns.is_nullable		IsNullable 
	FROM		sys.columns		with (nolock) 
	INNER JOIN	sys.types		with (nolock)	ON	sys.columns.user_type_id = sys.types.user_type_id 
	WHERE		sys.columns.object_id = OBJECT_ID('" + Replace(TableName, "'", "''") + "') 
			AND sys.columns.name IN (" + ColumnsNameTxt + ") 
	 "
                    While SQL.Read
                        ' The name comes back from sys.columns, and the case-insensitive key lets
                        ' it find the entry even if the caller's spelling differs in case.
                        ColumnsInfo(SQL.Reader("ColumnName").ToString).Exists = True
                        ColumnsInfo(SQL.Reader("ColumnName").ToString).DataTypeName = SQL.Reader("DataTypeName").ToString.Trim
                        ColumnsInfo(SQL.Reader("ColumnName").ToString).MaxLength = SQL.Reader("MaxLength").ToString.ToInt32
                        ColumnsInfo(SQL.Reader("ColumnName").ToString).Precision = SQL.Reader("Precision").ToString.ToInt32
                        ColumnsInfo(SQL.Reader("ColumnName").ToString).Scale = SQL.Reader("Scale").ToString.ToInt32
                        ColumnsInfo(SQL.Reader("ColumnName").ToString).IsNullable = SQL.Reader("IsNullable").ToString.ToBoolean

                        Select Case ColumnsInfo(SQL.Reader("ColumnName").ToString).DataTypeName
                            ' A max_length of -1 marks nvarchar(max) and fails the > 0 test, so it
                            ' stays -1.
                            Case "nvarchar", "nchar"
                                ' sys.columns.max_length counts bytes and nvarchar and nchar store two
                                ' bytes per character, so a max_length of 200 becomes 100
                                ' characters.
                                If ColumnsInfo(SQL.Reader("ColumnName").ToString).MaxLength > 0 Then ColumnsInfo(SQL.Reader("ColumnName").ToString).MaxLength = ColumnsInfo(SQL.Reader("ColumnName").ToString).MaxLength / 2
                        End Select

                    End While

                    Return ColumnsInfo
                Catch ex As Exception
                    ' On failure the caller still receives an entry for every requested name, each
                    ' with Exists False, so indexing by a requested name does not fail.
                    Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                    Dim ColumnsInfo As New SortedList(Of String, Table.ColumnInfo)
                    For Each ColumnName As String In ColumnsName
                        ColumnsInfo.Add(ColumnName, New Table.ColumnInfo(ColumnName))
                    Next
                    Return ColumnsInfo
                End Try
            End Using
        End Function

    End Class

End Namespace
