' Caches named settings for one configuration class, read from the EXTENSION_Settings table and
' filtered by the subclass's Key. The constructor fills the cache synchronously, and
' ReloadConfiguration refreshes it later on a background thread. Typed setters, usually called
' from subclass properties through CallerMemberName, change only the cache and mark entries
' Modified. SaveConfiguration then writes entries back row by row and raises progress events.
' Typed getters read the cache once Loaded is set and otherwise query one row per call; each
' setting has a short Value column and a long ValueN column, which holds long strings and lists.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia

Namespace Config.Extensions
''' <summary>
''' Base class for clases with extened config saved into SQL
''' </summary>
Public MustInherit Class ExtendedConfiguration
    Inherits ConfigurationBase

    ''' <summary>
    ''' Total is the number of cached entries and Index is the zero-based position of the entry just
    ''' handled, reported whether or not that entry was written.
    ''' </summary>
    Public Event ConfigurationSaving(Total As Integer, Index As Integer)
    ''' <summary>
    ''' Keyed by property name and also used as the lock object for every read and write of the
    ''' cache.
    ''' </summary>
    Private AllPropertiesList As New SortedList(Of String, StoredValue)

    ''' <summary>
    ''' Set only after a full read finishes without error. While it is False, the getters query the
    ''' database on each call, and SaveConfiguration refuses to run.
    ''' </summary>
    Private Loaded As Boolean = False

    <Browsable(False)>
    Public MustOverride ReadOnly Property Key As String

    <Browsable(False)>
    Public MustOverride ReadOnly Property Text As String


    ''' <summary>
    ''' The overridden Key is read during base construction, before the derived constructor body
    ''' runs, so Key must not depend on state that the derived constructor sets.
    ''' </summary>
    Public Sub New()
        LoadConfiguration()
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Any failure is logged and swallowed, which leaves Loaded False and the cache empty or partly
    ''' filled.
    ''' </summary>
    Private Sub LoadConfiguration()
        Try
            Using SQLC As New NSCore.SQLClient.SQLCommand
                AllPropertiesList.Clear()
                SQLC.CommandText = "SELECT " &
                                   " PropertyName, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N " &
                                   " From EXTENSION_Settings with (nolock) WHERE PropertyName is not null AND ClassName='" & Key.Replace("'", "''") & "' "

                Dim RDR As Microsoft.Data.SqlClient.SqlDataReader = SQLC.ExecuteReader()
                While RDR.Read()
                    ' If several rows share a PropertyName, only the first one read is kept.
                    If AllPropertiesList.ContainsKey(RDR("PropertyName")) = False Then
                        ' A null SET_VALUE_N becomes an empty string through DBNull.ToString, and
                        ' the value is trimmed.
                        AllPropertiesList.Add(RDR("PropertyName"), New StoredValue(RDR("PropertyName"), RDR("SET_VALUE"), RDR("SET_VALUE_N").ToString.Trim()))
                    End If
                End While
                RDR.Close()

                Loaded = True
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Returns before the refresh finishes and gives no completion signal, so reads made right
    ''' afterwards may still see the old values.
    ''' </summary>
    Public Sub ReloadConfiguration()
        Dim t As New System.Threading.Thread(AddressOf ReloadConfigurationAsync)
        t.Start()
    End Sub

    Private Sub ReloadConfigurationAsync()
        Try
            Using SQLC As New NSCore.SQLClient.SQLCommand
                SQLC.CommandText = "SELECT PropertyName, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N  From EXTENSION_Settings with (nolock) WHERE PropertyName is not null AND ClassName='" & Key.Replace("'", "''") & "' "
                Dim RDR As Microsoft.Data.SqlClient.SqlDataReader = SQLC.ExecuteReader()
                While RDR.Read()
                    ' The lock is taken per row, so getters and setters on other threads can run
                    ' between rows during a reload.
                    SyncLock AllPropertiesList
                        ' An existing entry is overwritten and its Modified flag cleared, so
                        ' unsaved local edits to properties that exist in the table are discarded.
                        ' Entries with no matching row are left as they were.
                        If AllPropertiesList.ContainsKey(RDR("PropertyName")) Then
                            With AllPropertiesList(RDR("PropertyName"))
                                .Modified = False
                                .Value = RDR("SET_VALUE")
                                .ValueN = RDR("SET_VALUE_N").ToString.Trim()
                            End With
                        Else
                            AllPropertiesList.Add(RDR("PropertyName"), New StoredValue(RDR("PropertyName"), RDR("SET_VALUE"), RDR("SET_VALUE_N").ToString.Trim()))
                        End If
                    End SyncLock
                End While
                RDR.Close()
                Loaded = True
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Used by the getters while the cache is not loaded. A missing row yields DefaultVal in both
    ''' Value and ValueN. Unlike the bulk loads, this method logs errors and then rethrows them to
    ''' the caller.
    ''' </summary>
    Private Function LoadValueSpecific(PropertyName As String, DefaultVal As String) As StoredValue
        Try
            Using SQLC As New NSCore.SQLClient.SQLCommand
                SQLC.CommandText = "SELECT PropertyName, isnull(SET_VALUE,'') as SET_VALUE, SET_VALUE_N " &
                                   " From EXTENSION_Settings with (nolock) " &
                                   "WHERE PropertyName ='" & PropertyName.Replace("'", "''") & "' AND ClassName='" & Key.Replace("'", "''") & "' "

                Dim RDR As Microsoft.Data.SqlClient.SqlDataReader = SQLC.ExecuteReader()
                If RDR.Read() Then
                    Return New StoredValue(RDR("PropertyName"), RDR("SET_VALUE"), RDR("SET_VALUE_N").ToString.Trim())
                Else
                    Return New StoredValue(PropertyName, DefaultVal, DefaultVal)
                End If
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' With ModifiedOnly True, only entries flagged Modified are written; with False, every cached
    ''' entry is written. Modified flags are not cleared here, so a later ModifiedOnly save writes
    ''' the same entries again until a reload clears them.
    ''' </summary>
    Public Sub SaveConfiguration(ModifiedOnly As Boolean)
        ' This check is outside the Try, so a failed load makes the save throw without adding the
        ' configuration-changed event.
        If Not Loaded Then Throw New Exception("Configuration not loaded! Can't save non-loaded configurations.")
        Try
            Using SQLC As New NSCore.SQLClient.SQLCommand

                Dim Index As Integer = 0
                ' The lock is held for every database round trip of the save, so setters and
                ' getters on other threads block until the save ends.
                SyncLock AllPropertiesList
                For Each PropKey As String In AllPropertiesList.Keys
                    If AllPropertiesList.Item(PropKey).Modified Or ModifiedOnly = False Then
                        'Save only modified, if modified only is true
                        SQLC.CommandText = "" &
                                        "IF NOT EXISTS(SELECT * FROM EXTENSION_Settings " &
                                        "WHERE  PropertyName='" & PropKey.Replace("'", "''") & "' " &
                                        "AND ClassName='" & Key.Replace("'", "''") & "') " &
                                        "BEGIN " &
                                        "		INSERT INTO EXTENSION_Settings (ClassName,PropertyName,SET_VALUE,SET_VALUE_N)  " &
                                        "		SELECT '" & Key.Replace("'", "''") & "','" & PropKey.Replace("'", "''") &
                                        "','" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(AllPropertiesList.Item(PropKey).Value, 50) &
                                        "','" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(AllPropertiesList.Item(PropKey).ValueN, 20000) & "' " &
                                        "END " &
                                        "ELSE	" &
                                        "BEGIN " &
                                        "		UPDATE EXTENSION_Settings " &
                                        "		SET		SET_VALUE = '" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(AllPropertiesList.Item(PropKey).Value, 50) & "', " &
                                        "				SET_VALUE_N = '" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(AllPropertiesList.Item(PropKey).ValueN, 20000) & "' " &
                                        "		WHERE	PropertyName='" & PropKey.Replace("'", "''") & "' AND " &
                                        "               ClassName='" & Key.Replace("'", "''") & "' " &
                                        "END "

                        SQLC.ExecuteNonQuery(3)
                    End If
                    ' Raised for skipped entries too, so with 5 cached entries the handlers see
                    ' (5,0) through (5,4).
                    RaiseEvent ConfigurationSaving(AllPropertiesList.Count, Index)
                    Index += 1
                Next
                End SyncLock
            End Using
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs whether the loop succeeds or throws, so listeners are told the configuration
            ' changed even after a failed save.
            Beacon.Controler.UIPublic.AddEvent(Beacon.Events._ConfigurationChanged)
        End Try
    End Sub


#Region "Setters - Get/Set local for executing cenario"

    ''' <summary>
    ''' When called from a property named Timeout with no second argument, the value is stored under
    ''' "Timeout". Nothing reaches the database until SaveConfiguration.
    ''' </summary>
    Public Sub SetValueInteger(Val As Integer, <CallerMemberName> Optional PropertyName As String = "")
        SyncLock AllPropertiesList
            If AllPropertiesList.ContainsKey(PropertyName) Then
                AllPropertiesList(PropertyName).Value = Val.ToString
            Else
                AllPropertiesList.Add(PropertyName, New StoredValue(PropertyName, Val.ToString, ""))
            End If
            AllPropertiesList(PropertyName).Modified = True
        End SyncLock
    End Sub

    Public Sub SetValueBoolean(Val As Boolean, <CallerMemberName> Optional PropertyName As String = "")
        SyncLock AllPropertiesList
            If AllPropertiesList.ContainsKey(PropertyName) Then
                ' Stores the text "1" or "0", which is the form GetValueBoolean compares against.
                AllPropertiesList(PropertyName).Value = If(Val, 1, 0)
            Else
                AllPropertiesList.Add(PropertyName, New StoredValue(PropertyName, If(Val, 1, 0), ""))
            End If
            AllPropertiesList(PropertyName).Modified = True
        End SyncLock
    End Sub

    Public Sub SetValueString(Val As String, <CallerMemberName> Optional PropertyName As String = "")
        SyncLock AllPropertiesList
            If AllPropertiesList.ContainsKey(PropertyName) Then
                AllPropertiesList(PropertyName).Value = Val
            Else
                AllPropertiesList.Add(PropertyName, New StoredValue(PropertyName, Val, ""))
            End If
            AllPropertiesList(PropertyName).Modified = True
        End SyncLock
    End Sub
    ''' <summary>
    ''' Long text goes to ValueN, and Value is left untouched; read it back with GetValueLongString.
    ''' </summary>
    Public Sub SetValueLongString(Val As String, <CallerMemberName> Optional PropertyName As String = "")
        SyncLock AllPropertiesList
            If AllPropertiesList.ContainsKey(PropertyName) Then
                AllPropertiesList(PropertyName).ValueN = Val
            Else
                AllPropertiesList.Add(PropertyName, New StoredValue(PropertyName, "", Val))
            End If
            AllPropertiesList(PropertyName).Modified = True
        End SyncLock
    End Sub
    Public Sub SetValueDouble(Val As Double, <CallerMemberName> Optional PropertyName As String = "")
        SyncLock AllPropertiesList
            If AllPropertiesList.ContainsKey(PropertyName) Then
                ' Double.ToString formats the number with the current culture.
                AllPropertiesList(PropertyName).Value = Val.ToString
            Else
                AllPropertiesList.Add(PropertyName, New StoredValue(PropertyName, Val.ToString, ""))
            End If
            AllPropertiesList(PropertyName).Modified = True
        End SyncLock
    End Sub

    Public Sub SetValueDate(Val As Object, <CallerMemberName> Optional PropertyName As String = "")
        ' The date is stored as text in the SQL pattern, so that GetValueDate can parse it back
        ' with the matching SQLPatterns list.
        Dim DateVal = NSCore.Culture.DateTime.ToDate(Val)
        Dim DateText As String = DateVal.ToString(NSCore.SQLClient.Utils.DateTime.SQLPattern)
        SyncLock AllPropertiesList
            If AllPropertiesList.ContainsKey(PropertyName) Then
                AllPropertiesList(PropertyName).Value = DateText
            Else
                AllPropertiesList.Add(PropertyName, New StoredValue(PropertyName, DateText, ""))
            End If
            AllPropertiesList(PropertyName).Modified = True
        End SyncLock
    End Sub

    ''' <summary>
    ''' Empty items are dropped and the rest are joined with "##||##", so {"a","","b"} becomes
    ''' "a##||##b" and an empty list becomes "". An item that contains the separator splits into
    ''' several items when read back.
    ''' </summary>
    Public Sub SetValueStringList(Value As List(Of String), <CallerMemberName> Optional PropertyName As String = "")
        Dim VAL As String = ""
        For Each strVal As String In Value
            If strVal.Length > 0 Then
                If VAL.Length = 0 Then
                    VAL &= strVal
                Else
                    VAL &= "##||##" & strVal
                End If
            End If
        Next

        SyncLock AllPropertiesList
            If AllPropertiesList.ContainsKey(PropertyName) Then
                AllPropertiesList(PropertyName).ValueN = VAL
            Else
                AllPropertiesList.Add(PropertyName, New StoredValue(PropertyName, "", VAL))
            End If
            AllPropertiesList(PropertyName).Modified = True
        End SyncLock

    End Sub
    ''' <summary>
    ''' Items are joined with "|", so {1,2,3} becomes "1|2|3" and an empty list becomes "".
    ''' </summary>
    Public Sub SetValueIntegerList(Value As List(Of Integer), <CallerMemberName> Optional PropertyName As String = "")
        Dim VAL As String = ""
        For Each intVal As Integer In Value
            If VAL.Length = 0 Then
                VAL &= intVal
            Else
                VAL &= "|" & intVal
            End If
        Next

        SyncLock AllPropertiesList
            If AllPropertiesList.ContainsKey(PropertyName) Then
                AllPropertiesList(PropertyName).ValueN = VAL
            Else
                AllPropertiesList.Add(PropertyName, New StoredValue(PropertyName, "", VAL))
            End If
            AllPropertiesList(PropertyName).Modified = True
        End SyncLock

    End Sub

    ''' <summary>
    ''' Both the stored text and the default pass through ToString and ToInt32, so an integer
    ''' default comes back unchanged.
    ''' </summary>
    Public Function GetValueInteger(DefaultVal As Integer, <CallerMemberName> Optional PropertyName As String = "") As Integer
        Return NSCore.TypeExtensions.ToInt32(GetValue(PropertyName, DefaultVal).ToString())
    End Function
    Public Function GetValueBoolean(Optional DefaultVal As Object = False, <CallerMemberName> Optional PropertyName As String = "") As Boolean
        ' A Boolean default is turned into 1 or 0 first. The result is True only when the stored
        ' value converts to 1: "1" gives True, and "0" or "2" gives False.
        Return If(NSCore.TypeExtensions.ToInt32(GetValue(PropertyName, If(TypeOf DefaultVal Is Boolean, If(CBool(DefaultVal), 1, 0), DefaultVal)).ToString()) = 1, True, False)
    End Function
    Public Function GetValueString(Optional DefaultVal As String = "", <CallerMemberName> Optional PropertyName As String = "") As String
        Return GetValue(PropertyName, DefaultVal)
    End Function
    Public Function GetValueLongString(Optional DefaultVal As String = "", <CallerMemberName> Optional PropertyName As String = "") As String
        ' Before loading, a missing row gives DefaultVal through LoadValueSpecific. After loading,
        ' a missing key gives DefaultVal, and a present key gives its ValueN even if that is
        ' empty.
        If Not Loaded Then Return LoadValueSpecific(PropertyName, DefaultVal).ValueN
        SyncLock AllPropertiesList
            If Not AllPropertiesList.ContainsKey(PropertyName) Then Return DefaultVal
        End SyncLock
        Return GetValueN(PropertyName)
    End Function
    Public Function GetValueDouble(Optional DefaultVal As Double = 0, <CallerMemberName> Optional PropertyName As String = "") As Double
        Return NSCore.SQLClient.Utils.Numeric.ToDouble(GetValue(PropertyName, DefaultVal))
    End Function
    Public Function GetValueDate(Optional DefaultVal As Object = Nothing, <CallerMemberName> Optional PropertyName As String = "") As Object
        ' DefaultVal is passed twice: as the value used when the key is absent, and as the
        ' fallback if the stored text cannot be parsed as a date.
        Return NSCore.Culture.DateTime.ToDate(GetValue(PropertyName, DefaultVal), DefaultVal, NSCore.SQLClient.Utils.DateTime.SQLPatterns)
    End Function

    Public Function GetValueStringList(<CallerMemberName> Optional PropertyName As String = "") As List(Of String)
        Dim Ret As New List(Of String)

        ' Splits ValueN on the separator used by SetValueStringList and keeps only non-empty
        ' pieces.
        For Each Item As String In GetValueN(PropertyName).ToString.NxSplit("##||##")
            If Item.Length > 0 Then
                Ret.Add(Item)
            End If
        Next
        Return Ret
    End Function
    Public Function GetValueIntegerList(<CallerMemberName> Optional PropertyName As String = "") As List(Of Integer)
        Dim Ret As New List(Of Integer)

        ' Each piece between "|" separators is converted with ToInt32, reversing
        ' SetValueIntegerList.
        For Each Item As String In GetValueN(PropertyName).ToString.NxSplit("|")
            Ret.Add(NSCore.TypeExtensions.ToInt32(Item.ToString))
        Next
        Return Ret
    End Function

    ''' <summary>
    ''' After loading, this answers from the cache, falling back to DefaultVal. Before loading, it
    ''' costs one database query per call.
    ''' </summary>
    Private Function GetValue(PropertyName As String, DefaultVal As Object) As Object
        If Not Loaded Then
            Return LoadValueSpecific(PropertyName, DefaultVal).Value
        Else
            SyncLock AllPropertiesList
                If AllPropertiesList.ContainsKey(PropertyName) Then
                    Return AllPropertiesList(PropertyName).Value
                Else
                    Return DefaultVal
                End If
            End SyncLock
        End If
    End Function
    ''' <summary>
    ''' A missing property gives "", both from the cache and from the single-row query.
    ''' </summary>
    Private Function GetValueN(PropertyName As String) As Object
        If Not Loaded Then
            Return LoadValueSpecific(PropertyName, "").ValueN
        End If
        If Session.Info.User.InterfaceType = NSCore.Attributes.eUserInterfaceType.reSellerMobile Then
        End If
        SyncLock AllPropertiesList
            If AllPropertiesList.ContainsKey(PropertyName) Then
                Return AllPropertiesList(PropertyName).ValueN
            Else
                Return ""
            End If
        End SyncLock
    End Function

#End Region
#End Region
    ''' <summary>
    ''' Holds one row's short and long columns together with a flag that marks local edits not yet
    ''' written.
    ''' </summary>
    Friend Class StoredValue
        Public Property PropertyName As String = ""
        Public Property Value As String = ""
        Public Property ValueN As String = ""
        ''' <summary>
        ''' Set by every setter and cleared only when a reload finds a row for the property.
        ''' </summary>
        Public Property Modified As Boolean = False
        Public Property IsValid As Boolean = True

        Public Sub New(ByVal PropertyName As String, ByVal v As String, ByVal vN As String)
            Me.PropertyName = PropertyName
            Me.Value = v
            Me.ValueN = vN
            Me.IsValid = True
        End Sub
        ''' <summary>
        ''' Creates an entry flagged invalid whose property name and values stay empty.
        ''' </summary>
        Public Sub New(ByVal ID As Int64)
            Me.IsValid = False
        End Sub
    End Class


End Class

End Namespace
