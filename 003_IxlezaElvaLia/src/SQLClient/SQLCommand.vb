' Wraps an ADO.NET SqlCommand so callers can run SQL against a named data source, with the
' connection, retries, optional transactions and timing handled for them. The constructors store
' the text and either open a new SQLConnection for a DataSourceType or adopt a given connection.
' Each execution path calls CheckConnection first, then runs the inner command; when the Debugger
' is enabled it measures the elapsed time and reports it through RaiseSQLEvent. Read, the default
' Reader property and the Read* helpers share one lazily created SqlDataReader, which is closed
' whenever CommandText changes or the command is disposed. The two thread-based methods and Cancel
' share the THR fields, and IsExecuting is raised and lowered around most executions.
Imports System.Text.RegularExpressions
Imports Ixleza.ElvaLia.SQLClient.Debugger
Imports Ixleza.ElvaLia.SQLClient.Utils
Imports Microsoft.Data.SqlClient
Imports System.Threading

Namespace SQLClient
    ''' <summary>
    ''' Adds recursive retry, automatic transactions, connection recovery, N-prefixing of string
    ''' literals and timing events to a single SqlCommand, which it owns together with its
    ''' connection wrapper.
    ''' </summary>
    Public NotInheritable Class SQLCommand : Implements IDisposable

        ''' <summary>
        ''' The wrapped command. Every execution runs through it, and Dispose releases it.
        ''' </summary>
        Private _cm As New Microsoft.Data.SqlClient.SqlCommand
        ''' <summary>
        ''' Created with the instance, so each constructor's TraceCaller records the caller before
        ''' anything else runs; RaiseSQLEvent later reports that caller with each timing.
        ''' </summary>
        Private _Debugger As New SQLCommandDebugInfo

        Public ReadOnly Property Debugger As SQLCommandDebugInfo
            Get
                Return _Debugger
            End Get
        End Property


        ''' <summary>
        ''' Chooses the database that CheckConnection, ExecuteReaderRepeated and
        ''' ExecuteNonQuery(ReadWriteMode) connect to when they open a new wrapper.
        ''' </summary>
        Private _Source As DataSourceType = DataSourceType.Primary
        Public ReadOnly Property Source As DataSourceType
            Get
                Return _Source
            End Get
        End Property

        ''' <summary>
        ''' Kept beside _cm.Connection so that CheckConnection can test the wrapper's Disposed flag
        ''' and Dispose can release the wrapper, not just the raw connection.
        ''' </summary>
        Private iConnection As SQLConnection = Nothing
        Public Property Connection As SQLConnection
            Get
                Return iConnection
            End Get
            Set(value As SQLConnection)
                iConnection = value
                ' Points the inner command at the wrapper's raw connection; without this step the
                ' command would still run on the previous connection.
                _cm.Connection = value.cn
            End Set
        End Property

        ''' <summary>
        ''' Brings the command to a usable connection before every execution: a missing or disposed
        ''' wrapper is replaced by a new one for the current Source, and an existing wrapper whose
        ''' raw connection is not Open is reopened in place.
        ''' </summary>
        Protected Sub CheckConnection()
            If Me.Connection Is Nothing Then
                Me.Connection = New SQLConnection(Me.Source)
            Else
                If Me.Connection.Disposed = True Then
                    Me.Connection = New SQLConnection(Me.Source)
                Else
                    If Me.Connection.cn.State <> ConnectionState.Open Then Me.Connection.cn.Open()
                End If
            End If
        End Sub

        Public Sub New()
            Me.New("", DataSourceType.Primary)
        End Sub
        ''' <summary>
        ''' Runs on the primary source with TransactionEnabled already set, so every ExecuteNonQuery
        ''' and ExecuteScalar call runs inside a transaction of the given isolation level.
        ''' </summary>
        Public Sub New(Isolation As IsolationLevel)
            Me.New("", DataSourceType.Primary)
            Me.TransactionEnabled = True
            Me.TransactionIsolationLevel = Isolation
        End Sub
        Public Sub New(ByVal cmdText As String)
            Me.New(cmdText, DataSourceType.Primary)
        End Sub

        Public Sub New(ByVal Source As DataSourceType)
            Me.New("", Source)
        End Sub

        ''' <summary>
        ''' The constructor the data-source overloads lead to. The text is stored through the
        ''' CommandText property, so the Unicode and comment rules apply from the start.
        ''' </summary>
        Public Sub New(ByVal CommandText As String, ByVal Source As DataSourceType)
            Me.Debugger.TraceCaller()
            Me._Source = Source
            Me.CommandText = CommandText
            ' CommandTimeout is in seconds; 10 replaces ADO.NET's default of 30, and the
            ' CommandTimeout property can change it afterwards.
            Me._cm.CommandTimeout = 10

            ' iConnection is still Nothing here, so each instance built this way opens its own
            ' connection wrapper for the given source.
            If Me.Connection Is Nothing Then Me.Connection = New SQLConnection(Source)
        End Sub

        Public Sub New(ByVal Connection As SQLConnection)
            Me.New("", Connection)
        End Sub

        ''' <summary>
        ''' Adopts the caller's wrapper rather than opening one. Dispose will still dispose it, so
        ''' the command takes ownership of the connection it is given.
        ''' </summary>
        Public Sub New(ByVal CommandText As String, ByVal Connection As SQLConnection)
            Me.Debugger.TraceCaller()
            Me._Source = Source
            Me.CommandText = CommandText
            Me._cm.CommandTimeout = 10
            Me.Connection = Connection
        End Sub

        Public Sub New(ByVal Connection As Microsoft.Data.SqlClient.SqlConnection)
            Me.New("", Connection)
        End Sub

        ''' <summary>
        ''' Wraps a raw SqlConnection in a new SQLConnection, which is then owned and disposed by
        ''' this command like any other.
        ''' </summary>
        Public Sub New(ByVal CommandText As String, ByVal Connection As Microsoft.Data.SqlClient.SqlConnection)
            Me.Debugger.TraceCaller()
            Me._Source = Source
            Me.CommandText = CommandText
            Me._cm.CommandTimeout = 10
            Me.Connection = New SQLConnection(Connection)
        End Sub

        Public Property CommandTimeout As Integer
            Get
                Return Me._cm.CommandTimeout
            End Get
            Set(value As Integer)
                Me._cm.CommandTimeout = value
            End Set
        End Property

        ''' <summary>
        ''' When SQLConfiguration.UnicodeQueries is on, the text may first lose its comments (only
        ''' on this branch) and then has its string literals N-prefixed by UnicodeQuery; otherwise
        ''' it is stored unchanged.
        ''' </summary>
        Public Property CommandText As String
            Get
                Return Me._cm.CommandText
            End Get
            Set(value As String)
                If SQLConfiguration.UnicodeQueries = True Then
                    Dim Query As String = value
                    If SQLConfiguration.RemoveComments Then Query = Utils.Strings.RemoveComments(value)
                    Query = UnicodeQuery(Query)
                    Me._cm.CommandText = Query
                Else
                    Me._cm.CommandText = value
                End If
                ' Any reader left open from the previous text is cancelled and closed, so the next
                ' Read runs the new text instead of continuing the old result set.
                Me.ReaderClose()
            End Set
        End Property

        ''' <summary>
        ''' Reports the transaction attached to the inner command; it is Nothing until an execution
        ''' with TransactionEnabled attaches one.
        ''' </summary>
        Public ReadOnly Property Transaction As SqlTransaction
            Get
                Return Me._cm.Transaction
            End Get
        End Property

        Private disposedValue As Boolean

        ''' <summary>
        ''' Clears the text first, which through the setter closes the shared reader, then disposes
        ''' the connection wrapper, including one passed into a constructor, and the inner command.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Me.CommandText = String.Empty
            Me.ReaderClose()

            If Not Me.Connection Is Nothing Then Me.Connection.Dispose()
            If Not Me._cm Is Nothing Then Me._cm.Dispose()
        End Sub

        Private _TransactionEnabled As Boolean = False
        ''' <summary>
        ''' Read by the ExecuteNonQuery, ExecuteNonQueryAsync and ExecuteScalar paths to decide
        ''' whether to begin a transaction; the reader, list and table paths ignore it.
        ''' </summary>
        Public Property TransactionEnabled As Boolean
            Get
                Return _TransactionEnabled
            End Get
            Set(value As Boolean)
                Me._TransactionEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' Used only when a transaction is begun. ReadUncommitted is the default unless the
        ''' Isolation constructor or this setter changes it.
        ''' </summary>
        Private _TransactionIsolationLevel As IsolationLevel = IsolationLevel.ReadUncommitted
        Public Property TransactionIsolationLevel As IsolationLevel
            Get
                Return _TransactionIsolationLevel
            End Get
            Set(value As IsolationLevel)
                _TransactionIsolationLevel = value
            End Set
        End Property

        ''' <summary>
        ''' Set True when an execution starts and reset in each Finally block, so it stays False
        ''' after a failure too.
        ''' </summary>
        Private iIsExecuting As Boolean = False
        Public ReadOnly Property IsExecuting As Boolean
            Get
                Return iIsExecuting
            End Get
        End Property

#Region " Commands Without Result "

        ''' <summary>
        ''' Runs with three attempts.
        ''' </summary>
        Public Function ExecuteNonQuery() As Integer
            Return Me.ExecuteNonQuery(3)
        End Function

        Public Function ExecuteNonQuery(ByVal Attempts As Integer) As Integer
            Return Me.ExecuteNonQuery(Attempts, 1)
        End Function

        ''' <summary>
        ''' ForceWrite runs the command on the primary database, also when it was made for another
        ''' source.
        ''' </summary>
        Public Enum ReadWriteMode
            ForceWrite = 1
        End Enum

        ''' <summary>
        ''' The switch to Primary persists: later calls on this instance also run on the primary
        ''' source, because neither _Source nor the new connection is put back.
        ''' </summary>
        Public Function ExecuteNonQuery(ByVal Mode As ReadWriteMode) As Integer
            If Mode = ReadWriteMode.ForceWrite AndAlso Me.Source <> DataSourceType.Primary Then
                ' The old wrapper is disposed before it is replaced, so its connection is not left
                ' open and unowned.
                If Me.Connection IsNot Nothing Then Me.Connection.Dispose()
                Me._Source = DataSourceType.Primary
                Me.Connection = New SQLConnection(DataSourceType.Primary)
            End If
            Return Me.ExecuteNonQuery()
        End Function

        ''' <summary>
        ''' NoTransaction runs the text without the transaction that TransactionEnabled would begin;
        ''' the text carries its own.
        ''' </summary>
        Public Function ExecuteNonQuery(ByVal Mode As TransactionMode) As Integer
            ' The flag is saved and restored in Finally, so TransactionEnabled returns to its
            ' previous value whether the call succeeds or throws.
            Dim Enabled As Boolean = Me.TransactionEnabled
            If Mode = TransactionMode.NoTransaction Then Me.TransactionEnabled = False
            Try
                Return Me.ExecuteNonQuery()
            Finally
                Me.TransactionEnabled = Enabled
            End Try
        End Function

        ''' <summary>
        ''' The connection a command is run through; MAIN is the primary data source.
        ''' </summary>
        Public Enum Connections
            MAIN = DataSourceType.Primary
        End Enum

        ''' <summary>
        ''' Runs the command through the named connection. MAIN is the primary source that every
        ''' command opens unless another is given, so this is the plain ExecuteNonQuery.
        ''' </summary>
        Public Function ExecuteNonQuery(ByVal Connection As Connections) As Integer
            Return Me.ExecuteNonQuery()
        End Function

        ''' <summary>
        ''' Every attempt reopens the connection if needed and runs the text once. A failure rolls
        ''' back the transaction this attempt began, then recurses with Attempt + 1 while Attempt is
        ''' below Attempts. With Attempts = 3, calls 1 and 2 retry and a third failure is rethrown,
        ''' so the text runs at most three times.
        ''' </summary>
        Protected Function ExecuteNonQuery(ByVal Attempts As Integer, ByVal Attempt As Integer) As Integer
            Me.iIsExecuting = True

            Dim iReturn As Integer = -1, Trans As SqlTransaction = Nothing
            Try

                Me.CheckConnection()

                ' A transaction is begun only when none is attached yet; the new one is kept in
                ' Trans so this attempt can commit or roll it back.
                If Me.TransactionEnabled AndAlso Me._cm.Transaction Is Nothing Then
                    Trans = Me._cm.Connection.BeginTransaction(Me.TransactionIsolationLevel)
                    Me._cm.Transaction = Trans
                End If

                ' Date.Now is read on each side of the call and the tick difference becomes the
                ' TimeSpan reported to the debugger handler. For example, 1,500,000 ticks is 150
                ' ms.
                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    iReturn = Me._cm.ExecuteNonQuery()
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                Else
                    iReturn = Me._cm.ExecuteNonQuery()
                End If

                If Me.TransactionEnabled Then Trans.Commit()

                Return iReturn
            Catch ex As Exception
                ' The rollback happens before any retry, so a failed attempt leaves none of its
                ' changes behind when the next attempt begins a new transaction.
                If Me.TransactionEnabled AndAlso Trans IsNot Nothing Then Trans.Rollback()

                If Attempt < Attempts Then
                    Return Me.ExecuteNonQuery(Attempts, Attempt + 1)
                Else
                    Throw ex
                End If
            Finally
                Me.iIsExecuting = False
                ' The transaction is disposed after each attempt, whether it committed, rolled
                ' back or failed, so no attempt carries a transaction into the next.
                If Not Trans Is Nothing Then Trans.Dispose()
            End Try
        End Function

#End Region

#Region " Commands With Scalar Result "

        ''' <summary>
        ''' Returns the first column of the first row as a byte array, after up to three attempts.
        ''' </summary>
        Public Function ExecByte() As Byte()
            Return ExecuteScalar(3)
        End Function


        Public Function ScalarDate() As Date
            ' Passes Nothing, which for Date is the type's default value, so an empty or NULL
            ' result returns that value.
            Return ScalarDate(Nothing)
        End Function

        Public Function ScalarDate(ByVal DefaultValue As Date) As Date
            Dim Result As Object = Me.ExecuteScalar(5)

            If Result Is DBNull.Value Then
                Return DefaultValue
            Else
                ' DirectCast needs the scalar to be boxed as a Date, so the query must return a
                ' date/time column; other types raise InvalidCastException.
                Return DirectCast(Result, Date)
            End If
        End Function

        Public Function ScalarString() As String
            Return ScalarString("")
        End Function

        Public Function ScalarString(ByVal DefaultValue As String) As String
            Dim Result As Object = Me.ExecuteScalar(5)

            If Result Is DBNull.Value Then
                Return DefaultValue
            Else
                ' Any non-null type is converted with ToString, so a number such as 42 comes back
                ' as "42".
                Return Result.ToString
            End If
        End Function

        Public Function ScalarInt32() As Integer
            Return ScalarInt32(0)
        End Function

        Public Function ScalarInt32(ByVal DefaultValue As Integer) As Integer
            Return ScalarInt32(DefaultValue, 3)
        End Function

        ''' <summary>
        ''' A bit column arrives as Boolean and maps to 1 or 0; every other type goes through its
        ''' string form and the ToInt32 extension. For example, True becomes 1 and the decimal 7
        ''' becomes "7" before conversion.
        ''' </summary>
        Public Function ScalarInt32(ByVal DefaultValue As Integer, ByVal Attempts As Integer) As Integer
            Dim Result As Object = ExecuteScalar(Attempts)

            If Result Is DBNull.Value Then
                Return DefaultValue
            Else
                If Result.GetType Is GetType(Boolean) Then
                    If CType(Result, Boolean) = True Then
                        Return 1
                    Else
                        Return 0
                    End If
                Else
                    Return Result.ToString.ToInt32
                End If
            End If
        End Function

        Public Function ExecInt64() As Int64
            Return ExecInt64(0)
        End Function
        Public Function ExecInt64(ByVal DefaultValue As Int64) As Int64
            Return ExecInt64(DefaultValue, 3)
        End Function
        Public Function ExecInt64(ByVal DefaultValue As Int64, ByVal Attempts As Integer) As Int64
            Dim Result As Object = ExecuteScalar(Attempts)
            If Result Is DBNull.Value Then
                Return DefaultValue
            Else
                ' DirectCast needs a boxed Int64, so the column must be bigint; an int result
                ' raises InvalidCastException instead of widening.
                Return DirectCast(Result, Int64)
            End If
        End Function

        Public Function ScalarDouble() As Double
            Return ScalarDouble(0)
        End Function

        Public Function ScalarDouble(ByVal DefaultValue As Double) As Double
            Dim Result As Object = Me.ExecuteScalar(5)

            If Result Is DBNull.Value Then
                Return DefaultValue
            Else
                Return Result.ToString.ToDouble(DefaultValue)
            End If
        End Function

        Public Function ScalarBoolean() As Boolean
            ' True only when ScalarInt32 yields exactly 1. A bit True gives 1 and so True, while
            ' NULL gives the default 0 and a value of 2 stays 2; both give False.
            Return (Me.ScalarInt32(0) = 1)
        End Function

        Public Function ExecuteScalarWithDefaultValue(Of T)(ByVal DefaultReturnValue As T) As T
            Dim To_return As T = DefaultReturnValue
            Dim returnFromDB As Object = Me.ExecuteScalar(3, 1)
            ' The Nothing test and the DBNull test together make a missing row and a NULL column
            ' both return the supplied default; only a real value is converted to T with CType.
            If (Not (returnFromDB Is Nothing)) AndAlso (returnFromDB IsNot DBNull.Value) Then
                To_return = CType(returnFromDB, T)
            End If
            Return To_return
        End Function

        Public Function ExecuteScalar(ByVal Attempts As Integer) As Object
            Return ExecuteScalar(Attempts, 1)
        End Function

        Public Function ExecuteScalar() As Object
            Return ExecuteScalar(3, 1)
        End Function

        ''' <summary>
        ''' Routes to ExecuteScalarTransaction when TransactionEnabled is set; its exceptions reach
        ''' the Catch below and are retried the same way as the plain path.
        ''' </summary>
        Protected Function ExecuteScalar(ByVal Attempts As Integer, ByVal Attempt As Integer) As Object
            Me.iIsExecuting = True

            Try

                CheckConnection()
                If Me.TransactionEnabled Then
                    Return Me.ExecuteScalarTransaction(Attempts, Attempt)
                Else
                    Dim iReturn As Object = Nothing

                    If Me.Debugger.Enabled Then
                        Dim Start As Date = Date.Now
                        iReturn = Me._cm.ExecuteScalar
                        Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                        Me.RaiseSQLEvent(TS)
                    Else
                        iReturn = Me._cm.ExecuteScalar
                    End If

                    ' SqlCommand.ExecuteScalar returns Nothing when there is no row. Mapping that
                    ' to DBNull.Value lets every Scalar* caller test a single sentinel for both
                    ' "no row" and "NULL column".
                    If iReturn Is Nothing Then
                        Return DBNull.Value
                    Else
                        Return iReturn
                    End If
                End If
            Catch ex As Exception
                ' Retries recursively with Attempt + 1 and rethrows the exception once the retry
                ' test fails.
                If Attempt <= Attempts Then
                    Return Me.ExecuteScalar(Attempts, Attempt + 1)
                Else
                    Throw ex
                End If
            Finally
                Me.iIsExecuting = False
            End Try
        End Function

        ''' <summary>
        ''' Begins a fresh transaction on each call and attaches it to the command. The scalar is
        ''' committed before returning, and any failure rolls back and rethrows to ExecuteScalar.
        ''' </summary>
        Protected Function ExecuteScalarTransaction(ByVal Attempts As Integer, ByVal Attempt As Integer) As Object
            Using Trans As SqlTransaction = Me.Connection.cn.BeginTransaction(Me.TransactionIsolationLevel)
                Try
                    Me._cm.Transaction = Trans
                    Dim iReturn As Object = Nothing

                    If Me.Debugger.Enabled Then
                        Dim Start As Date = Date.Now
                        iReturn = Me._cm.ExecuteScalar
                        ' On the timed path the commit falls inside the measured interval, so the
                        ' reported duration includes the commit.
                        Trans.Commit()
                        Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                        Me.RaiseSQLEvent(TS)
                    Else
                        iReturn = Me._cm.ExecuteScalar()
                        Trans.Commit()
                    End If

                    If iReturn Is Nothing Then
                        Return DBNull.Value
                    Else
                        Return iReturn
                    End If
                Catch ex As Exception
                    Trans.Rollback()
                    Throw ex
                End Try
            End Using
        End Function

        ''' <summary>
        ''' This is not asynchronous for the caller. It starts a thread and polls every millisecond
        ''' while that thread is alive, then returns the thread's result or rethrows its
        ''' exception. The flags are reset in Finally so the next call starts clean.
        ''' </summary>
        Public Function ExecuteScalarAsync() As Object
            Try
                ' The worker writes ExecuteScalarResult and THRException, and this thread reads
                ' them only after IsAlive turns False, so the two never touch the fields at once.
                THR = New System.Threading.Thread(AddressOf ExecuteScalarInternal)
                THR.Start()

                Do While THR.IsAlive
                    System.Threading.Thread.Sleep(1)
                Loop

                If THRException IsNot Nothing Then
                    Throw THRException
                Else
                    Return ExecuteScalarResult
                End If
            Catch ex As Exception
                Throw ex
            Finally
                Me.iIsExecuting = False
                Me.THRCanceled = False
                Me.THRException = Nothing
            End Try
        End Function


        ''' <summary>
        ''' The worker thread started by the most recent ExecuteScalarAsync or ExecuteReaderAsync
        ''' call; Cancel uses its presence to decide whether to act.
        ''' </summary>
        Private THR As System.Threading.Thread
        ''' <summary>
        ''' Carries a worker's failure back to the waiting caller, which rethrows it and clears it
        ''' in Finally.
        ''' </summary>
        Private THRException As Exception = Nothing
        ''' <summary>
        ''' Set by Cancel so the worker can tell an exception caused by the cancel from a real
        ''' failure.
        ''' </summary>
        Private THRCanceled As Boolean = False
        ''' <summary>
        ''' Written by ExecuteScalarInternal and returned by ExecuteScalarAsync once the worker
        ''' thread has finished.
        ''' </summary>
        Private ExecuteScalarResult As Object = Nothing

        ''' <summary>
        ''' Runs on the worker thread: it opens the connection, runs the scalar with optional timing
        ''' and leaves the result or the exception in the shared fields.
        ''' </summary>
        Private Sub ExecuteScalarInternal()
            Me.iIsExecuting = True
            Try
                CheckConnection()

                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    ExecuteScalarResult = Me._cm.ExecuteScalar
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                Else
                    ExecuteScalarResult = Me._cm.ExecuteScalar
                End If
            Catch ex As Exception
                ' An exception raised after Cancel is dropped, and the caller then gets
                ' Nothing instead of an error.
                Me.ExecuteScalarResult = Nothing
                If Me.THRCanceled = False Then Me.THRException = ex
            Finally
                Me.iIsExecuting = False
                Me.THRCanceled = False
            End Try
        End Sub

