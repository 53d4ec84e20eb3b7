' Keeps a cache of settings from the GLOBAL_Setting_User table, keyed first by user id and then by
' setting id, shared by every instance through one shared sorted list guarded by SyncLock.
' LoadAllConfiguration rebuilds the cache from the table, and ReloadConfigurationAsync merges the
' table into it. Typed SetValue methods write text into Value or ValueN for the instance's IDUser
' and flag the entry Modified; SaveAllConfiguration then upserts flagged or all entries back to
' the table. Getters read the cache, but until a load has set Loaded they query the single row
' directly through LoadValueSpecific. Lists and localized strings are stored in ValueN as
' delimiter-joined text and split again on read.
Imports System.ComponentModel
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Beacon
Imports Ixleza.ERP.Beacon.Controler
Namespace Config
    ''' <summary>
    ''' Derived classes expose settings by calling the protected SetValue and GetValue methods with
    ''' a numeric setting id; the user whose values are read or written is chosen per instance by
    ''' IDUser, while the data itself is shared by all instances.
    ''' </summary>
    Public MustInherit Class ConfigurationRepositoryUser
        Inherits ConfigurationBase

        ''' <summary>
        ''' One cached row of the table: Value mirrors the short SET_VALUE column (saved truncated
        ''' to 250 characters) and ValueN the long SET_VALUE_N column.
        ''' </summary>
        Protected Class StoredValue
            Property ID As Long = -1
            Property IDUser As Integer = 1
            Property Value As String = ""
            Property ValueN As String = ""
            ''' <summary>
            ''' False on construction and after ReloadConfigurationAsync refreshes the entry; only
            ''' the SetValue methods set it to True, which is what SaveAllConfiguration(True) looks
            ''' for.
            ''' </summary>
            Property Modified As Boolean = False
            Property IsValid As Boolean = True

            Sub New(ID As Long, IDUser As Integer, v As String, vN As String)
                Me.ID = ID
                Me.IDUser = IDUser
                Me.Value = v
                Me.ValueN = vN
                IsValid = True
            End Sub

            ' Invalid class 
            Sub New(ID As Long)
                ' Only IsValid is changed here; the ID argument is not stored, so ID, IDUser and
                ' the two values keep the property defaults (-1, 1 and empty).
                IsValid = False
            End Sub
        End Class

        ' Contains the list of properties for every User 
        ' Index 0 is always reserved to store the Global Values
        Private Shared AllUsersPropertiesList As New SortedList(Of Integer, SortedList(Of Long, StoredValue))

        ' Tells if the configuration has been already loaded 
        Protected Shared Loaded As Boolean = False

        ''' <summary>
        ''' Raised only by the instance wrappers LoadConfiguration and SaveConfiguration; calling
        ''' the shared methods directly raises neither event.
        ''' </summary>
        Protected Event ConfigurationSaved()
        Protected Event ConfigurationLoaded()

        ''' <summary>
        ''' If TRUE, any setproperty will Delete The Stored Value
        ''' </summary>   
        ''' <remarks></remarks>
        <Browsable(False), InternalPropertyAttribute()>
        Public Property ResetPropertyMode As Boolean = False

        ''' <summary>
        ''' Selects which inner list of the shared cache the Get, Set and Reset methods use, and
        ''' which row LoadValueSpecific queries; it starts at -1.
        ''' </summary>
        <Browsable(False), InternalPropertyAttribute()>
        Public Property IDUser As Integer = -1

