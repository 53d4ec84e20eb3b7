Imports Ixleza.ERP.Database
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Security
''' <summary>
''' Sleduje a ukld zmny na zznamech.
''' </summary>
''' <remarks></remarks>
Public Class ChangeTracker
    Inherits UIBase(Of IChangeTracker)

    ''' <summary>
    ''' Uloen logu uivatelskch zmn.
    ''' </summary>
    Protected Class ICSAsyncSaver

        ''' <summary>
        ''' Copies the record identity and its tracked field changes into fields, then hands the
        ''' database write to a new background thread. The constructor returns before any row is
        ''' inserted.
        ''' </summary>
        Sub New(ByVal ID As Integer, _
                ByVal IDParent As Integer, _
                ByVal SubForm As Boolean, _
                ByVal RecordType As Tables, _
                ByVal RecordName As String, _
                ByVal RecordDescription As String, _
                ByVal TrackList As List(Of ChangeTrackerItem), _
                ByVal EditMode As ChangeTypes)
            Me.ID = ID
            Me.IDParent = IDParent
            Me.SubForm = SubForm
            Me.RecordType = RecordType
            Me.RecordName = RecordName
            Me.RecordDescription = RecordDescription
            Me.EditMode = EditMode
            ' The field holds the caller's own list object, not a copy. Save reads it later on
            ' another thread, so changes the caller makes to that list afterwards can still reach
            ' the log.
            Me.TrackList = TrackList
            'uloen do vlkna
            Dim bckTask As New System.Threading.Thread(AddressOf Save)
            ' No reference to the thread is kept, so nothing waits for it or sees its result. A
            ' failure shows up only through the logger call in Save.
            bckTask.Start()
        End Sub

        ''' <summary>
        ''' These fields are set once in the constructor before the thread starts, and after that
        ''' Save only reads them.
        ''' </summary>
        Private ID As Integer
        Private IDParent As Integer
        Private SubForm As Boolean = False
        Private RecordType As Database.Tables
        Private RecordName As String
        Private RecordDescription As String
        Private EditMode As Database.ChangeTypes
        Private TrackList As List(Of ChangeTrackerItem)

        ''' <summary>
        ''' Runs on the background thread and inserts one GLOBAL_ICS_Log row per tracked item,
        ''' reusing one command object for all of them. An empty TrackList inserts nothing.
        ''' </summary>
        Private Sub Save()
            Try
                'vytvoen unikn ID transakce, kter souvis se zmnami na zzmanech
                Dim CorrelationID As String = (Guid.NewGuid.ToString).ToUpper
                Using SQL As New SQLCommand
                    'detekce parent table
                    Dim IDRecordTypeParent As Tables = Tables._NA
                    ' With IDParent 0 the parent type stays _NA. With IDParent 5 and SubForm False
                    ' it becomes Table.Parent(RecordType). With IDParent 5 and SubForm True the
                    ' record's own type is stored as its parent type.
                    If IDParent > 0 Then
                        If SubForm = False Then
                            IDRecordTypeParent = Table.Parent(RecordType)
                        Else
                            IDRecordTypeParent = RecordType
                        End If
                    End If
                    'Projde celou kolekci zmncch vkontrolnch prvk
                    For Each v As ChangeTrackerItem In Me.TrackList
                        ' The statement is rebuilt for each item, but only the field name, control
                        ' name and the two values differ between rows.
                        Dim tSQL As String = ""
                        tSQL &= vbNewLine & " INSERT INTO [dbo].[GLOBAL_ICS_Log] "
                        tSQL &= vbNewLine & "            ([IDRecord] "
                        tSQL &= vbNewLine & "            ,[IDRecordType] "
                        tSQL &= vbNewLine & "            ,[IDParentRecord] "
                        tSQL &= vbNewLine & "            ,[IDParentRecordType] "
                        tSQL &= vbNewLine & "            ,[IDUser] "
                        tSQL &= vbNewLine & "            ,[RecordName] "
                        tSQL &= vbNewLine & "            ,[RecordDescription] "
                        tSQL &= vbNewLine & "            ,[FieldName] "
                        tSQL &= vbNewLine & "            ,[FieldControl] "
                        tSQL &= vbNewLine & "            ,[FieldValueOrig] "
                        tSQL &= vbNewLine & "            ,[FieldValueNew] "
                        tSQL &= vbNewLine & "            ,[Created] "
                        tSQL &= vbNewLine & "            ,[IDLanguage] "
                        tSQL &= vbNewLine & "            ,[GUID] "
                        tSQL &= vbNewLine & "            ,[ChangeType]) "
                        ' Uses INSERT ... SELECT with literal values. Integers are concatenated
                        ' bare, while the table enums are written as their quoted names through
                        ' ToString.
                        tSQL &= vbNewLine & " SELECT" & vbTab & "  " & Me.ID & ", "
                        tSQL &= vbNewLine & "            '" & Me.RecordType.ToString & "', "
                        tSQL &= vbNewLine & "            " & Me.IDParent & ", "
                        tSQL &= vbNewLine & "            '" & IDRecordTypeParent.ToString & "', "
                        ' The user ID and the active language are read when the thread runs, not
                        ' when SaveTrackingLog was called.
                        tSQL &= vbNewLine & "            " & Session.Info.User.ID & ", "  '[IDUser] 
                        ' Each text value passes through CorrectSQLString with a limit of 255
                        ' before it is quoted. If RecordName is Nothing, ToString throws, and the
                        ' Catch below then ends the whole batch.
                        tSQL &= vbNewLine & "            '" & SQLClient.Utils.Strings.CorrectSQLString(Me.RecordName.ToString, 255) & "', "
                        tSQL &= vbNewLine & "            '" & SQLClient.Utils.Strings.CorrectSQLString(Me.RecordDescription.ToString, 255) & "', "
                        tSQL &= vbNewLine & "            '" & SQLClient.Utils.Strings.CorrectSQLString(v.FieldName, 255) & "', "
                        tSQL &= vbNewLine & "            '" & SQLClient.Utils.Strings.CorrectSQLString(v.ControlName, 255) & "', "
                        tSQL &= vbNewLine & "            '" & SQLClient.Utils.Strings.CorrectSQLString(v.FieldOriginalValue.ToString, 255) & "', "
                        tSQL &= vbNewLine & "            '" & SQLClient.Utils.Strings.CorrectSQLString(v.FieldNewValue.ToString, 255) & "', "
                        tSQL &= vbNewLine & "            GetDate(), "
                        tSQL &= vbNewLine & "            " & Ixleza.ERP.Culture.Translation.Translator.ActiveLanguage & ", "
                        tSQL &= vbNewLine & "            '" & CorrelationID & "', "
                        ' EditMode is concatenated as its numeric enum value, unlike the table
                        ' types, which are stored as names.
                        tSQL &= vbNewLine & "            " & Me.EditMode & " "
                        SQL.CommandText = tSQL
                        ' This method opens no transaction around the loop. An exception on one
                        ' item skips the remaining items, while the rows already executed stay as
                        ' executed.
                        SQL.ExecuteNonQuery(3)
                    Next v
                End Using
            Catch ex As Exception
                ' The exception is logged together with the current method and is not rethrown,
                ' because no caller waits on this thread.
                Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Uloen logu uivatelskch zmn v centralizovanm systmu.
    ''' </summary>
    ''' <param name="ID">ID zznamu.</param>
    ''' <param name="IDParent">ID rodie zznamu.</param>
    ''' <param name="SubForm">Detekce subformulae.</param>
    ''' <param name="RecordType">Typ zznamu.</param>
    ''' <param name="TrackList">Kolekce trackovanch poloek (zmnnch polch)</param>
    ''' <param name="RecordName">Nzev zznamu.</param>
    ''' <param name="RecordDescription">Popis zznamu.</param>
    ''' <param name="EditMode">Typ a zvaha provedench zmn zznamu.</param>
    Public Shared Sub SaveTrackingLog(ByVal ID As Integer, ByVal IDParent As Integer, ByVal SubForm As Boolean, ByVal RecordType As Database.Tables, _
                                      ByVal RecordName As String, ByVal RecordDescription As String, _
                                      ByVal TrackList As List(Of ChangeTrackerItem), ByVal EditMode As ChangeTypes)
        ' Creating the instance is what starts the background save, and the instance is not used
        ' afterwards. This call therefore returns at once.
        Dim isSaver As New ICSAsyncSaver(ID, IDParent, SubForm, RecordType, RecordName, RecordDescription, TrackList, EditMode)
    End Sub

    ''' <summary>
    ''' Zobraz seznam log pro urit typ zznamu.
    ''' </summary>
    ''' <param name="ID">ID zznamu.</param>
    ''' <param name="Type">Typ zznamu.</param>
    ''' <remarks></remarks>
    Public Shared Sub ShowLog(ByVal ID As Integer, ByVal Type As Database.Tables)
        ' Does nothing when no UI implementation is set on UIBase. Otherwise it passes the record
        ' ID and type on to that implementation.
        If UIBase(Of IChangeTracker).UI IsNot Nothing Then
            UIBase(Of IChangeTracker).UI.ShowLog(ID, Type)
        End If
    End Sub

End Class
End Namespace