#End Region

#Region " In-Memory Data Reader "

        ''' <summary>
        ''' The reader shared by Read, the default Reader property, the Read* helpers and
        ''' ExecuteList. It stays open across calls until ReaderClose runs.
        ''' </summary>
        Private DataReader As SqlDataReader = Nothing

        Public Function Read() As Boolean
            Return Read(1)
        End Function

        ''' <summary>
        ''' The first call runs the text through ExecuteReader; later calls move the same reader
        ''' ahead one row. A failure retries while Attempt is at most 5, so Read() tries six times
        ''' before the exception escapes.
        ''' </summary>
        Protected Function Read(ByVal Attempt As Integer) As Boolean
            Try
                CheckConnection()
                If Me.DataReader Is Nothing Then Me.DataReader = Me.ExecuteReader()
                Return Me.DataReader.Read()
            Catch ex As Exception
                If Attempt <= 5 Then
                    Return Me.Read(Attempt + 1)
                Else
                    Throw ex
                End If
            End Try
        End Function

        ''' <summary>
        ''' Cancelling the command before Close means a reader with unread rows is closed at once
        ''' instead of draining the rest of the results. Setting the field to Nothing makes the next
        ''' Read run the command again.
        ''' </summary>
        Private Sub ReaderClose()
            If Not Me.DataReader Is Nothing Then
                If Not Me.DataReader.IsClosed Then
                    Me._cm.Cancel()
                    Me.DataReader.Close()
                End If
                Me.DataReader.Dispose()
                Me.DataReader = Nothing
            End If
        End Sub

        Default Public ReadOnly Property Reader(ByVal Column As String) As Object
            Get
                ' Passes DBNull.Value as the default, so cmd("Col") returns NULL columns as
                ' DBNull.
                Return Reader(Column, DBNull.Value)
            End Get
        End Property
        ''' <summary>
        ''' Needs a current row from Read. Reading before the first Read, or after Read returned
        ''' False, makes the indexer on the underlying reader throw.
        ''' </summary>
        Default Public ReadOnly Property Reader(ByVal Column As String, ByVal DefaultValue As Object) As Object
            Get
                If Me.DataReader(Column) Is DBNull.Value Then
                    Return DefaultValue
                Else
                    Return Me.DataReader(Column)
                End If
            End Get
        End Property

        Public Function ReadDecimal(ByVal Column As String) As Double
            Return ReadDecimal(Column, 0)
        End Function
        ''' <summary>
        ''' The column is converted with CDbl, so a SQL decimal comes back as a Double and may lose
        ''' precision beyond about fifteen significant digits.
        ''' </summary>
        Public Function ReadDecimal(ByVal Column As String, ByVal DefaultValue As Double) As Double
            If Me.DataReader(Column) Is DBNull.Value Then Return DefaultValue
            Return CDbl(Me.DataReader(Column))
        End Function
        Public Function ReadInt32(ByVal Column As String) As Integer
            Return ReadInt32(Column, 0)
        End Function
        Public Function ReadInt32(ByVal Column As String, ByVal DefaultValue As Integer) As Integer
            If Me.DataReader(Column) Is DBNull.Value Then Return DefaultValue

            Return CInt(Me.DataReader(Column))
        End Function
        Public Function ReadString(ByVal Column As String) As String
            Return ReadString(Column, "")
        End Function

        Public Function ReadString(ByVal Column As String, ByVal DefaultValue As String) As String
            If Me.DataReader(Column) Is DBNull.Value Then Return DefaultValue
            Return CStr(Me.DataReader(Column))
        End Function
        ''' <summary>
        ''' Has no single-argument overload, so callers must always give the value to use for NULL.
        ''' </summary>
        Public Function ReadDateTime(ByVal Column As String, ByVal DefaultValue As Date) As Date
            If Me.DataReader(Column) Is DBNull.Value Then Return DefaultValue
            Return CDate(Me.DataReader(Column))
        End Function
        ''' <summary>
        ''' Returns a new reader that belongs to the caller and is separate from the shared
        ''' DataReader. The caller must close it, because until then the connection cannot run other
        ''' commands unless it allows multiple active result sets.
        ''' </summary>
        Public Function ExecuteReader() As SqlDataReader
            Try
                CheckConnection()
                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    Dim Result As SqlDataReader = Me._cm.ExecuteReader
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                    Return Result
                Else
                    Return Me._cm.ExecuteReader
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Written by ExecuteReaderInternal on the worker thread and returned by
        ''' ExecuteReaderAsync.
        ''' </summary>
        Dim ExecuteReaderResult As SqlDataReader = Nothing
        ''' <summary>
        ''' Passes the behavior flags through unchanged. With CommandBehavior.CloseConnection,
        ''' closing the reader closes the connection, and the next CheckConnection reopens it.
        ''' </summary>
        Public Function ExecuteReader(ByVal Behavior As CommandBehavior) As SqlDataReader
            Try
                CheckConnection()
                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    Dim Result As SqlDataReader = Me._cm.ExecuteReader(Behavior)
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                    Return Result
                Else
                    Return Me._cm.ExecuteReader(Behavior)
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Works like ExecuteScalarAsync: the caller blocks, polling every millisecond, until the
        ''' worker finishes. It then gets the reader or the worker's exception.
        ''' </summary>
        Public Function ExecuteReaderAsync() As SqlDataReader
            Try
                THR = New System.Threading.Thread(AddressOf ExecuteReaderInternal)
                THR.Start()

                Do While THR.IsAlive
                    System.Threading.Thread.Sleep(1)
                Loop

                If THRException IsNot Nothing Then
                    Throw THRException
                Else
                    Return ExecuteReaderResult
                End If
            Catch ex As Exception
                Throw ex
            Finally
                Me.iIsExecuting = False
                Me.THRCanceled = False
                Me.THRException = Nothing
            End Try
        End Function

        Private Sub ExecuteReaderInternal()
            Try
                CheckConnection()
                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    ExecuteReaderResult = Me._cm.ExecuteReader
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                Else
                    ExecuteReaderResult = Me._cm.ExecuteReader
                End If
            Catch ex As Exception
                Me.ExecuteReaderResult = Nothing
                ' An exception that follows Cancel is dropped, so the caller receives Nothing
                ' instead of an error.
                If Me.THRCanceled = False Then Me.THRException = ex
            Finally
                Me.THRCanceled = False
            End Try
        End Sub

