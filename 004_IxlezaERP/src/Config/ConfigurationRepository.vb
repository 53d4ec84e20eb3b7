' Caches the settings of the Z_SYSTEM_GLOBAL_SETTING table in two shared, process-wide lists: one
' for global rows (branch -1 or NULL) and one per branch. Derived configuration classes get typed
' getters and setters over those lists. LoadAllConfiguration fills the cache and sets Loaded;
' until then every getter reads the table directly through LoadValueSpecific. Setters only change
' the cache and mark entries Modified, and SaveAllConfiguration writes them back with one
' insert-or-update per entry. Branch reads fall back to the global value, while file and HTML
' settings skip the cache and merge branch and global rows per language.
Imports System.ComponentModel
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Beacon.Controler

Namespace Config

''' <summary>
''' Derived classes expose their settings as properties whose getters and setters call the protected
''' GetValue* and SetValue* methods with a numeric setting ID, and the instance's IDBranch picks
''' which list is used. The lists are Shared in this non-generic base, so every derived class shares
''' one cache and one key space of setting IDs.
''' </summary>
Public MustInherit Class ConfigurationRepository
    Inherits ConfigurationBase
#Region "------------------------------------------------------------------------------------------------------ STATIC"
    ''' <summary>
    ''' Global settings keyed by SET_ID. This list is also the lock object for both caches: every
    ''' read and write of either list happens inside SyncLock AllPropertiesList. The list object is
    ''' only ever cleared, never replaced, so the lock stays the same object.
    ''' </summary>
    Private Shared AllPropertiesList As New System.Collections.Generic.SortedList(Of Long, StoredValue) 'Global
    ''' <summary>
    ''' Branch overrides: the outer key is the branch ID and the inner key is SET_ID. Inner lists
    ''' are created on first use by the loaders and setters. A branch with no rows has no entry
    ''' here, and lookups go straight to the global list.
    ''' </summary>
    Private Shared AllPropertiesListByBranch As New System.Collections.Generic.SortedList(Of Integer, System.Collections.Generic.SortedList(Of Long, StoredValue)) 'Organized by Branch
    ''' <summary>
    ''' Becomes True only after LoadAllConfiguration or ReloadConfigurationAsync reads both queries
    ''' without error. While it is False, getters query the table on every call and
    ''' SaveAllConfiguration throws.
    ''' </summary>
    Public Shared Loaded As Boolean = False
#End Region

#Region "------------------------------------------------------------------------------------------------------ EVENTS"
    ''' <summary>
    ''' Raised only by the instance wrappers SaveConfiguration and LoadConfiguration. The Shared
    ''' methods they call cannot raise instance events, so callers of the Shared methods get no
    ''' notification from these.
    ''' </summary>
    Protected Event ConfigurationSaved()
    Protected Event ConfigurationLoaded()
#End Region

