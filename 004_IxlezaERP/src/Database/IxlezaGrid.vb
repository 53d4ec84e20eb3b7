' Builds the T-SQL text that a grid runs for each band: a display query, a row count, a schema
' query and a reload of chosen records. A band may carry an IxlezaGridBandPreselection. Its query
' first fills a list of IDs into a table variable @IDs or a temp table #IDs, depending on its
' mode. The band's own selection then joins that list through the fragment returned by JoinTable.
' JoinTable remembers its last arguments, and GetRecordUpdateQry relies on them to turn the join
' back into a plain table reference, so JoinTable must run before records are reloaded.
' IxlezaGridBands disposes each band on Clear, and each band disposes its preselection.
Namespace Database
Public Class IxlezaGrid

    ''' <summary>
    ''' Holds the query that yields the preselected IDs and the mode that decides where the band's
    ''' queries store them. PreselectionID is the only column of the ID table, so the query should
    ''' return one integer column.
    ''' </summary>
    Public Class IxlezaGridBandPreselection
        Implements IDisposable

        Enum TempTableMode
            ''' <summary>
            ''' With _notset, or any value not listed, JoinTable returns only the bare table
            ''' reference, and the band's query builders fall back to the plain selection.
            ''' </summary>
            _notset = -1

            ''' <summary>
            ''' > For less than 1.000 records<br/>
            ''' > Using SQL Server Functions and memory table - will not reduce database disk I/O<br/>
            ''' </summary>
            ''' <remarks></remarks>
            MemoryTable = 0

            ''' <summary>
            ''' > For more than 1.000.000 records<br/>
            ''' > Reduces the disk I/O activity on tempdb<br/>
            ''' > Can cause the allocation page contention</br>
            ''' </summary>
            ''' <remarks></remarks>
            TempTable = 1

            ''' <summary>
            ''' > Same as temp table but with adding clustered index<br/>
            ''' > For more than 100.000 records<br/>
            ''' </summary>
            ''' <remarks></remarks>
            TempTableIndexed = 2
        End Enum

        Private _Mode As TempTableMode = TempTableMode._notset
        Private _Qry As String = ""
        ''' <summary>
        ''' The last arguments given to JoinTable. iTableAlias keeps the alias exactly as passed,
        ''' before JoinTable falls back to the table name.
        ''' </summary>
        Private iConnectToTable As String = ""
        Private iConnectByField As String = ""
        Private iTableAlias As String = ""

        Sub New(Qry As String, Mode As TempTableMode)
            Me.Qry = Qry
            Me.Mode = Mode
        End Sub

        Friend Property Mode As TempTableMode
            Get
                Return _Mode
            End Get
            Set(value As TempTableMode)
                _Mode = value
            End Set
        End Property

        Friend Property Qry As String
            Get
                Return _Qry
            End Get
            Set(value As String)
                _Qry = value
            End Set
        End Property

        ''' <summary>
        ''' Being a Default property, it can be read as preselection("Orders", "ID"). With no alias,
        ''' it uses the table name as the alias.
        ''' </summary>
        Default Public ReadOnly Property JoinTable(ConnectToTable As String, ConnectByField As String) As String
            Get
                Return JoinTable(ConnectToTable, ConnectByField, "")
            End Get
        End Property

        Default Public ReadOnly Property JoinTable(ConnectToTable As String, ConnectByField As String, TableAlias As String) As String
            Get
                ' These are stored before the alias fallback because GetRecordUpdateQry rebuilds
                ' the identical fragment from them later.
                iConnectToTable = ConnectToTable
                iConnectByField = ConnectByField
                iTableAlias = TableAlias

                If TableAlias.Length = 0 Then TableAlias = ConnectToTable

                Select Case Mode
                    Case TempTableMode.MemoryTable
                        ' Example with ConnectToTable "Orders", ConnectByField "ID" and no alias:
                        ' " @IDs IDs JOIN [Orders] Orders WITH (NOLOCK) ON [Orders].[ID] =
                        ' IDs.PreselectionID ". The ID list leads the join, so only preselected
                        ' rows of the table are read.
                        Return " @IDs IDs JOIN [" & ConnectToTable & "] " & TableAlias & " WITH (NOLOCK) ON [" & TableAlias & "].[" & ConnectByField & "] = IDs.PreselectionID "
                    Case TempTableMode.TempTable
                        ' Both temp table modes produce the same #IDs fragment. The indexed
                        ' variant differs only in the index that GetQueryDisplay creates.
                        Return " #IDs IDs JOIN [" & ConnectToTable & "] " & TableAlias & " WITH (NOLOCK) ON [" & TableAlias & "].[" & ConnectByField & "] = IDs.PreselectionID "
                    Case TempTableMode.TempTableIndexed
                        Return " #IDs IDs JOIN [" & ConnectToTable & "] " & TableAlias & " WITH (NOLOCK) ON [" & TableAlias & "].[" & ConnectByField & "] = IDs.PreselectionID "
                    Case Else
                        Return " [" & ConnectToTable & "] " & TableAlias & " "
                End Select

            End Get
        End Property

        Public ReadOnly Property GetRecordUpdateQry(Qry As String) As String
            Get
                ' Finds the join fragment for the current Mode and the stored arguments and
                ' replaces it with " [Table] alias ", so the query reads the table directly
                ' without the ID table. If the query does not contain that exact text, it is
                ' returned unchanged. Reading JoinTable here stores the same arguments again.
                Return Qry.Replace(JoinTable(iConnectToTable, iConnectByField, iTableAlias), " [" & iConnectToTable & "] " & iTableAlias & " ")
            End Get
        End Property

#Region "Cleaning"

        Private disposedValue As Boolean ' Pro zjištění nadbytečných volání

        ''' <summary>
        ''' Clears the query once. disposedValue makes later calls do nothing.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not disposedValue Then
                Qry = String.Empty
            End If
            disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub

#End Region

    End Class

    Public Class IxlezaGridBands
        Inherits List(Of IxlezaGrid.IxlezaGridBand)

        ''' <summary>
        ''' Shadows, not Overrides: bands are disposed only when Clear is called through a
        ''' IxlezaGridBands reference; through a List(Of IxlezaGridBand) reference the base
        ''' Clear runs alone.
        ''' </summary>
        Public Shadows Sub Clear()
            ' Each band's Dispose also disposes its preselection, so this runs before the items
            ' are removed.
            For Each band As IxlezaGrid.IxlezaGridBand In Me
                band.Dispose()
            Next
            MyBase.Clear()
        End Sub

    End Class

    Public Class IxlezaGridBand
        Implements IDisposable

        Public Sub New(QrySelection As String, QrySelectionWOConditions As String, QrySort As String)
            ' Delegates with no preselection, so every query builder uses QrySelection directly.
            Me.New(Nothing, QrySelection, QrySelectionWOConditions, QrySort)
        End Sub

        Public Sub New(Preselection As IxlezaGridBandPreselection, QrySelection As String, QrySelectionWOConditions As String, QrySort As String)
            ' The empty ParentColumn makes MainBand true for bands built this way.
            Me.New("MainBand", Preselection, QrySelection, QrySelectionWOConditions, QrySort, "")
        End Sub

        Public Sub New(Key As String, QrySelection As String, QrySelectionWOConditions As String, QrySort As String, ParentColumn As String)
            Me.New(Key, Nothing, QrySelection, QrySelectionWOConditions, QrySort, ParentColumn)
        End Sub

        Public Sub New(Key As String, Preselection As IxlezaGridBandPreselection, QrySelection As String, QrySelectionWOConditions As String, QryOrder As String, ParentColumn As String)
            Me.Key = Key
            Me.Preselection = Preselection
            Me.QrySelection = QrySelection
            ' An empty QrySelectionWOConditions falls back to QrySelection, so record reloads
            ' always have a query. The argument must not be Nothing, because .Length is read on
            ' it.
            Me.QrySelectionWOConditions = If(QrySelectionWOConditions.Length > 0, QrySelectionWOConditions, QrySelection)
            Me.ParentColumn = ParentColumn
            Me.QryOrder = QryOrder
        End Sub

        Public Function GetQueryScheme() As String
            If Preselection Is Nothing Then
                Return QrySelection
            Else
                Select Case Preselection.Mode
                    Case IxlezaGridBandPreselection.TempTableMode.MemoryTable
                        Return "DECLARE         @IDs table (PreselectionID int) " &
                               "INSERT INTO     @IDs (PreselectionID) " &
                               "                " & Preselection.Qry & " " &
                               "                " & QrySelection & " " &
                               "                "

                    Case IxlezaGridBandPreselection.TempTableMode.TempTable
                        ' Even in temp table mode the scheme declares a table variable. Every #IDs
                        ' in the selection is rewritten to @IDs so the batch needs no CREATE
                        ' TABLE.
                        Return "DECLARE         @IDs table (PreselectionID int) " &
                               "INSERT INTO     @IDs (PreselectionID) " &
                               "                " & Preselection.Qry & " " &
                               "                " & QrySelection.Replace("#IDs", "@IDs") & " " &
                               "                "

                    Case IxlezaGridBandPreselection.TempTableMode.TempTableIndexed
                        Return "DECLARE         @IDs table (PreselectionID int) " &
                               "INSERT INTO     @IDs (PreselectionID) " &
                               "                " & Preselection.Qry & " " &
                               "                " & QrySelection.Replace("#IDs", "@IDs") & " " &
                               "                "
                    Case Else
                        Return QrySelection

                End Select
            End If
        End Function

        Public Function GetQueryCount() As String

            Dim IndexColumnStr As String = IndexColumn

            ' A column name is bracketed, so "ID" becomes "[ID]". Only "*" is left bare, giving
            ' COUNT (*).
            If IndexColumn <> "*" Then IndexColumnStr = "[" & IndexColumn & "]" Else IndexColumnStr = If(IndexColumn, "")

            If Preselection Is Nothing Then
                Return "SELECT COUNT (" & IndexColumnStr & ") as TotalRows FROM (" & QrySelection & ") DTBL "
            Else
                Select Case Preselection.Mode
                    Case IxlezaGridBandPreselection.TempTableMode.MemoryTable
                        ' With a preselection, the count is taken over the ID list from
                        ' Preselection.Qry, not over QrySelection. TotalRows therefore means
                        ' preselected IDs, which is the set that paging in GetQueryDisplay slices.
                        Return "SELECT COUNT    (" & IndexColumnStr & ") as TotalRows FROM            (" & _
                               "                " & Preselection.Qry & " " & _
                               "                ) DTBL "
                    Case IxlezaGridBandPreselection.TempTableMode.TempTable
                        Return "SELECT COUNT    (" & IndexColumnStr & ") as TotalRows FROM            (" & _
                               "                " & Preselection.Qry & " " & _
                               "                ) DTBL "
                    Case IxlezaGridBandPreselection.TempTableMode.TempTableIndexed
                        Return "SELECT COUNT    (" & IndexColumnStr & ") as TotalRows FROM            (" & _
                               "                " & Preselection.Qry & " " & _
                               "                ) DTBL "

                    Case Else
                        Return "SELECT COUNT (" & IndexColumnStr & ") as TotalRows FROM (" & QrySelection & ") DTBL "

                End Select
            End If
        End Function

        ''' <summary>
        ''' Adds OPTION (recompile) to the display query, but only in MemoryTable mode.
        ''' </summary>
        Public Property OptionRecompile As Boolean = False
        Public Function GetQueryDisplay() As String
            Dim pPagingOrderBy As String = ""

            If PagingEnabled Then
                'Možnost stránkování<br/>
                'Výpočet může proběhnout pouze na <b>Auto-Increment ID</b><br/>
                'Nebude fungovat v kombinaci s HAVING<br/>
                'Nebude fungovat v kombinaci s UNION

                If LoadAllPages = False Then
                    'Konstrukce na načtení Vybrané stránky
                    pPagingOrderBy = " ORDER BY " & PagingSortColumn & " OFFSET " & (CurrentPage * PageSize) & " ROWS FETCH NEXT " & PageSize & " ROWS ONLY "
                Else
                    'Konstrukce na načtení Všech stránek
                    pPagingOrderBy = " ORDER BY " & PagingSortColumn & " OFFSET " & (CurrentPage * PageSize) & " ROWS FETCH NEXT " & TotalRows - (CurrentPage * PageSize) & " ROWS ONLY "
                End If
                'Kvůli stránkování se vynucuje řazení
                QryOrder = ""
            End If

            If Preselection Is Nothing Then

                ' Without a preselection, paging is applied to QrySelection itself, and
                ' PagingSortColumn must be a column of its result.
                Return QrySelection & " " &
                       If(QryOrder.Length >= 2, " ORDER BY " & QryOrder, "") &
                       pPagingOrderBy

            Else
                Select Case Preselection.Mode
                    Case IxlezaGridBandPreselection.TempTableMode.MemoryTable
                        ' With a preselection, paging is applied to Preselection.Qry, so only one
                        ' page of IDs enters @IDs, and the selection that joins them returns just
                        ' those rows.
                        Return "DECLARE         @IDs table (PreselectionID int) " &
                               "INSERT INTO     @IDs (PreselectionID) " &
                               "                " & Preselection.Qry & pPagingOrderBy & " " &
                               "                " & QrySelection & " " &
                               "                " & If(QryOrder.Length >= 2, "ORDER BY " & QryOrder, "") & " " &
                               "                " & If(OptionRecompile, "OPTION (recompile) ", " ")

                    Case IxlezaGridBandPreselection.TempTableMode.TempTable
                        Return "CREATE TABLE    #IDs (PreselectionID int) " &
                               "INSERT INTO     #IDs (PreselectionID) " &
                               "                " & Preselection.Qry & pPagingOrderBy & " " &
                               "                " & QrySelection & " " &
                               "                " & If(QryOrder.Length >= 2, "ORDER BY " & QryOrder, "") & " " &
                               "                "

                    Case IxlezaGridBandPreselection.TempTableMode.TempTableIndexed
                        ' The clustered index is created after the IDs are inserted and before the
                        ' selection that joins #IDs runs.
                        Return "CREATE TABLE    #IDs (PreselectionID int) " &
                               "INSERT INTO     #IDs (PreselectionID) " &
                               "                " & Preselection.Qry & pPagingOrderBy & " " &
                               "CREATE CLUSTERED  INDEX IDX_IDs ON #IDs(PreselectionID)  " &
                               "                " & QrySelection & " " &
                               "                " & If(QryOrder.Length >= 2, "ORDER BY " & QryOrder, "") & " " &
                               "                "

                    Case Else
                        Return QrySelection

                End Select
            End If
        End Function

        ''' <summary>
        ''' Lze použít jen jako Filtr vkládání dat, nikoli jako vkládací QRY.<br/>
        ''' Do variabilní podmínky -> Condition, je potřeba přidat filtr dle znaků.<br/>
        ''' Příklad: WHERE Nazev Like '%NazevRadku_B%'
        ''' </summary>
        Public Function GetQueryRecordUpdate(IDs As List(Of Integer), Optional ConditionColumn As String = "ID") As String
            ' Example: IDs 5, 7 and 9 give " (5,7,9)". An empty list gives " ()".
            Dim ConditionIDs As String = ""

            For Each Item As String In IDs
                ConditionIDs &= If(ConditionIDs.Length = 0, Item.ToString, "," & Item.ToString)
            Next

            ConditionIDs = " (" & ConditionIDs & ")"

            If Preselection Is Nothing Then
                If MainBand Then
                    ' The main band reloads only the rows whose ConditionColumn is in the list.
                    Return "SELECT * FROM (" & QrySelectionWOConditions & ") DTBL WHERE " & ConditionColumn & " IN " & ConditionIDs
                Else
                    ' A child band also reloads rows whose ParentColumn points to one of the IDs,
                    ' so children of changed parent records come back with them.
                    Return "SELECT * FROM (" & QrySelectionWOConditions & ") DTBL WHERE (" & ConditionColumn & " IN " & ConditionIDs & ") OR (" & ParentColumn & " IN " & ConditionIDs & ") "
                End If
            Else
                If MainBand Then
                    ' GetRecordUpdateQry removes the preselection join, so the rows are read even
                    ' when their IDs are no longer in the ID table. It uses the arguments of the
                    ' last JoinTable call on this preselection.
                    Return "SELECT * FROM (" & Preselection.GetRecordUpdateQry(QrySelectionWOConditions) & ") DTBL WHERE " & ConditionColumn & " IN " & ConditionIDs

                Else
                    Return "SELECT * FROM (" & Preselection.GetRecordUpdateQry(QrySelectionWOConditions) & ") DTBL WHERE (" & ConditionColumn & " IN " & ConditionIDs & ") OR (" & ParentColumn & " IN " & ConditionIDs & ") "

                End If
            End If
        End Function

        ''' <summary>
        ''' A band without a ParentColumn is the top-level band. Child bands name the column that
        ''' links them to their parent.
        ''' </summary>
        Public ReadOnly Property MainBand As Boolean
            Get
                If ParentColumn.Length = 0 Then Return True Else Return False
            End Get
        End Property