#End Region

#Region "Data Storing and Casting "

#Region " In-Memory List "

        Public Function ExecuteList() As List(Of Integer)
            Return ExecuteList("ID")
        End Function

        ''' <summary>
        ''' Reads through the shared reader, so the list holds every row from its current position
        ''' to the end. A NULL in the column becomes -1, for example the rows 5, NULL, 8 give {5,
        ''' -1, 8}. The exhausted reader stays in place, so a second call returns an empty list
        ''' until CommandText is set again.
        ''' </summary>
        Public Function ExecuteList(ByVal Column As String) As List(Of Integer)
            Me.iIsExecuting = True

            Try
                Dim iReturn As New List(Of Integer)

                CheckConnection()
                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    Do While Me.Read
                        iReturn.Add(Me.Reader(Column, -1).ToString.ToInt32)
                    Loop
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                Else
                    Do While Me.Read
                        iReturn.Add(Me.Reader(Column, -1).ToString.ToInt32)
                    Loop
                End If

                Return iReturn
            Catch ex As Exception
                Throw ex
            Finally
                Me.iIsExecuting = False
            End Try
        End Function

#End Region

#Region " In-Memory Table Filling "

        ''' <summary>
        ''' Builds a DataTable whose columns come from the result's schema and whose rows hold all
        ''' returned values. When the Debugger is enabled the duration covers both passes
        ''' ExecuteTableInternal makes.
        ''' </summary>
        Public Function ExecuteTable(ByVal TableName As String) As DataTable
            Me.iIsExecuting = True
            Dim iReturn As DataTable = Nothing
            Try
                CheckConnection()
                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    iReturn = Me.ExecuteTableInternal(TableName)
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                Else
                    iReturn = Me.ExecuteTableInternal(TableName)
                End If

                Return iReturn
            Catch ex As Exception
                Throw ex
            Finally
                Me.iIsExecuting = False
            End Try
        End Function

        ''' <summary>
        ''' Refills an existing table in place, for example one bound to a grid, instead of building
        ''' a new one.
        ''' </summary>
        Public Sub ReloadTable(ByVal Table As DataTable)
            Me.iIsExecuting = True
            Try
                CheckConnection()
                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    Me.ReloadTableInternal(Table)
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                Else
                    Me.ReloadTableInternal(Table)
                End If
            Catch ex As Exception
                Throw ex
            Finally
                Me.iIsExecuting = False
            End Try
        End Sub

        ''' <summary>
        ''' The command runs twice: first with SchemaOnly, to create typed columns, then normally to
        ''' load the rows. The first reader must be closed before the second can open on the same
        ''' connection.
        ''' </summary>
        Private Function ExecuteTableInternal(ByVal TableName As String) As DataTable
            Dim DRead As SqlDataReader = Nothing
            Try
                DRead = Me._cm.ExecuteReader(CommandBehavior.SchemaOnly)
                Dim Schema As DataTable = DRead.GetSchemaTable()
                DRead.Close()
                Dim iReturn As New DataTable(TableName)
                For Each Row As DataRow In Schema.Rows
                    ' Each schema row gives a column name from its first field and a .NET type,
                    ' resolved by Type.GetType from another field's text.
                    iReturn.Columns.Add(Row(0).ToString, Type.GetType(Row(12).ToString))
                Next
                DRead = Me._cm.ExecuteReader
                ' One buffer sized to the field count is reused for every row. Rows.Add copies the
                ' values into a new DataRow, so overwriting the array on the next read does not
                ' change rows already added.
                Dim Valores(DRead.FieldCount - 1) As Object
                Do While DRead.Read()
                    DRead.GetValues(Valores)
                    iReturn.Rows.Add(Valores)
                Loop
                DRead.Close()

                Return iReturn
            Catch ex As Exception
                Throw ex
            Finally
                If DRead IsNot Nothing AndAlso Not DRead.IsClosed Then DRead.Close()
            End Try
        End Function

        ''' <summary>
        ''' The result's fields must match the table's columns in count and order, because each row
        ''' array is added positionally.
        ''' </summary>
        Private Sub ReloadTableInternal(ByRef Table As DataTable)
            Dim DRead As SqlDataReader = Nothing
            Try
                ' BeginLoadData suspends notifications, index upkeep and constraints during the
                ' bulk load. The old rows are cleared before the query runs, so a failure leaves
                ' the table empty.
                Table.BeginLoadData()
                Table.Rows.Clear()
                DRead = Me._cm.ExecuteReader
                Dim Valores(DRead.FieldCount - 1) As Object
                Do While DRead.Read()
                    DRead.GetValues(Valores)
                    Table.Rows.Add(Valores)
                Loop
                DRead.Close()
            Catch ex As Exception
                Throw ex
            Finally
                If DRead IsNot Nothing AndAlso Not DRead.IsClosed Then DRead.Close()
                ' EndLoadData runs in Finally so the table leaves load mode even after a failure.
                ' Constraints are checked again here and can throw.
                Table.EndLoadData()
            End Try
        End Sub