#Region "------------------------------------------------------------------------------------------------------ SPECIFIC PROPS"
    ''' <summary>
    ''' When True, every SetValue* call removes the setting from the current scope's list instead of
    ''' storing the value. Assigning any value to a property then resets it to whatever the fallback
    ''' provides.
    ''' </summary>
    <Browsable(False), InternalProperty()> _
    Public Property ResetPropertyMode As Boolean = False
    ''' <summary>
    ''' -1 selects the global list; any other value selects that branch's list, with reads falling
    ''' back to global. In edit mode each assignment re-runs SetAllPropertiesAttribute, so the set
    ''' of browsable properties follows the chosen scope.
    ''' </summary>
    <Browsable(False), InternalProperty()> _
    Public Property IDBranch As Integer
        Set(value As Integer)
            iIDBranch = value
            ' EditMode comes from the base class; outside edit mode the browsable flags are left
            ' as they were.
            If EditMode Then SetAllPropertiesAttribute()
        End Set
        Get
            Return iIDBranch
        End Get
    End Property
    ''' <summary>
    ''' -1 by default, so a new instance reads and writes global settings until a branch is
    ''' assigned.
    ''' </summary>
    Private iIDBranch As Integer = -1

    ''' <summary>
    ''' Looks only at attributes declared on the runtime type itself, because inherit is False. A
    ''' ConfigurableByBranch attribute on a base class alone therefore does not count.
    ''' </summary>
    <Browsable(False), InternalProperty()> _
    Public ReadOnly Property ConfigurableByBranch As Boolean
        Get
            If Me.GetType.GetCustomAttributes(GetType(ConfigurableByBranch), False).Length > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' Decides per property whether it is browsable by writing the non-public field of its
    ''' BrowsableAttribute through reflection. IDBranch and ConfigurableByBranch are always hidden,
    ''' and properties marked InternalProperty are hidden. With a branch selected, only properties
    ''' carrying ConfigurableByBranch are shown; with the global scope (-1), all remaining
    ''' properties are shown. Example: with IDBranch 5 a property without ConfigurableByBranch is
    ''' hidden, and setting IDBranch back to -1 shows it again.
    ''' </summary>
    Private Sub SetAllPropertiesAttribute()
        Dim pis() As System.Reflection.PropertyInfo = Me.GetType.GetProperties
        For Each pi As System.Reflection.PropertyInfo In pis
            ' TypeDescriptor supplies the attribute collection whose BrowsableAttribute is
            ' changed; a PropertyInfo that TypeDescriptor does not report is skipped.
            Dim pd = ComponentModel.TypeDescriptor.GetProperties(Me)(pi.Name)
            If Not pd Is Nothing Then
                ' The two scope properties themselves fall to the Else part below and are always
                ' forced to hidden.
                If pd.DisplayName <> "IDBranch" And pd.DisplayName <> "ConfigurableByBranch" Then
                    Dim CBB As ConfigurableByBranch = pd.Attributes(GetType(ConfigurableByBranch))
                    Dim ba As System.ComponentModel.BrowsableAttribute = pd.Attributes(GetType(System.ComponentModel.BrowsableAttribute))
                    ' InternalProperty takes precedence over ConfigurableByBranch, so such a
                    ' property stays hidden in every scope.
                    If Not pd.Attributes(GetType(InternalPropertyAttribute)) Is Nothing Then
                        ' GetField searches instance and static, public and non-public members
                        ' while ignoring case. If no matching field is found, the flag is left
                        ' unchanged.
                        Dim fi = ba.GetType.GetField("Browsable", Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                        If Not fi Is Nothing Then
                            fi.SetValue(ba, False)
                        End If
                    ElseIf Me.IDBranch <> -1 Then
                        If Not CBB Is Nothing Then
                            Dim fi = ba.GetType.GetField("Browsable", Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                            If Not fi Is Nothing Then
                                fi.SetValue(ba, True)
                            End If
                        Else
                            Dim fi = ba.GetType.GetField("Browsable", Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                            If Not fi Is Nothing Then
                                fi.SetValue(ba, False)
                            End If
                        End If
                    Else
                        ' Global scope: every property that is neither internal nor one of the two
                        ' scope properties is shown.
                        Dim fi = ba.GetType.GetField("Browsable", Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                        If Not fi Is Nothing Then
                            fi.SetValue(ba, True)
                        End If
                    End If
                Else
                    Dim ba As System.ComponentModel.BrowsableAttribute = pd.Attributes(GetType(System.ComponentModel.BrowsableAttribute))
                    Dim fi = ba.GetType.GetField("Browsable", Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                    If Not fi Is Nothing Then
                        fi.SetValue(ba, False)
                    End If
                End If
            End If
        Next
    End Sub
#End Region

#Region "------------------------------------------------------------------------------------------------------ SHARED"
    ''' <summary>
    ''' Refills the shared cache and then raises ConfigurationLoaded. The event is raised even when
    ''' loading failed, because LoadAllConfiguration logs errors instead of throwing; only Loaded
    ''' tells whether it worked.
    ''' </summary>
    Public Sub LoadConfiguration()
        Call LoadAllConfiguration()
        RaiseEvent ConfigurationLoaded()
    End Sub

    ''' <summary>
    ''' Rebuilds both caches from scratch with two queries, one for global rows and one for branch
    ''' rows, and holds the cache lock for the whole read. SQL maps a NULL SET_VALUE to an empty
    ''' string, and ToString turns DBNull in SET_VALUE_N and XML_Configuration into empty strings,
    ''' so no StoredValue built here holds Nothing. Errors are logged and swallowed: Loaded keeps
    ''' its earlier value, and the lists keep whatever was read before the failure.
    ''' </summary>
    Public Shared Sub LoadAllConfiguration()
        Try
            SyncLock AllPropertiesList
            Using c As New SQLClient.SQLCommand
                Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                ' Cleared before the query runs, so values set in memory but not yet saved are
                ' discarded.
                AllPropertiesList.Clear()
                c.CommandText = "SELECT isnull(SET_BranchID,-1) as BranchID, SET_ID, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N, XML_Configuration  From Z_SYSTEM_GLOBAL_SETTING with (nolock) WHERE SET_ID is not null AND isnull(SET_BranchID,-1) = -1 "
                dr = c.ExecuteReader
                Do While dr.Read
                    ' If the table holds several global rows with the same SET_ID, the first row
                    ' read is kept and the later ones are ignored.
                    If Not AllPropertiesList.ContainsKey(CLng(dr("SET_ID"))) Then
                        AllPropertiesList.Add(CLng(dr("SET_ID")), New StoredValue(CLng(dr("SET_ID")), CStr(dr("SET_VALUE")), dr("SET_VALUE_N").ToString.Trim, dr("XML_Configuration").ToString))
                    End If
                Loop
                dr.Close()
                ' Cleared only after the global read succeeded, so an exception in the first query
                ' leaves the old branch lists in place.
                AllPropertiesListByBranch.Clear()
                c.CommandText = "SELECT isnull(SET_BranchID,-1) as BranchID, SET_ID, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N, XML_Configuration  From Z_SYSTEM_GLOBAL_SETTING with (nolock) WHERE SET_ID is not null AND isnull(SET_BranchID,-1) != -1 "
                dr = c.ExecuteReader
                Do While dr.Read
                    ' BranchID is never -1 here because the WHERE clause excludes it; rows with a
                    ' NULL branch were already taken as global by the first query.
                    Dim IDBranch As Integer = CInt(dr("BranchID"))
                    Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
                    If AllPropertiesListByBranch.ContainsKey(IDBranch) Then
                        ListByBranch = AllPropertiesListByBranch(IDBranch)
                    Else
                        ListByBranch = New SortedList(Of Long, StoredValue)
                        AllPropertiesListByBranch.Add(IDBranch, ListByBranch)
                    End If
                    ' Duplicate rows for the same branch and SET_ID are handled the same way: the
                    ' first one read is kept.
                    If Not ListByBranch.ContainsKey(CLng(dr("SET_ID"))) Then
                        ListByBranch.Add(CLng(dr("SET_ID")), New StoredValue(CLng(dr("SET_ID")), CStr(dr("SET_VALUE")), dr("SET_VALUE_N").ToString.Trim, dr("XML_Configuration").ToString))
                    End If
                Loop
                dr.Close()
            End Using
            End SyncLock
            ' Reached only after both readers finished; an exception skips it.
            Loaded = True
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Runs ReloadConfigurationAsync on a new thread and returns at once, so callers cannot wait
    ''' for it, and its errors are only logged. Getters and setters on other threads block on the
    ''' cache lock until the refresh ends.
    ''' </summary>
    Public Shared Sub ReloadConfiguration()
        Dim t As New System.Threading.Thread(AddressOf ReloadConfigurationAsync)
        t.Start()
    End Sub
    
    ''' <summary>
    ''' Refreshes the caches in place rather than clearing them. Existing StoredValue objects are
    ''' kept, with Value and ValueN overwritten and Modified reset, and IDs not yet cached are
    ''' added. Entries no longer in the table stay in the cache. An existing entry keeps its cached
    ''' ValueXML, because only newly added entries take XML_Configuration. Unsaved changes to IDs
    ''' that are present in the table are overwritten.
    ''' </summary>
    Public Shared Sub ReloadConfigurationAsync()
        Try
            SyncLock AllPropertiesList
            Using c As New SQLClient.SQLCommand
                Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                c.CommandText = "SELECT SET_ID, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N, XML_Configuration  From Z_SYSTEM_GLOBAL_SETTING with (nolock) WHERE SET_ID is not null AND isnull(SET_BranchID,-1) = -1 "
                dr = c.ExecuteReader
                Do While dr.Read
                    If AllPropertiesList.ContainsKey(CLng(dr("SET_ID"))) Then
                        With AllPropertiesList(CLng(dr("SET_ID")))
                            ' Reset so that a later ModifiedOnly save does not write back a value
                            ' that was just read from the table.
                            .Modified = False
                            .Value = CStr(dr("SET_VALUE"))
                            .ValueN = dr("SET_VALUE_N").ToString.Trim
                        End With
                    Else
                        AllPropertiesList.Add(CLng(dr("SET_ID")), New StoredValue(CLng(dr("SET_ID")), CStr(dr("SET_VALUE")), dr("SET_VALUE_N").ToString.Trim, dr("XML_Configuration").ToString))
                    End If
                Loop
                dr.Close()
                c.CommandText = "SELECT isnull(SET_BranchID,-1) as BranchID, SET_ID, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N, XML_Configuration  From Z_SYSTEM_GLOBAL_SETTING with (nolock) WHERE SET_ID is not null AND isnull(SET_BranchID,-1) != -1 "
                dr = c.ExecuteReader
                Do While dr.Read
                    Dim IDBranch As Integer = CInt(dr("BranchID"))
                    Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
                    If AllPropertiesListByBranch.ContainsKey(IDBranch) Then
                        ListByBranch = AllPropertiesListByBranch(IDBranch)
                    Else
                        ListByBranch = New SortedList(Of Long, StoredValue)
                        AllPropertiesListByBranch.Add(IDBranch, ListByBranch)
                    End If
                    If ListByBranch.ContainsKey(CLng(dr("SET_ID"))) Then
                        With ListByBranch(CLng(dr("SET_ID")))
                            .Modified = False
                            .Value = CStr(dr("SET_VALUE"))
                            .ValueN = dr("SET_VALUE_N").ToString.Trim
                        End With
                    Else
                        ListByBranch.Add(CLng(dr("SET_ID")), New StoredValue(CLng(dr("SET_ID")), CStr(dr("SET_VALUE")), dr("SET_VALUE_N").ToString.Trim, dr("XML_Configuration").ToString))
                    End If
                Loop
                dr.Close()
            End Using
            End SyncLock
            Loaded = True
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Read-through used by the getters while Loaded is False. For IDBranch above 0 it first
    ''' returns the branch row if one exists, then the global row (branch NULL or -1). If neither
    ''' exists, it builds a StoredValue with DefaultVal in all three text fields. Example: ID 12
    ''' with no rows and DefaultVal "5" gives Value, ValueN and ValueXML all equal to "5". Errors
    ''' are logged and thrown on to the calling getter.
    ''' </summary>
    Protected Function LoadValueSpecific(ID As Long, DefaultVal As String) As StoredValue
        Try
            Using c As New SQLClient.SQLCommand
                Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                ' IDBranch 0 skips the branch query, so only the global row is read.
                If IDBranch > 0 Then
                    c.CommandText = "SELECT SET_ID, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N,XML_Configuration  From Z_SYSTEM_GLOBAL_SETTING with (nolock) WHERE SET_ID =" & ID & " AND isnull(SET_BranchID,-1) = " & IDBranch
                    dr = c.ExecuteReader
                    If dr.Read Then
                        Return New StoredValue(CLng(dr("SET_ID")), CStr(dr("SET_VALUE")), dr("SET_VALUE_N").ToString.Trim, dr("XML_Configuration").ToString)
                    End If
                    ' The branch reader is closed so that the same command can run the global
                    ' query next.
                    dr.Close()
                End If
                c.CommandText = "SELECT SET_ID, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N,XML_Configuration  From Z_SYSTEM_GLOBAL_SETTING with (nolock) WHERE SET_ID =" & ID & " AND isnull(SET_BranchID,-1) = -1 "
                dr = c.ExecuteReader
                If dr.Read Then
                    Return New StoredValue(CLng(dr("SET_ID")), CStr(dr("SET_VALUE")), dr("SET_VALUE_N").ToString.Trim, dr("XML_Configuration").ToString)
                End If
                Return New StoredValue(ID, DefaultVal, DefaultVal, DefaultVal)
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes the shared cache and raises ConfigurationSaved only when SaveAllConfiguration returns
    ''' without throwing.
    ''' </summary>
    Public Sub SaveConfiguration(ByVal ModifiedOnly As Boolean)
        SaveAllConfiguration(ModifiedOnly)
        RaiseEvent ConfigurationSaved()
    End Sub

    ''' <summary>
    ''' Writes cached entries back to the table: first the global entries, then each branch's
    ''' entries. With ModifiedOnly False every cached entry is written. Each entry runs its own IF
    ''' NOT EXISTS insert-or-update batch, so a failure part-way leaves the earlier entries saved.
    ''' The cache lock is held for the whole save, so getters and setters on other threads wait.
    ''' </summary>
    Public Shared Sub SaveAllConfiguration(ByVal ModifiedOnly As Boolean)
        ' Checked before the Try, so this exception skips the Finally and raises no change event.
        ' It stops a save from a cache that neither loader has filled.
        If Not Loaded Then Throw New Exception("Configuration not loaded! Can't save non-loaded configurations.")
        Try
            SyncLock AllPropertiesList
            Using c As New SQLClient.SQLCommand
                ' Setters need the same lock, so the key collection cannot change while it is
                ' being enumerated here.
                For Each Key As Long In AllPropertiesList.Keys
                    If AllPropertiesList(Key).Modified Or Not ModifiedOnly Then
                        ' The same command object serves every entry, so the previous entry's
                        ' parameters must be removed first.
                        c.Parameters.Clear()
                        c.AddParameter("@Text", SqlDbType.NVarChar, AllPropertiesList(Key).Value.Left(250))
                        c.AddParameter("@TextN", SqlDbType.NText, AllPropertiesList(Key).ValueN)
                        c.AddParameter("@TextXML", SqlDbType.NText, AllPropertiesList(Key).ValueXML)
                        ' The lookup and the update both use isnull(SET_BranchID,-1)=-1, so an
                        ' existing row with a NULL branch counts as global and is updated in
                        ' place. A new global row is inserted with branch -1.
                        c.CommandText = "               IF NOT EXISTS(SELECT * FROM Z_SYSTEM_GLOBAL_SETTING WHERE  SET_ID=" & Key & " AND isnull(SET_BranchID,-1)=-1)" & _
                                        " BEGIN " & _
                                        vbTab & vbTab & "INSERT INTO Z_SYSTEM_GLOBAL_SETTING (SET_ID,SET_VALUE,SET_VALUE_N,XML_Configuration,SET_BranchID) " & _
                                        " " & vbTab & vbTab & "SELECT " & Key & ", @Text, @TextN,@TextXML, -1" & _
                                        " END ELSE" & _
                                        vbTab & "BEGIN " & _
                                        vbTab & vbTab & "UPDATE Z_SYSTEM_GLOBAL_SETTING " & _
                                        vbTab & vbTab & "SET" & vbTab & vbTab & "SET_VALUE = @Text, " & _
                                        vbTab & vbTab & vbTab & vbTab & "SET_VALUE_N = @TextN, " & _
                                        vbTab & vbTab & vbTab & vbTab & "XML_Configuration = @TextXML " & _
                                        vbTab & vbTab & "WHERE" & vbTab & "SET_ID=" & Key & " AND                isnull(SET_BranchID,-1)= -1" & _
                                        " END "
                        c.ExecuteNonQuery(3)
                    End If
                Next
                ' Branch rows are matched on SET_BranchID directly, and new rows are inserted with
                ' the branch ID the list is keyed by.
                For Each IDBranch As Integer In AllPropertiesListByBranch.Keys
                    Dim ListByBranch As SortedList(Of Long, StoredValue) = AllPropertiesListByBranch(IDBranch)
                    For Each Key As Long In ListByBranch.Keys
                        If ListByBranch(Key).Modified Or Not ModifiedOnly Then
                            c.Parameters.Clear()
                            c.AddParameter("@Text", SqlDbType.NVarChar, ListByBranch(Key).Value.Left(250))
                            c.AddParameter("@TextN", SqlDbType.NText, ListByBranch(Key).ValueN)
                            c.AddParameter("@TextXML", SqlDbType.NText, ListByBranch(Key).ValueXML)
                            c.CommandText = "IF NOT EXISTS(SELECT * FROM Z_SYSTEM_GLOBAL_SETTING WHERE  SET_ID=" & Key & " AND isnull(SET_BranchID,-1)=" & IDBranch & ")" & _
                                            " BEGIN " & _
                                            vbTab & vbTab & "INSERT INTO Z_SYSTEM_GLOBAL_SETTING (SET_ID,SET_VALUE,SET_VALUE_N,XML_Configuration,SET_BranchID) " & _
                                            " " & vbTab & vbTab & "SELECT " & Key & ", @Text, @TextN,@TextXML, " & IDBranch & _
                                            " END ELSE" & _
                                            vbTab & "BEGIN " & _
                                            vbTab & vbTab & "UPDATE Z_SYSTEM_GLOBAL_SETTING " & _
                                            vbTab & vbTab & "SET" & vbTab & vbTab & "SET_VALUE = @Text, " & _
                                            vbTab & vbTab & vbTab & vbTab & "SET_VALUE_N = @TextN, " & _
                                            vbTab & vbTab & vbTab & vbTab & "XML_Configuration = @TextXML " & _
                                            vbTab & vbTab & "WHERE" & vbTab & "SET_ID=" & Key & " AND                SET_BranchID=" & IDBranch & _
                                            " END "
                            c.ExecuteNonQuery(3)
                        End If
                    Next
                Next
            End Using
            End SyncLock
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs after a successful save and after a failed one alike, once the Loaded check has
            ' passed.
            UIPublic.AddEvent(Beacon.Events._ConfigurationChanged)
        End Try
    End Sub

    ''' <summary>
    ''' Empties both caches under the lock. Loaded stays True, so afterwards each getter finds no
    ''' entry and returns its default instead of reading the table. This method deletes no rows from
    ''' the table; with Permanent it only runs a ModifiedOnly save over the lists as they are after
    ''' clearing.
    ''' </summary>
    Public Shared Sub ResetToDefault(ByVal Permanent As Boolean)
        SyncLock AllPropertiesList
            AllPropertiesList.Clear()
            AllPropertiesListByBranch.Clear()
        End SyncLock
        If Permanent Then SaveAllConfiguration(True)
    End Sub
#End Region

#Region "------------------------------------------------------------------------------------------------------ Set SESSION"
    ''' <summary>
    ''' Stores Val.ToString in Value for the current scope. Like every setter here it only changes
    ''' the cache and marks the entry Modified; nothing reaches the table until SaveAllConfiguration
    ''' runs. An entry created here starts with empty ValueN and ValueXML.
    ''' </summary>
    Protected Sub SetValueInteger(ByVal ID As Long, ByVal Val As Integer)
        ' In reset mode the value is ignored and the entry is removed. The next read then falls
        ' back to the global entry or to the getter's default.
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).Value = Val.ToString
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, Val.ToString, "", ""))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            ' The branch's list is created on demand, so the first override for a branch works
            ' even if the load found no rows for it.
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).Value = Val.ToString
            Else
                ListByBranch.Add(ID, New StoredValue(ID, Val.ToString, "", ""))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Stores "1" for True and "0" for False, which is the form GetValueBoolean reads back.
    ''' </summary>
    Protected Sub SetValueBoolean(ByVal ID As Long, ByVal Val As Boolean)
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).Value = If(Val = True, "1", "0")
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, If(Val = True, "1", "0"), "", ""))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).Value = If(Val = True, "1", "0")
            Else
                ListByBranch.Add(ID, New StoredValue(ID, If(Val = True, "1", "0"), "", ""))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Only Value changes; an existing entry keeps its ValueN and ValueXML.
    ''' </summary>
    Protected Sub SetValueString(ByVal ID As Long, ByVal Val As String)
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).Value = Val
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, Val, "", ""))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).Value = Val
            Else
                ListByBranch.Add(ID, New StoredValue(ID, Val, "", ""))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Writes ValueN, which SaveAllConfiguration sends to SET_VALUE_N as NText; an existing entry
    ''' keeps its Value.
    ''' </summary>
    Protected Sub SetValueNString(ByVal ID As Long, ByVal Val As String)
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).ValueN = Val
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, "", Val, ""))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).ValueN = Val
            Else
                ListByBranch.Add(ID, New StoredValue(ID, "", Val, ""))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Writes ValueXML, which SaveAllConfiguration sends to XML_Configuration; an existing entry
    ''' keeps its other two texts.
    ''' </summary>
    Protected Sub SetValueXML(ByVal ID As Long, ByVal Val As String)
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).ValueXML = Val
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, "", "", Val))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).ValueXML = Val
            Else
                ListByBranch.Add(ID, New StoredValue(ID, "", "", Val))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    Protected Sub SetValueDouble(ByVal ID As Long, ByVal Val As Double)
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).Value = Val.ToString
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, Val.ToString, "", ""))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).Value = Val.ToString
            Else
                ListByBranch.Add(ID, New StoredValue(ID, Val.ToString, "", ""))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Converts Val to a Date and stores it as text in SQLClient.Utils.DateTime.SQLPattern.
    ''' GetValueDate parses that text back with SQLPatterns.
    ''' </summary>
    Protected Sub SetValueDate(ByVal ID As Long, ByVal Val As Object)
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            Dim dtTemp As Date = NSCore.Culture.DateTime.ToDate(Val)
            Dim strVal As String = dtTemp.ToString(SQLClient.Utils.DateTime.SQLPattern)
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).Value = strVal
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, strVal, "", ""))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            Dim dtTemp As Date = NSCore.Culture.DateTime.ToDate(Val)
            Dim strVal As String = dtTemp.ToString(SQLClient.Utils.DateTime.SQLPattern)
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).Value = strVal
            Else
                ListByBranch.Add(ID, New StoredValue(ID, strVal, "", ""))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Joins the non-empty items into ValueN with the separator "##||##", dropping empty strings.
    ''' Example: {"a", "", "b"} becomes "a##||##b", and an empty list stores an empty string. A
    ''' Nothing list makes the loop throw before anything is stored.
    ''' </summary>
    Protected Sub SetValueStringList(ByVal ID As Long, ByVal Value As System.Collections.Generic.List(Of String))
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        Dim strVal As String = ""
        For Each si As String In Value
            If si.Length > 0 Then
                If strVal.Length = 0 Then
                    strVal = strVal & si
                Else
                    strVal = strVal & "##||##" & si
                End If
            End If
        Next
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).ValueN = strVal
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, "", strVal, ""))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).ValueN = strVal
            Else
                ListByBranch.Add(ID, New StoredValue(ID, "", strVal, ""))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Converts each enum member to its Integer value and delegates, so reset mode and storage
    ''' follow SetValueIntegerList; SetValueCurrencyList works the same way.
    ''' </summary>
    Protected Sub SetValueLanguageList(ByVal ID As Long, ByVal Value As System.Collections.Generic.List(Of NSCore.Culture.Languages))
        Dim vals As New List(Of Integer)
        For Each val As Integer In Value
            vals.Add(val)
        Next
        SetValueIntegerList(ID, vals)
    End Sub
    Protected Sub SetValueCurrencyList(ByVal ID As Long, ByVal Value As System.Collections.Generic.List(Of NSCore.Culture.Currencies))
        Dim vals As New List(Of Integer)
        For Each val As Integer In Value
            vals.Add(val)
        Next
        SetValueIntegerList(ID, vals)
    End Sub
    ''' <summary>
    ''' Joins the integers into ValueN with "|". Example: {3, 7} becomes "3|7". An empty list stores
    ''' an empty string, which reads back as an empty list.
    ''' </summary>
    Protected Sub SetValueIntegerList(ByVal ID As Long, ByVal Value As System.Collections.Generic.List(Of Integer))
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        Dim strVal As String = ""
        For Each i As Integer In Value
            If strVal.Length = 0 Then
                strVal = strVal & i
            Else
                strVal = strVal & "|" & i
            End If
        Next
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).ValueN = strVal
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, "", strVal, ""))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).ValueN = strVal
            Else
                ListByBranch.Add(ID, New StoredValue(ID, "", strVal, ""))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Encodes each entry as the language's integer code, then "{#&amp;#}", the text and "{#|#}",
    ''' in the SortedList's key order. Example: a key with code 1 and text "Hi" gives
    ''' "1{#&amp;#}Hi{#|#}". An empty list stores an empty string.
    ''' </summary>
    Protected Sub SetValueLocalizedString(ByVal ID As Long, ByVal Value As System.Collections.Generic.SortedList(Of NSCore.Culture.Languages, String))
        If ResetPropertyMode Then
            Call ResetProperty(ID)
            Exit Sub
        End If
        Dim val As String = ""
        For Each i As NSCore.Culture.Languages In Value.Keys
            val = val & CInt(i) & "{#&#}" & Value(i) & "{#|#}"
        Next
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList(ID).ValueN = val
            Else
                AllPropertiesList.Add(ID, New StoredValue(ID, "", val, ""))
            End If
            AllPropertiesList(ID).Modified = True
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            Else
                ListByBranch = New SortedList(Of Long, StoredValue)
                AllPropertiesListByBranch.Add(Me.IDBranch, ListByBranch)
            End If
            If ListByBranch.ContainsKey(ID) Then
                ListByBranch(ID).ValueN = val
            Else
                ListByBranch.Add(ID, New StoredValue(ID, "", val, ""))
            End If
            ListByBranch(ID).Modified = True
        End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Removes the entry from the current scope only. A branch reset leaves the global entry in
    ''' place, so the branch then reads the global value. SaveAllConfiguration walks only the
    ''' entries still in the cache, so a removal does not change the table.
    ''' </summary>
    Protected Sub ResetProperty(ID As Long)
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            If AllPropertiesList.ContainsKey(ID) Then
                AllPropertiesList.Remove(ID)
            End If
        Else
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then
                Dim ListByBranch As SortedList(Of Long, StoredValue) = AllPropertiesListByBranch(Me.IDBranch)
                If ListByBranch.ContainsKey(ID) Then
                    ListByBranch.Remove(ID)
                End If
            End If
        End If
        End SyncLock
    End Sub
#End Region

#Region "------------------------------------------------------------------------------------------------------ Get SESSION"
    ''' <summary>
    ''' GetValue returns either the cached Value string or DefaultVal itself, and both go through
    ''' ToString and ToInt32.
    ''' </summary>
    Protected Function GetValueInteger(ByVal ID As Long, Optional ByVal DefaultVal As Integer = 0) As Integer
        Return Me.GetValue(ID, DefaultVal).ToString.ToInt32
    End Function
    ''' <summary>
    ''' Reads file settings straight from Z_SYSTEM_GLOBAL_Setting_Files, bypassing the cache and
    ''' Loaded. For IDBranch above 0, the branch rows are added first with Inherited False. Global
    ''' rows are then added only for languages the branch did not supply, marked Inherited when a
    ''' branch was asked for. Example: a branch row for language 1 and global rows for languages 1
    ''' and 2 give the branch's language 1 item plus the global language 2 item flagged Inherited.
    ''' Errors are logged, and the File built so far is returned.
    ''' </summary>
    Protected Friend Shared Function GetValueFile(ByVal ID As Long, IDBranch As Integer) As File
        Dim f As New File(CInt(ID))
        Try
            Using c As New SQLClient.SQLCommand
                Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                If IDBranch > 0 Then
                    c.CommandText = vbCrLf & "SELECT" & vbTab & "ConfigBranch.IDLang as IDLang, "
                    c.CommandText &= vbCrLf & "        ConfigBranch.DateInsert as DateInsert,  "
                    c.CommandText &= vbCrLf & "        ConfigBranch.FileName as FileName,  "
                    c.CommandText &= vbCrLf & "        ConfigBranch.FileExt as FileExt,  "
                    c.CommandText &= vbCrLf & "        ConfigBranch.FileSize as FileSize,  "
                    c.CommandText &= vbCrLf & "        ConfigBranch.FileDesc as FileDesc,  "
                    c.CommandText &= vbCrLf & "        ConfigBranch.FileData as FileData  "
                    c.CommandText &= vbCrLf & "FROM    Z_SYSTEM_GLOBAL_Setting_Files ConfigBranch with (nolock) WHERE SET_ID=" & ID & " AND IDBranch=" & IDBranch & "  "
                    dr = c.ExecuteReader
                    Do While dr.Read
                        Dim fi As New FileItem(f, CType(CInt(dr("IDLang")), NSCore.Culture.Languages), CDate(dr("DateInsert")), CStr(dr("FileName")), CStr(dr("FileExt")), CLng(dr("FileSize")), CStr(dr("FileDesc")), CType(dr("FileData"), Byte()), False)
                        f.FileItems.Add(fi)
                    Loop
                    dr.Close()
                End If
                c.CommandText = vbCrLf & "SELECT" & vbTab & "ConfigGlobal.IDLang as IDLang, "
                c.CommandText &= vbCrLf & "        ConfigGlobal.DateInsert as DateInsert,  "
                c.CommandText &= vbCrLf & "        ConfigGlobal.FileName as FileName,  "
                c.CommandText &= vbCrLf & "        ConfigGlobal.FileExt as FileExt,  "
                c.CommandText &= vbCrLf & "        ConfigGlobal.FileSize as FileSize,  "
                c.CommandText &= vbCrLf & "        ConfigGlobal.FileDesc as FileDesc,  "
                c.CommandText &= vbCrLf & "        ConfigGlobal.FileData as FileData  "
                c.CommandText &= vbCrLf & "FROM    Z_SYSTEM_GLOBAL_Setting_Files ConfigGlobal with (nolock) WHERE SET_ID=" & ID & " AND IDBranch=-1  "
                dr = c.ExecuteReader
                Do While dr.Read
                    ' A linear scan over the items already added; if this language is already
                    ' present, the global row is skipped.
                    For Each flc As FileItem In f.FileItems
                        If CInt(flc.Lang) = dr("IDLang").ToString.ToInt32 Then GoTo skip
                    Next
                    ' Inherited is True only when the item stands in for a missing branch row. In
                    ' a plain global read it is False, so SetValueFile for IDBranch -1 writes it
                    ' back.
                    Dim fi As New FileItem(f, CType(CInt(dr("IDLang")), NSCore.Culture.Languages), CDate(dr("DateInsert")), CStr(dr("FileName")), CStr(dr("FileExt")), CLng(dr("FileSize")), CStr(dr("FileDesc")), CType(dr("FileData"), Byte()), If(IDBranch > 0, True, False))
                    f.FileItems.Add(fi)
skip:
                Loop
                dr.Close()
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return f
    End Function
    ''' <summary>
    ''' Replaces every file row for this ID and branch. All rows are deleted first, then only items
    ''' not marked Inherited are inserted, so inherited global items are never copied into the
    ''' branch. Passing Nothing only deletes. The DELETE and the INSERTs run as one batch in one
    ''' transaction, so a failure keeps the stored rows; errors are logged and rethrown.
    ''' </summary>
    Public Shared Sub SetValueFile(ByVal ID As Long, File As File, IDBranch As Integer)
        Try
            Using c As New SQLClient.SQLCommand(IsolationLevel.ReadCommitted)
                c.CommandText = "DELETE Z_SYSTEM_GLOBAL_Setting_Files WHERE SET_ID=" & ID & " AND IDBranch=" & IDBranch
                If File IsNot Nothing Then
                    For Each fi As FileItem In File.FileItems
                        If fi.Inherited = False Then
                            ' Each item adds its own parameters, numbered by the count before it,
                            ' and appends its INSERT to the batch.
                            Dim n As Integer = c.Parameters.Count
                            ' Each item adds four parameters, so the first item uses suffix 0, the
                            ' second suffix 4, the third suffix 8, and names never collide.
                            c.Parameters.Add("@File" & n, SqlDbType.Image).Value = fi.File
                            c.Parameters.Add("@FileName" & n, SqlDbType.NVarChar).Value = If(fi.FileName, "")
                            c.Parameters.Add("@FileExt" & n, SqlDbType.NVarChar).Value = If(fi.FileExt, "")
                            c.Parameters.Add("@FileDesc" & n, SqlDbType.NVarChar).Value = If(fi.FileDesc, "")
                            ' The inserted SET_ID comes from fi.Owner.ID, while the DELETE uses
                            ' the ID argument; DateInsert and FileSize go into the text as
                            ' literals, not as parameters.
                            c.CommandText &= " INSERT INTO    Z_SYSTEM_GLOBAL_Setting_Files" & _
                                            "                (" & _
                                            "               SET_ID,                IDLang,               IDBranch,                DateInsert,                FileName,                FileExt,               FileSize,               FileDesc,               FileData                ) " & _
                                            "SELECT         " & fi.Owner.ID & ",                " & CInt(fi.Lang) & ",                " & IDBranch & ",                " & SQLClient.Utils.DateTime.ToSQLDate(fi.DateInsert) & ",                @FileName" & n & ",                @FileExt" & n & ",                " & fi.FileSize & ",                @FileDesc" & n & ",                @File" & n & " "
                        End If
                    Next
                End If
                c.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same branch-then-global merge as GetValueFile, here over
    ''' Z_SYSTEM_GLOBAL_Setting_HTML with one Content text per language.
    ''' </summary>
    Protected Friend Shared Function GetValueHTML(ByVal ID As Long, IDBranch As Integer) As HTMLPage
        Dim f As New HTMLPage(ID)
        Try
            Using c As New SQLClient.SQLCommand
                Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                If IDBranch > 0 Then
                    c.CommandText = vbCrLf & "SELECT" & vbTab & "ConfigBranch.IDLang as IDLang, "
                    c.CommandText &= vbCrLf & "        ConfigBranch.DateInsert as DateInsert,  "
                    c.CommandText &= vbCrLf & "        ConfigBranch.Content as Content  "
                    c.CommandText &= vbCrLf & "FROM    Z_SYSTEM_GLOBAL_Setting_HTML ConfigBranch with (nolock) WHERE SET_ID=" & ID & " AND IDBranch=" & IDBranch & "  "
                    dr = c.ExecuteReader
                    Do While dr.Read
                        Dim fi As New HTMLPageItem(f, CType(CInt(dr("IDLang")), NSCore.Culture.Languages), CDate(dr("DateInsert")), CStr(dr("Content")), False)
                        f.Items.Add(fi)
                    Loop
                    dr.Close()
                End If
                c.CommandText = vbCrLf & "SELECT" & vbTab & "ConfigGlobal.IDLang as IDLang, "
                c.CommandText &= vbCrLf & "        ConfigGlobal.DateInsert as DateInsert,  "
                c.CommandText &= vbCrLf & "        ConfigGlobal.Content as Content  "
                c.CommandText &= vbCrLf & "FROM    Z_SYSTEM_GLOBAL_Setting_HTML ConfigGlobal with (nolock) WHERE SET_ID=" & ID & " AND IDBranch=-1  "
                dr = c.ExecuteReader
                Do While dr.Read
                    For Each flc As HTMLPageItem In f.Items
                        ' A language the branch already supplied skips this global row, so the
                        ' branch content wins per language.
                        If CInt(flc.Lang) = dr("IDLang").ToString.ToInt32 Then GoTo skip
                    Next
                    Dim fi As New HTMLPageItem(f, CType(CInt(dr("IDLang")), NSCore.Culture.Languages), CDate(dr("DateInsert")), CStr(dr("Content")), If(IDBranch > 0, True, False))
                    f.Items.Add(fi)
skip:
                Loop
                dr.Close()
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return f
    End Function
    ''' <summary>
    ''' Follows the same delete-then-insert rule as SetValueFile, in one transaction as well: only
    ''' items not marked Inherited are written, Nothing clears the rows, and errors are rethrown.
    ''' </summary>
    Public Shared Sub SetValueHTML(ByVal ID As Long, Page As HTMLPage, IDBranch As Integer)
        Try
            Using c As New SQLClient.SQLCommand(IsolationLevel.ReadCommitted)
                c.CommandText = "DELETE Z_SYSTEM_GLOBAL_Setting_HTML WHERE SET_ID=" & ID & " And IDBranch=" & IDBranch
                If Not Page Is Nothing Then
                    For Each fi As HTMLPageItem In Page.Items
                        If fi.Inherited = False Then
                            ' Each item adds one parameter here, so the suffixes run 0, 1, 2 in
                            ' item order.
                            Dim n As Integer = c.Parameters.Count
                            c.Parameters.Add("@File" & n, SqlDbType.NText).Value = fi.Content
                            c.CommandText &= " INSERT INTO    Z_SYSTEM_GLOBAL_Setting_HTML" & _
                                            "                (               SET_ID,                IDBranch,                IDLang,               DateInsert,                Content                ) " & _
                                            "SELECT         " & fi.Owner.ID & ",                " & IDBranch & ",                " & CInt(fi.Lang) & ",                " & SQLClient.Utils.DateTime.ToSQLDate(fi.DateInsert) & ",                @File" & n & "                 "
                        End If
                    Next
                End If
                c.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' The default is turned into 1 or 0 so that it passes the same integer test as a stored value,
    ''' and only a value that reads as 1 gives True. Example: a stored "0" or "2" gives False, while
    ''' no entry with DefaultVal True gives True.
    ''' </summary>
    Protected Function GetValueBoolean(ByVal ID As Long, Optional ByVal DefaultVal As Boolean = False) As Boolean
        If Me.GetValue(ID, If(DefaultVal = True, 1, 0)).ToString.ToInt32 <> 1 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' When neither list holds the ID, the default is returned through CStr. While the cache is not
    ''' loaded, a missing row also yields DefaultVal.
    ''' </summary>
    Protected Function GetValueString(ByVal ID As Long, Optional ByVal DefaultVal As String = "") As String
        Return CStr(Me.GetValue(ID, DefaultVal))
    End Function
    
    ''' <summary>
    ''' The presence check runs on the Value side: GetValue with Nothing as its default tells
    ''' whether the branch or global list holds the ID. If neither does, DefaultVal is returned;
    ''' otherwise the ValueN found by the same branch-then-global rule is returned.
    ''' </summary>
    Protected Function GetValueNString(ByVal ID As Long, Optional ByVal DefaultVal As String = "") As String
        If Not Loaded Then Return LoadValueSpecific(ID, DefaultVal).ValueN
        ' Loaded is True at this point, so GetValue returns Nothing only when neither list holds
        ' the ID.
        If GetValue(ID, Nothing) Is Nothing Then Return DefaultVal
        Return CStr(GetValueN(ID))
    End Function

    Protected Function GetValueDouble(ByVal ID As Long, Optional ByVal DefaultVal As Double = 0.0) As Double
        Return SQLClient.Utils.Numeric.ToDouble(Me.GetValue(ID, DefaultVal))
    End Function

    ''' <summary>
    ''' Parses the stored text with SQLClient.Utils.DateTime.SQLPatterns, the counterpart of the
    ''' pattern SetValueDate writes, and falls back to DefaultVal.
    ''' </summary>
    Protected Function GetValueDate(ByVal ID As Long, Optional ByVal DefaultVal As Object = Nothing) As Object
        Return NSCore.Culture.DateTime.ToDate(Me.GetValue(ID, DefaultVal), DefaultVal, SQLClient.Utils.DateTime.SQLPatterns)
    End Function

    ''' <summary>
    ''' Splits ValueN on "##||##", the separator SetValueStringList writes, skips empty pieces and
    ''' strips CR and LF characters from each item. Example: "a##||##b" gives {"a", "b"}.
    ''' </summary>
    Protected Function GetValueStringList(ByVal ID As Long) As System.Collections.Generic.List(Of String)
        Dim sl As New System.Collections.Generic.List(Of String)
        For Each i As String In GetValueN(ID).ToString.NxSplit("##||##")
            If i.Length > 0 Then sl.Add(i.Replace(ChrW(&HA), "").Replace(ChrW(&HD) & ChrW(&HA), "").Replace(ChrW(&HD), "").Replace(ChrW(&HD), "").Replace(ChrW(&HA), ""))
        Next
        Return sl
    End Function
    ''' <summary>
    ''' Reverses SetValueIntegerList: "3|7" gives {3, 7}. Empty pieces, such as those from an empty
    ''' string, are skipped.
    ''' </summary>
    Protected Function GetValueIntegerList(ByVal ID As Long) As System.Collections.Generic.List(Of Integer)
        Dim sl As New System.Collections.Generic.List(Of Integer)
        For Each i As String In GetValueN(ID).ToString.NxSplit("|")
            If i.Length > 0 Then sl.Add(i.ToString.ToInt32)
        Next
        Return sl
    End Function
    ''' <summary>
    ''' Only codes above 0 are kept, so 0 and negative numbers never become list members;
    ''' GetValueCurrencyList applies the same rule.
    ''' </summary>
    Protected Function GetValueLanguageList(ByVal ID As Long) As System.Collections.Generic.List(Of NSCore.Culture.Languages)
        Dim sl As New System.Collections.Generic.List(Of NSCore.Culture.Languages)
        For Each i As String In GetValueN(ID).ToString.NxSplit("|")
            If i.ToString.ToInt32 > 0 Then sl.Add(CType(i.ToString.ToInt32, NSCore.Culture.Languages))
        Next
        Return sl
    End Function
    Protected Function GetValueCurrencyList(ByVal ID As Long) As System.Collections.Generic.List(Of NSCore.Culture.Currencies)
        Dim sl As New System.Collections.Generic.List(Of NSCore.Culture.Currencies)
        For Each i As String In GetValueN(ID).ToString.NxSplit("|")
            If i.ToString.ToInt32 > 0 Then sl.Add(CType(i.ToString.ToInt32, NSCore.Culture.Currencies))
        Next
        Return sl
    End Function
    ''' <summary>
    ''' Reverses SetValueLocalizedString. If the text has no "{#|#}", an empty list is returned;
    ''' otherwise each piece containing "{#&amp;#}" becomes a language code and its text. Example:
    ''' "1{#&amp;#}Hi{#|#}" gives one entry with code 1 and text "Hi". SortedList.Add throws if the
    ''' same code appears twice.
    ''' </summary>
    Protected Function GetValueLocalizedString(ByVal ID As Integer) As System.Collections.Generic.SortedList(Of NSCore.Culture.Languages, String)
        Dim sl As New System.Collections.Generic.SortedList(Of NSCore.Culture.Languages, String)
        Dim val As String = CStr(GetValueN(ID))
        If val.Contains("{#|#}") Then
            For Each i As String In val.NxSplit("{#|#}")
                If i.Contains("{#&#}") Then
                    Dim l As NSCore.Culture.Languages = CType(CInt(i.NxSplit("{#&#}")(0)), NSCore.Culture.Languages)
                    Dim s As String = i.NxSplit("{#&#}")(1)
                    sl.Add(l, s)
                End If
            Next
        End If
        Return sl
    End Function

    ''' <summary>
    ''' The central read of Value. While not loaded, it queries the table on every call. Otherwise
    ''' the global scope reads AllPropertiesList, and a branch reads its own entry first and then
    ''' the global one. Example: IDBranch 3 with ID 40 only in the global list returns the global
    ''' value. If neither list has the ID, DefaultVal is returned unchanged rather than converted to
    ''' String.
    ''' </summary>
    Protected Function GetValue(ByVal ID As Long, ByVal DefaultVal As Object) As Object
        If Not Loaded Then Return LoadValueSpecific(ID, CStr(DefaultVal)).Value
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            'Global
            If AllPropertiesList.ContainsKey(ID) Then
                Return AllPropertiesList(ID).Value
            End If
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            ' A branch that has no list of its own still falls back to the global entry in the
            ' ElseIf below.
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            If Not ListByBranch Is Nothing Then
                'By Branch
                If ListByBranch.ContainsKey(ID) Then
                    Return ListByBranch(ID).Value
                ElseIf AllPropertiesList.ContainsKey(ID) Then
                    'Check Global
                    Return AllPropertiesList(ID).Value
                End If
            ElseIf AllPropertiesList.ContainsKey(ID) Then
                'Check Global
                Return AllPropertiesList(ID).Value
            End If
        End If
        End SyncLock
        Return DefaultVal
    End Function

    ''' <summary>
    ''' The same lookup as GetValue but over ValueN, returning an empty string instead of a default
    ''' when nothing is found.
    ''' </summary>
    Protected Function GetValueN(ByVal ID As Long) As Object
        If Not Loaded Then Return LoadValueSpecific(ID, "").ValueN
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            'Global
            If AllPropertiesList.ContainsKey(ID) Then
                Return AllPropertiesList(ID).ValueN
            End If
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            If Not ListByBranch Is Nothing Then
                'By Branch
                If ListByBranch.ContainsKey(ID) Then
                    Return ListByBranch(ID).ValueN
                ElseIf AllPropertiesList.ContainsKey(ID) Then
                    'Check Global
                    Return AllPropertiesList(ID).ValueN
                End If
            ElseIf AllPropertiesList.ContainsKey(ID) Then
                'Check Global
                Return AllPropertiesList(ID).ValueN
            End If
        End If
        End SyncLock
        Return ""
    End Function
    ''' <summary>
    ''' The same lookup for ValueXML, also returning an empty string when nothing is found.
    ''' </summary>
    Protected Function GetValueXML(ByVal ID As Long) As String
        If Not Loaded Then Return LoadValueSpecific(ID, "").ValueXML
        SyncLock AllPropertiesList
        If Me.IDBranch = -1 Then
            'Global
            If AllPropertiesList.ContainsKey(ID) Then
                Return AllPropertiesList(ID).ValueXML
            End If
        Else
            Dim ListByBranch As SortedList(Of Long, StoredValue) = Nothing
            If AllPropertiesListByBranch.ContainsKey(Me.IDBranch) Then ListByBranch = AllPropertiesListByBranch(Me.IDBranch)
            If Not ListByBranch Is Nothing Then
                'By Branch
                If ListByBranch.ContainsKey(ID) Then
                    Return ListByBranch(ID).ValueXML
                ElseIf AllPropertiesList.ContainsKey(ID) Then
                    'Check Global
                    Return AllPropertiesList(ID).ValueXML
                End If
            ElseIf AllPropertiesList.ContainsKey(ID) Then
                'Check Global
                Return AllPropertiesList(ID).ValueXML
            End If
        End If
        End SyncLock
        Return ""
    End Function
#End Region

#Region "------------------------------------------------------------------------------------------------------ Nested: StoredValue Classes"
    ''' <summary>
    ''' One row of the settings table as held in the cache: Value maps to SET_VALUE, ValueN to
    ''' SET_VALUE_N and ValueXML to XML_Configuration. The setters set Modified,
    ''' SaveAllConfiguration reads it, and ReloadConfigurationAsync clears it.
    ''' </summary>
    Protected Class StoredValue
        Property ID As Long = -1
        Property Value As String = ""
        Property ValueN As String = ""
        Property ValueXML As String = ""
        Property Modified As Boolean = False
        Property IsValid As Boolean = True
        Sub New(ByVal ID As Long, ByVal v As String, ByVal vN As String, ByVal vXML As String)
            Me.ID = ID
            Me.Value = v
            Me.ValueN = vN
            Me.ValueXML = vXML
            Me.IsValid = True
        End Sub

        ''' <summary>
        ''' Leaves the three texts at their empty-string initialisers and marks the entry not valid.
        ''' </summary>
        Sub New(ByVal ID As Long)
            Me.ID = ID
            Me.IsValid = False
        End Sub
    End Class
#End Region
End Class
End Namespace