#Region " METHODS "

        ''' <summary>  Load all configuration properties from a new Configuration Values  </summary>
        Public Sub LoadConfiguration()
            ' LoadAllConfiguration logs and swallows its own errors, so this event is raised even
            ' when loading failed.
            LoadAllConfiguration()
            RaiseEvent ConfigurationLoaded()
        End Sub


        ''' <summary>  Load all configuration properties from a new Configuration Values  </summary>
        Public Shared Sub LoadAllConfiguration()
            Try
                ' The lock is held for the whole database read, so getters and setters on other
                ' threads wait until the cache is fully rebuilt.
                SyncLock AllUsersPropertiesList
                Using SD = New SQLCommand
                    Dim SDR As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                    ' First of all remove all the previous Values if any 
                    AllUsersPropertiesList.Clear()

                    ' Then set the new text 
                    SD.CommandText = _
                        "SELECT SET_ID, SET_IDUser, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N " & _
                        " From GLOBAL_Setting_User with (nolock) WHERE SET_ID is not null AND SET_IDUser is not null "

                    SDR = SD.ExecuteReader

                    While (SDR.Read)

                        ' Rows are grouped by SET_IDUser; the first row seen for a user creates
                        ' that user's inner list.
                        Dim CurUser = CType(SDR("SET_IDUser"), Integer)
                        Dim SortedV As SortedList(Of Long, StoredValue) = Nothing
                        If (AllUsersPropertiesList.ContainsKey(CurUser)) Then
                            SortedV = AllUsersPropertiesList(CurUser)
                        Else
                            SortedV = New SortedList(Of Long, StoredValue)
                            AllUsersPropertiesList.Add(CurUser, SortedV)
                        End If

                        ' If the query returns the same (user, id) pair twice, the first row is
                        ' kept and later ones are ignored instead of throwing on Add.
                        If (Not SortedV.ContainsKey(CType(SDR("SET_ID"), Long))) Then
                            ' SET_VALUE cannot be DBNull thanks to isnull in the query; a null
                            ' SET_VALUE_N becomes an empty string because DBNull.ToString returns
                            ' String.Empty.
                            SortedV.Add(CType(SDR("SET_ID"), Long), New StoredValue(CType(SDR("SET_ID"), Long), CType(SDR("SET_IDUser"), Integer), CType(SDR("SET_VALUE"), String), SDR("SET_VALUE_N").ToString.Trim))
                        End If

                    End While
                    SDR.Close()
                    ' Reached only when the read finishes; an exception skips this line and is
                    ' logged without rethrowing, leaving the cache possibly empty or partly
                    ' filled.
                    Loaded = True
                End Using
                End SyncLock

            Catch ex As Exception
                ' Log silently 
                Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>  Realod all configuration properties from Configuration Values  </summary>
        Public Shared Sub ReloadConfiguration()
            ' The caller returns at once while the reload runs on a new thread, so values read
            ' straight after this call may still be the old ones.
            Dim td As New System.Threading.Thread(AddressOf ReloadConfigurationAsync)
            td.Start()
        End Sub

        ''' <summary>  Realod all configuration properties from Configuration Values  </summary>
        Public Shared Sub ReloadConfigurationAsync()
            Try
                ' Unlike LoadAllConfiguration the cache is not cleared: entries that no longer
                ' exist in the table stay cached, and rows are merged in.
                SyncLock AllUsersPropertiesList
                Using SD = New SQLCommand

                    Dim SDR As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                    ' Then set the new text 
                    SD.CommandText = _
                        "SELECT SET_ID, SET_IDUser, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N " & _
                        " From GLOBAL_Setting_User with (nolock) WHERE SET_ID is not null AND SET_IDUser is not null "

                    SDR = SD.ExecuteReader

                    While (SDR.Read)

                        Dim CurUser = CType(SDR("SET_IDUser"), Integer)
                        Dim SortedV As SortedList(Of Long, StoredValue) = Nothing
                        If (AllUsersPropertiesList.ContainsKey(CurUser)) Then
                            SortedV = AllUsersPropertiesList(CurUser)
                        Else
                            SortedV = New SortedList(Of Long, StoredValue)
                            AllUsersPropertiesList.Add(CurUser, SortedV)
                        End If

                        ' An existing entry is refreshed in place, so references to the same
                        ' StoredValue see the new text, and its Modified flag is cleared, dropping
                        ' any pending local edit for that id.
                        If (SortedV.ContainsKey(CType(SDR("SET_ID"), Long))) Then
                            Dim ssv = SortedV.Item(CType(SDR("SET_ID"), Long))
                            ssv.Modified = False
                            ssv.Value = CType(SDR("SET_VALUE"), String)
                            ssv.ValueN = SDR("SET_VALUE_N").ToString.Trim
                        Else ' Add the new value 
                            ' Rows not yet cached are added as unmodified entries, just as in the
                            ' full load.
                            SortedV.Add(CType(SDR("SET_ID"), Long), New StoredValue(CType(SDR("SET_ID"), Long), CType(SDR("SET_IDUser"), Integer), CType(SDR("SET_VALUE"), String), SDR("SET_VALUE_N").ToString.Trim))
                        End If

                    End While

                    SDR.Close()
                    Loaded = True
                End Using
                End SyncLock

            Catch ex As Exception
                ' Log silently 
                Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>  Load a specific value for the current user  </summary>
        Protected Function LoadValueSpecific(ID As Long, DefaultVal As String) As StoredValue
            Try
                ' When the server is reported offline no query is attempted and the caller's
                ' default is returned.
                If (SQLServer.OnLine) Then

                    Using SD = New SQLCommand
                        Dim SDR As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                        ' Then set the new text 
                        SD.AddParameter("@ID", SqlDbType.BigInt, ID)
                        ' The row is looked up for this instance's IDUser, not for all users.
                        SD.AddParameter("@IDUser", SqlDbType.Int, IDUser)
                        SD.CommandText = _
                            "SELECT SET_ID, isnull(SET_VALUE,'') as SET_VALUE, SET_IDUser , SET_VALUE_N " & _
                            " From GLOBAL_Setting_User with (nolock) WHERE SET_ID =@ID" & _
                            " AND SET_IDUser = @IDUser"

                        SDR = SD.ExecuteReader

                        ' The (SET_ID, SET_IDUser) pair is read as a single row; only the first
                        ' row returned is used.
                        If SDR.Read() Then

                            Return New StoredValue(CType(SDR("SET_ID"), Long), CType(SDR("SET_IDUser"), Integer), CType(SDR("SET_VALUE"), String), SDR("SET_VALUE_N").ToString.Trim)

                        Else
                            ' A missing row yields the default in both Value and ValueN, so
                            ' GetValue and GetValueN see the same fallback.
                            Return New StoredValue(ID, IDUser, DefaultVal, DefaultVal)
                        End If

                    End Using
                Else
                    ' SERVER OFF LINE 
                    Return New StoredValue(ID, IDUser, DefaultVal, DefaultVal)
                End If
            Catch ex As Exception
                ' Log silently 
                Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                ' Unlike the bulk loaders this rethrows after logging, so a database error
                ' surfaces through any getter called before the cache is loaded.
                Throw ex
            End Try

        End Function

        ''' <summary>  Save all configuration properties in configuration values </summary>
        Public Sub SaveConfiguration(ModifiedOnly As Boolean)
            SaveAllConfiguration(ModifiedOnly)
            RaiseEvent ConfigurationSaved()
        End Sub
        ''' <summary>  Save all configuration properties in configuration values </summary>
        Public Shared Sub SaveAllConfiguration(ModifiedOnly As Boolean)
            ' This check is outside the Try block, so when nothing has been loaded the exception
            ' propagates and the Finally notification is not raised.
            If (Not Loaded) Then
                Throw New Exception("Configuration not loaded! Can't save non-loaded configurations.")
            End If

            Try

                SyncLock AllUsersPropertiesList
                Using SD = New SQLCommand


                    ' Every user's list is written in one pass while the lock is held, so setters
                    ' on other threads block until the save completes.
                    For Each User As Integer In AllUsersPropertiesList.Keys

                        Dim SortedV As SortedList(Of Long, StoredValue) = AllUsersPropertiesList(User)

                        ' Examm all values for this User                       
                        For Each ID As Long In SortedV.Keys


                            ' With ModifiedOnly False every cached entry is written; with True
                            ' only entries touched by a SetValue method since the last load or
                            ' reload. Example: two cached ids with one modified gives one
                            ' statement for True and two for False.
                            If (SortedV(ID).Modified Or Not ModifiedOnly) Then
                                ' The same command object is reused for every row, so the previous
                                ' row's parameters must be removed before adding new ones.
                                SD.Parameters.Clear()

                                ' Value is cut to its first 250 characters before writing, while
                                ' ValueN is sent whole as NText.
                                SD.AddParameter("@Text", SqlDbType.NVarChar, SortedV(ID).Value.Left(250))
                                SD.AddParameter("@TextN", SqlDbType.NText, SortedV(ID).ValueN)
                                SD.AddParameter("@ID", SqlDbType.BigInt, ID)
                                SD.AddParameter("@IDUser", SqlDbType.Int, User)
                                ' Control if the value dosn;t exists
                                SD.CommandText = "IF NOT EXISTS(SELECT * FROM GLOBAL_Setting_User WHERE " & _
                                " SET_ID=@ID AND SET_IDUser=@IDUser)" & _
                            " BEGIN " & _
                                "		INSERT INTO GLOBAL_Setting_User (SET_ID, SET_IDUser, SET_VALUE,SET_VALUE_N) " & _
                                " 		SELECT @ID,@IDUser, @Text, @TextN " & _
                            " END" & _
                            " ELSE" & _
                            "	BEGIN " & _
                            "		UPDATE GLOBAL_Setting_User " & _
                            "		SET		SET_VALUE = @Text, " & _
                            "				SET_VALUE_N = @TextN " & _
                            "		WHERE	SET_ID=@ID AND " & _
                            "               SET_IDUser=@IDUser" & _
                            " END "

                                SD.ExecuteNonQuery(3)
                            End If
                        Next

                    Next


                End Using
                End SyncLock


            Catch ex As Exception
                Throw ex
            Finally
                ' Runs on success and on failure alike, so listeners are notified even when the
                ' save threw.
                UIPrivate.AddEvent(EventsPrivate.UserSettingChanged)
            End Try

        End Sub

        ''' <summary> Reset all Properties to default, if Permanent=True also erase any stored values </summary>
        Public Shared Sub ResetToDefault(Permanent As Boolean)
            SyncLock AllUsersPropertiesList
                ' Every user's cached values are dropped; with Loaded still True, getters then
                ' return their defaults instead of querying the database.
                AllUsersPropertiesList.Clear()
            End SyncLock
            If (Permanent) Then
                Using SD = New SQLCommand
                    ' Deletes the rows of every user, not only this instance's IDUser.
                    SD.CommandText = "DELETE FROM GLOBAL_Setting_User"
                    SD.ExecuteNonQuery(3)
                End Using
                ' With the cache just cleared there are no entries to write, so no statements are
                ' sent; the call still throws if no load has run, and otherwise raises
                ' UserSettingChanged.
                SaveAllConfiguration(True)
            End If
        End Sub


        ''' <summary>  set Specific Value </summary>
        Protected Sub SetValueInteger(ID As Long, Val As Integer)
            ' Check First is not Reset MOde...
            If (ResetPropertyMode) Then
                ' Just Erase the Properties 
                ResetProperty(ID)
                ' In reset mode the setter only removes the cached entry; the table row is left as
                ' is because saving writes only entries present in the cache.
                Exit Sub
            End If

            ' Finds this user's inner list or creates it, so the first setting written for a new
            ' user also creates the user's slot.
            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing
            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            Else
                SortedV = New SortedList(Of Long, StoredValue)
                AllUsersPropertiesList.Add(IDUser, SortedV)
            End If

            If (SortedV.ContainsKey(ID)) Then
                ' Only Value changes; ValueN of an existing entry is kept.
                SortedV(ID).Value = Val.ToString
            Else
                SortedV.Add(ID, New StoredValue(ID, IDUser, Val.ToString, ""))
            End If
            ' New value always modified
            SortedV(ID).Modified = True
            End SyncLock
        End Sub

        ''' <summary>  set Specific Value </summary>
        Protected Sub SetValueBoolean(ID As Long, Val As Boolean)
            ' Check First is not Reset MOde...
            If (ResetPropertyMode) Then
                ' Just Erase the Properties 
                ResetProperty(ID)
                Exit Sub
            End If

            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing
            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            Else
                SortedV = New SortedList(Of Long, StoredValue)
                AllUsersPropertiesList.Add(IDUser, SortedV)
            End If

            If (SortedV.ContainsKey(ID)) Then
                ' Value is a String, so the Integer 1 or 0 is stored as "1" or "0", the form
                ' GetValueBoolean compares against.
                SortedV(ID).Value = If(Val, 1, 0)
            Else
                SortedV.Add(ID, New StoredValue(ID, IDUser, If(Val, 1, 0), ""))
            End If
            ' New value always modified
            SortedV(ID).Modified = True
            End SyncLock
        End Sub

        ''' <summary>  set Specific Value </summary>
        Protected Sub SetValueString(ID As Long, Val As String)
            ' Check First is not Reset MOde...
            If (ResetPropertyMode) Then
                ' Just Erase the Properties 
                ResetProperty(ID)
                Exit Sub
            End If

            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing
            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            Else
                SortedV = New SortedList(Of Long, StoredValue)
                AllUsersPropertiesList.Add(IDUser, SortedV)
            End If

            If (SortedV.ContainsKey(ID)) Then
                SortedV(ID).Value = Val
            Else
                SortedV.Add(ID, New StoredValue(ID, IDUser, Val, ""))
            End If
            ' New value always modified
            SortedV(ID).Modified = True
            End SyncLock
        End Sub

        ''' <summary>  set Specific Value </summary>
        Protected Sub SetValueNString(ID As Long, Val As String)
            ' Check First is not Reset MOde...
            If (ResetPropertyMode) Then
                ' Just Erase the Properties 
                ResetProperty(ID)
                Exit Sub
            End If

            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing
            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            Else
                SortedV = New SortedList(Of Long, StoredValue)
                AllUsersPropertiesList.Add(IDUser, SortedV)
            End If

            If (SortedV.ContainsKey(ID)) Then
                ' Only ValueN is written; a new entry gets an empty Value, which
                ' SaveAllConfiguration still writes to SET_VALUE.
                SortedV(ID).ValueN = Val
            Else
                SortedV.Add(ID, New StoredValue(ID, IDUser, "", Val))
            End If
            ' New value always modified
            SortedV(ID).Modified = True
            End SyncLock
        End Sub

        ''' <summary>  set Specific Value </summary>
        Protected Sub SetValueDouble(ID As Long, Val As Double)
            ' Check First is not Reset MOde...
            If (ResetPropertyMode) Then
                ' Just Erase the Properties 
                ResetProperty(ID)
                Exit Sub
            End If

            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing
            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            Else
                SortedV = New SortedList(Of Long, StoredValue)
                AllUsersPropertiesList.Add(IDUser, SortedV)
            End If

            If (SortedV.ContainsKey(ID)) Then
                ' Double.ToString without a format provider follows the current culture, so 1.5
                ' may be stored as "1,5" on a culture that uses a comma.
                SortedV(ID).Value = Val.ToString
            Else
                SortedV.Add(ID, New StoredValue(ID, IDUser, Val.ToString, ""))
            End If
            ' New value always modified
            SortedV(ID).Modified = True
            End SyncLock
        End Sub


        ''' <summary>  set Specific Value </summary>
        Protected Sub SetValueDate(ID As Long, Val As Object)
            ' Check First is not Reset MOde...
            If (ResetPropertyMode) Then
                ' Just Erase the Properties 
                ResetProperty(ID)
                Exit Sub
            End If

            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing

            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            Else
                SortedV = New SortedList(Of Long, StoredValue)
                AllUsersPropertiesList.Add(IDUser, SortedV)
            End If

            ' The argument is converted with the ElvaLia DateTime helper and written in the SQL
            ' pattern, which GetValueDate parses back with the SQL patterns.
            Dim d As Date = DateTime.ToDate(Val)
            Dim StrDate As String = d.ToString(SQLClient.Utils.DateTime.SQLPattern)

            If (SortedV.ContainsKey(ID)) Then
                SortedV(ID).Value = StrDate
            Else
                SortedV.Add(ID, New StoredValue(ID, IDUser, StrDate, ""))
            End If
            ' New value always modified
            SortedV(ID).Modified = True
            End SyncLock
        End Sub


        ''' <summary>  set Specific Value </summary>
        Protected Sub SetValueStringList(ID As Long, Value As List(Of String))
            ' Check First is not Reset MOde...
            If (ResetPropertyMode) Then
                ' Just Erase the Properties 
                ResetProperty(ID)
                Exit Sub
            End If


            Dim SV As String = ""

            ' this methods serializes the string as this item1##||##item2##||##item3 etc. Do not use this as if you have each arrya item with ##||##
            For Each s As String In Value
                ' Empty items are skipped, so ["a", "", "b"] is stored as "a##||##b" and reads
                ' back as two items.
                If (s.Length > 0) Then ' check that the item is not empty
                    If (SV.Length = 0) Then
                        SV &= s
                    Else
                        SV &= "##||##" & s
                    End If
                End If
            Next

            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing

            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            Else
                SortedV = New SortedList(Of Long, StoredValue)
                AllUsersPropertiesList.Add(IDUser, SortedV)
            End If

            If (SortedV.ContainsKey(ID)) Then
                SortedV(ID).ValueN = SV
            Else
                SortedV.Add(ID, New StoredValue(ID, IDUser, "", SV))
            End If
            ' New value always modified
            SortedV(ID).Modified = True
            End SyncLock
        End Sub

        ''' <summary>  set Specific Value </summary>
        Protected Sub SetValueIntegerList(ID As Long, Value As List(Of Integer))
            ' Check First is not Reset MOde...
            If (ResetPropertyMode) Then
                ' Just Erase the Properties 
                ResetProperty(ID)
                Exit Sub
            End If


            Dim SV As String = ""

            ' Integers are joined with "|", so [3, 7, 12] becomes "3|7|12" and an empty list
            ' becomes an empty string.
            For Each s As Integer In Value

                If (SV.Length = 0) Then
                    SV &= s
                Else
                    SV &= "|" & s
                End If

            Next

            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing

            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            Else
                SortedV = New SortedList(Of Long, StoredValue)
                AllUsersPropertiesList.Add(IDUser, SortedV)
            End If

            If (SortedV.ContainsKey(ID)) Then
                SortedV(ID).ValueN = SV
            Else
                SortedV.Add(ID, New StoredValue(ID, IDUser, "", SV))
            End If
            ' New value always modified
            SortedV(ID).Modified = True
            End SyncLock
        End Sub

        ''' <summary>  set Specific Value </summary>
        Protected Sub SetValueLocalizedString(ID As Long, Value As SortedList(Of Languages, String))
            ' Check First is not Reset MOde...
            If (ResetPropertyMode) Then
                ' Just Erase the Properties 
                ResetProperty(ID)
                Exit Sub
            End If


            Dim SV As String = ""

            For Each l As Languages In Value.Keys
                ' Each pair is written as the language's numeric value, the marker {#&#}, the text
                ' and a closing {#|#}; for a language whose value is 2 and the text "Hello" this
                ' gives "2{#&#}Hello{#|#}".
                SV &= CStr(l) & "{#&#}" & Value(l) & "{#|#}"
            Next


            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing

            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            Else
                SortedV = New SortedList(Of Long, StoredValue)
                AllUsersPropertiesList.Add(IDUser, SortedV)
            End If

            If (SortedV.ContainsKey(ID)) Then
                SortedV(ID).ValueN = SV
            Else
                SortedV.Add(ID, New StoredValue(ID, IDUser, "", SV))
            End If
            ' New value always modified
            SortedV(ID).Modified = True
            End SyncLock
        End Sub


        ''' <summary>
        ''' Removes the cached entry for the current IDUser only; a missing user or id is a no-op,
        ''' and the table row stays until a permanent reset.
        ''' </summary>
        Protected Sub ResetProperty(ID As Long)

            SyncLock AllUsersPropertiesList
            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                Dim SortedV As SortedList(Of Long, StoredValue) = AllUsersPropertiesList(IDUser)
                If (SortedV.ContainsKey(ID)) Then
                    SortedV.Remove(ID)
                End If
            End If
            End SyncLock


        End Sub

        ''' <summary>  Returns the Value </summary>
        Protected Function GetValueInteger(ID As Long, DefaultVal As Integer) As Integer
            ' The default is passed as an Integer and goes through the same ToString and ToInt32
            ' conversion as a stored string.
            Return GetValue(ID, DefaultVal).ToString.ToInt32
        End Function


        ''' <summary>  Returns the Value </summary>
        Protected Function GetValueBoolean(ID As Long, Optional DefaultVal As Boolean = False) As Boolean
            ' True only when the stored or default text converts to exactly 1, matching the
            ' "1"/"0" written by SetValueBoolean.
            Return If(GetValue(ID, If(DefaultVal, 1, 0)).ToString.ToInt32 = 1, True, False)
        End Function

        ''' <summary>  Returns the Value </summary>
        Protected Function GetValueString(ID As Long, Optional DefaultVal As String = "") As String
            ' Before a load this returns the database Value or the default; afterwards the cached
            ' Value or the default.
            Return CType(GetValue(ID, DefaultVal), String)
        End Function

        ''' <summary>  Returns the Value </summary>
        Protected Function GetValueNString(ID As Long, Optional DefaultVal As String = "") As String
            ' Before any load the single row is queried for its ValueN, with the default used when
            ' the row is missing or the server is offline.
            If (Not Loaded) Then
                Return LoadValueSpecific(ID, DefaultVal).ValueN
            End If
            SyncLock AllUsersPropertiesList
            ' Unlike GetValueN, a missing user or id returns the caller's default rather than an
            ' empty string.
            If (AllUsersPropertiesList.ContainsKey(IDUser) AndAlso AllUsersPropertiesList(IDUser).ContainsKey(ID)) Then
                Return CType(GetValueN(ID), String)
            End If
            End SyncLock
            Return DefaultVal
        End Function

        ''' <summary>  Returns the Value </summary>
        Protected Function GetValueDouble(ID As Long, Optional DefaultVal As Double = 0) As Double
            ' The raw text or the Double default is handed to the numeric helper for conversion.
            Return Utils.Numeric.ToDouble(GetValue(ID, DefaultVal))
        End Function

        ''' <summary>  Returns the Value </summary>
        Protected Function GetValueDate(ID As Long, Optional DefaultVal As Object = Nothing) As Object
            ' DefaultVal serves twice: as the fallback when no value is stored and as the result
            ' when the stored text does not parse with the SQL date patterns.
            Return DateTime.ToDate(GetValue(ID, DefaultVal), DefaultVal, Utils.DateTime.SQLPatterns)
        End Function

        ''' <summary>  Returns the Value </summary>
        Protected Function GetValueStringList(ID As Long) As List(Of String)
            Dim l As New List(Of String)
            ' A missing entry gives an empty string from GetValueN, and the length check below
            ' keeps empty pieces out of the result.
            Dim v = GetValueN(ID).ToString.NxSplit("##||##")
            For Each x As String In v
                If x.Length > 0 Then
                    ' Line-break characters are stripped from each item before it is returned.
                    l.Add(x.Replace(vbLf, "").Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbCr, "").Replace(vbLf, ""))
                End If
            Next
            Return l
        End Function

        ''' <summary>  Returns the Value </summary>
        Protected Function GetValueIntegerList(ID As Long) As List(Of Integer)
            Dim l As New List(Of Integer)
            ' Each "|"-separated piece is converted with ToInt32, reversing the join done by
            ' SetValueIntegerList.
            Dim v = GetValueN(ID).ToString.NxSplit("|")
            For Each x In v
                l.Add(x.ToString.ToInt32)
            Next
            Return l
        End Function

        ''' <summary>  Returns the Value </summary>
        Protected Function GetValueLocalizedString(ID As Integer) As SortedList(Of Languages, String)
            Dim L As New SortedList(Of Languages, String)
            Dim SV As String = GetValueN(ID)
            ' Text without the pair terminator, including an empty or missing value, yields an
            ' empty list.
            If (SV.Contains("{#|#}")) Then
                Dim v = SV.NxSplit("{#|#}")
                For Each s As String In v
                    If (s.Contains("{#&#}")) Then
                        ' The numeric text before the marker is converted implicitly to the
                        ' Languages value that SetValueLocalizedString wrote with CStr.
                        Dim LL As Languages = s.NxSplit("{#&#}")(0)
                        Dim Str As String = s.NxSplit("{#&#}")(1)
                        L.Add(LL, Str)
                    End If
                Next
            End If

            Return L
        End Function


        ''' <summary>  Returns the Value from current Idx </summary>
        Protected Function GetValue(ID As Long, DefaultVal As Object) As Object
            ' Before a load both a missing row and an offline server yield DefaultVal through
            ' LoadValueSpecific.
            If (Not Loaded) Then
                Return LoadValueSpecific(ID, DefaultVal).Value
            End If

            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing

            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            End If

            ' Either a user with no cached settings or a missing id falls back to DefaultVal.
            If (SortedV IsNot Nothing) Then
                If (SortedV.ContainsKey(ID)) Then
                    Return SortedV(ID).Value
                Else
                    Return DefaultVal
                End If
            Else
                Return DefaultVal
            End If
            End SyncLock
        End Function

        ''' <summary>  Returns the N Value from current Idx </summary>
        Protected Function GetValueN(ID As Long) As Object
            ' Before a load the row is queried with an empty default, so a missing row reads as an
            ' empty string.
            If (Not Loaded) Then
                Return LoadValueSpecific(ID, "").ValueN
            End If

            SyncLock AllUsersPropertiesList
            Dim SortedV As SortedList(Of Long, StoredValue) = Nothing

            If (AllUsersPropertiesList.ContainsKey(IDUser)) Then
                SortedV = AllUsersPropertiesList(IDUser)
            End If

            ' A missing user or id returns an empty string, which the list getters turn into an
            ' empty list.
            If (SortedV IsNot Nothing) Then
                If (SortedV.ContainsKey(ID)) Then
                    Return SortedV(ID).ValueN
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
            End SyncLock
        End Function

#End Region

    End Class
End Namespace