#End Region

#Region " In-Memory DataReader "

        Public Function ExecuteReaderRepeated(ByVal Attempts As Integer) As SqlDataReader
            Return ExecuteReaderRepeated(Attempts, 1)
        End Function

        ''' <summary>
        ''' A single attempt, so without an Attempts argument nothing is retried.
        ''' </summary>
        Public Function ExecuteReaderRepeated() As SqlDataReader
            Return ExecuteReaderRepeated(1, 1)
        End Function

        ''' <summary>
        ''' Checks the raw connection's State directly and replaces the wrapper when it is missing
        ''' or not Open. With Attempts = 3, a failing call is retried by recursion until Attempt
        ''' reaches 3, then rethrown.
        ''' </summary>
        Private Function ExecuteReaderRepeated(ByVal Attempts As Integer, ByVal Attempt As Integer) As SqlDataReader
            Me.iIsExecuting = True
            Try
                ' The connection is replaced here without going through CheckConnection. The
                ' Connection property holds the new wrapper, so Dispose releases it.
                If Me._cm.Connection Is Nothing Then
                    Me.Connection = New SQLConnection(Me.Source)
                Else
                    If Not Me._cm.Connection.State = ConnectionState.Open Then
                        Me.Connection = New SQLConnection(Me.Source)
                    End If
                End If
                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    Dim Result As SqlDataReader = Me._cm.ExecuteReader()
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                    Return Result
                Else
                    Return Me._cm.ExecuteReader()
                End If
            Catch ex As Exception
                If Attempt < Attempts Then
                    Return Me.ExecuteReaderRepeated(Attempts, Attempt + 1)
                Else
                    Throw ex
                End If
            Finally
                Me.iIsExecuting = False
            End Try
        End Function