#Region "Public Properties"
        Public Property IndexColumn As String = "ID"
        Public Property Key As String = ""
        Public Property Preselection As IxlezaGridBandPreselection = Nothing
        Public Property QrySelection As String = ""
        Public Property QrySelectionWOConditions As String = ""
        Public Property ParentColumn As String = ""
        Public Property QryOrder As String = ""
        Public Property IndexCollection As SortedList(Of String, Integer) = New SortedList(Of String, Integer)
#End Region

        ''' <summary>
        ''' TotalRows is not computed here. It has to be assigned, for example from the result of
        ''' GetQueryCount, before RemainingRows, TotalPageCount or the LoadAllPages paging use it.
        ''' </summary>
        Public Property TotalRows As Integer = 0
        Public Property PageSize As Integer = 10000
        Public Property CurrentPage As Integer = 0
        Public Property PagingEnabled As Boolean = False
        Public Property PagingSortColumn As String = "ID"
        Public Property LoadAllPages As Boolean = False
        Public ReadOnly Property RemainingRows As Integer
            Get
                If PagingEnabled = False Then
                    'Načtení všech položek - bez stránkování
                    Return TotalRows
                Else
                    If LoadAllPages = True Then
                        Return TotalRows - (CurrentPage * PageSize)
                    Else
                        ' Example: TotalRows 25000, PageSize 10000. Page 2 leaves 5000, fewer than
                        ' a page, so 5000 is returned. Page 0 returns 10000.
                        If PageSize > TotalRows - (CurrentPage * PageSize) Then
                            Return TotalRows - (CurrentPage * PageSize)
                        Else
                            Return PageSize
                        End If
                    End If
                End If
            End Get
        End Property

        Public ReadOnly Property TotalPageCount As Integer
            Get
                ' Zero rows or fewer than one page still count as one page, so page navigation
                ' always has a page 0.
                If TotalRows = 0 Then
                    Return 1

                ElseIf TotalRows < PageSize Then
                    Return 1

                ElseIf TotalRows Mod PageSize = 0 Then
                    ' The division is exact in this branch. 20000 rows with PageSize 10000 give 2
                    ' pages.
                    Return TotalRows / PageSize

                Else
                    ' A partial last page adds one: 25000 \ 10000 = 2, plus 1 gives 3.
                    Return (TotalRows \ PageSize) + 1

                End If
            End Get
        End Property

#Region "Cleaning"

        Private disposedValue As Boolean ' Pro zjištění nadbytečných volání

        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not disposedValue Then
                ' The preselection is disposed with the band, so a preselection shared by several
                ' bands is emptied when the first of them is disposed.
                If Not Preselection Is Nothing Then Preselection.Dispose()
                QrySelection = String.Empty
                QrySelectionWOConditions = String.Empty
                ParentColumn = String.Empty
                QryOrder = String.Empty
                IndexCollection.Clear()
            End If
            disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub

#End Region

    End Class
End Class
End Namespace