#End Region
#End Region

        ''' <summary>
        ''' Does nothing until one of the thread-based methods has created THR. From then on it sets
        ''' the flag the worker checks and asks the server to stop whatever the inner command is
        ''' running.
        ''' </summary>
        Public Sub Cancel()
            If Me.THR IsNot Nothing Then
                Me.THRCanceled = True
                Me._cm.Cancel()
            End If
        End Sub

#Region " Paramters "

        ''' <summary>
        ''' Gives direct access to the inner command's parameters, for types or directions
        ''' AddParameter does not cover.
        ''' </summary>
        Public ReadOnly Property Parameters() As SqlParameterCollection
            Get
                Return Me._cm.Parameters
            End Get
        End Property


        Public Function AddParameter(ByVal Name As String, ByVal SqlDbType As System.Data.SqlDbType, ByVal Value As Object) As String
            Return AddParameter(Name, SqlDbType, Value, 0)
        End Function
        Public Function AddParameter(ByVal Name As String, ByVal SqlDbType As System.Data.SqlDbType, ByVal Value As Object, ByVal Size As Integer) As String
            If Not Name.StartsWith("@") Then Name = "@" & Name
            If Not Me._cm.Parameters.Contains(Name) Then
                If Size > 0 Then
                    Me._cm.Parameters.Add(Name, SqlDbType, Size)
                Else
                    Me._cm.Parameters.Add(Name, SqlDbType)
                End If

                Select Case SqlDbType
                    Case System.Data.SqlDbType.NVarChar
                        ' NVarChar values are passed through Utils.Strings.CorrectSQLStringRaw
                        ' together with Size before being stored. Other types store Nothing as
                        ' DBNull.Value so the parameter is sent as SQL NULL.
                        Me._cm.Parameters(Name).Value = Utils.Strings.CorrectSQLStringRaw(CStr(Value), Size)
                    Case Else
                        Me._cm.Parameters(Name).Value = If(Value Is Nothing, DBNull.Value, Value)
                End Select
            End If

            Return Name
        End Function

#End Region

        ''' <summary>
        ''' Hands the command, its duration and the caller captured at construction to
        ''' CommandHandler.HandleExecuteQuery, but only while the Debugger is enabled.
        ''' </summary>
        Private Sub RaiseSQLEvent(ByVal Duration As TimeSpan)
            If Me.Debugger.Enabled Then
                CommandHandler.HandleExecuteQuery(Me, Duration, Me.Debugger.CallerMethod)
            End If
        End Sub

        ''' <summary>
        ''' Treats every odd-numbered quote (the 1st, 3rd, 5th and so on) as the start of a literal
        ''' and adds N before it, unless the character just before it is N, n or another quote. For
        ''' example, "SELECT 'a', N'b'" has quotes at 7, 9, 13 and 15. Position 7 follows a space
        ''' and gets N; position 13 follows N and is left alone, giving "SELECT N'a', N'b'".
        ''' </summary>
        Private Function UnicodeQuery(ByVal qry As String) As String
            Dim Indices As New List(Of Integer)
            Dim i As Integer = 1
            For Each Coincidence As Match In System.Text.RegularExpressions.Regex.Matches(qry, "'")
                If i Mod 2 <> 0 Then
                    Indices.Add(Coincidence.Index)
                End If
                i += 1
            Next

            Dim CurrentPos As Integer = 0
            Dim Length As Integer = 0
            For Each Index As Integer In Indices
                Length = Index - CurrentPos
                UnicodeQuery &= qry.Substring(CurrentPos, Length)
                ' The quote test covers doubled quotes inside a literal: in 'it''s' the third
                ' quote is odd-numbered but follows a quote, so no N is added inside the string. A
                ' quote at position 0 or 1 fails the first test and is never prefixed.
                If CurrentPos + Length - 1 > 0 AndAlso
                    ((qry.Substring(CurrentPos + Length - 1, 1).Equals("N", StringComparison.InvariantCultureIgnoreCase) = False) And (qry.Substring(CurrentPos + Length - 1, 1).Equals("'", StringComparison.InvariantCultureIgnoreCase) = False)) Then
                    UnicodeQuery &= "N"
                End If
                CurrentPos = Index
            Next
            Indices.Clear()
            ' The function's own name serves as the result variable. It starts as Nothing and is
            ' built up by concatenation, with the text after the last literal start appended here.
            UnicodeQuery &= qry.Substring(CurrentPos, qry.Length - CurrentPos)
        End Function

#Region "Async Functions"

        ''' <summary>
        ''' Unlike the synchronous ExecuteNonQuery, the default is a single attempt.
        ''' </summary>
        Public Async Function ExecuteNonQueryAsync() As Task(Of Integer)
            Return Await ExecuteNonQueryAsync(1)
        End Function

        Public Async Function ExecuteNonQueryAsync(ByVal Attempts As Integer) As Task(Of Integer)
            Return Await ExecuteNonQueryAsync(Attempts, 1)
        End Function

        ''' <summary>
        ''' Follows the same transaction and rollback steps as the synchronous ExecuteNonQuery. A
        ''' failed attempt rolls back and disposes its transaction before the retry at the end
        ''' begins a new one.
        ''' </summary>
        Protected Async Function ExecuteNonQueryAsync(ByVal Attempts As Integer, ByVal Attempt As Integer) As Task(Of Integer)
            Me.iIsExecuting = True

            Dim iReturn As Integer = -1, Trans As SqlTransaction = Nothing
            Try

                Me.CheckConnection()

                If Me.TransactionEnabled AndAlso Me._cm.Transaction Is Nothing Then
                    Trans = Me._cm.Connection.BeginTransaction(Me.TransactionIsolationLevel)
                    Me._cm.Transaction = Trans
                End If

                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    iReturn = Await Me._cm.ExecuteNonQueryAsync()
                    Dim Finish As Date = Date.Now
                    Dim TS As TimeSpan = New TimeSpan(Finish.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                Else
                    iReturn = Await Me._cm.ExecuteNonQueryAsync()
                End If

                If Me.TransactionEnabled Then Trans.Commit()

                Return iReturn
            Catch ex As Exception
                If Me.TransactionEnabled AndAlso Trans IsNot Nothing Then Trans.Rollback()
                If Attempt >= Attempts Then Throw ex
                ' Otherwise the next attempt is awaited below, since Await cannot appear in Catch.
            Finally
                Me.iIsExecuting = False
                If Not Trans Is Nothing Then Trans.Dispose()
            End Try
            ' Reached only when an attempt failed and Attempt was below Attempts. With Attempts =
            ' 2, a failing first call continues here with Attempt 2, whose failure is thrown.
            Return Await ExecuteNonQueryAsync(Attempts, Attempt + 1)
        End Function


        Public Async Function ScalarInt32Async() As Task(Of Int32)
            Return Await ScalarInt32Async(0)
        End Function

        Public Async Function ScalarInt32Async(DefaultValue As Int32) As Task(Of Int32)
            Return Await ScalarInt32Async(DefaultValue, 3)
        End Function

        ''' <summary>
        ''' Converts the result the same way as ScalarInt32: NULL or no row gives the default, a bit
        ''' gives 1 or 0, and other types go through ToInt32.
        ''' </summary>
        Public Async Function ScalarInt32Async(DefaultValue As Int32, Attempts As Integer) As Task(Of Int32)
            Dim Result As Object = Await ScalarAsync(Attempts)

            If Result Is DBNull.Value Then
                Return DefaultValue
            Else
                If Result.GetType Is GetType(Boolean) Then
                    If CType(Result, Boolean) = True Then
                        Return 1
                    Else
                        Return 0
                    End If
                Else
                    Return Result.ToString.ToInt32
                End If
            End If
        End Function

        Public Async Function ScalarAsync(Attempts As Integer) As Task(Of Object)
            Return Await ScalarAsync(Attempts, 1)
        End Function

        Public Async Function ScalarAsync() As Task(Of Object)
            Return Await ScalarAsync(3, 1)
        End Function

        ''' <summary>
        ''' Awaits the provider's asynchronous scalar and maps a missing row to DBNull.Value, as the
        ''' synchronous path does.
        ''' </summary>
        Protected Async Function ScalarAsync(Attempts As Integer, Attempt As Integer) As Task(Of Object)
            Me.iIsExecuting = True

            Try

                CheckConnection()
                Dim iReturn As Object = Nothing

                If Me.Debugger.Enabled Then
                    Dim Start As Date = Date.Now
                    iReturn = Await Me._cm.ExecuteScalarAsync
                    Dim TS As TimeSpan = New TimeSpan(Date.Now.Ticks - Start.Ticks)
                    Me.RaiseSQLEvent(TS)
                Else
                    iReturn = Await Me._cm.ExecuteScalarAsync
                End If

                If iReturn Is Nothing Then
                    Return DBNull.Value
                Else
                    Return iReturn
                End If
            Catch ex As Exception
                If Attempt < Attempts Then
                    Thread.Sleep(100)
                    Return Me.ExecuteScalar(Attempts, Attempt + 1)
                Else
                    Throw ex
                End If
            Finally
                Me.iIsExecuting = False
            End Try
        End Function

#End Region

    End Class

End Namespace
