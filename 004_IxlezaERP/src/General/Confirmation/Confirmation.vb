' Keeps a confirmation record in the GLOBAL_Confirmation table and links it to a record in another
' table chosen by the confirmation type. Save writes the fields and then stores the confirmation
' ID in the mapped column of the connected row. ExistsConfirmation and
' GetConfirmationIDByConnectedID later follow that column back to the confirmation.
' ChangeConfirmationStatus combines these: it checks for a linked confirmation and either loads
' and re-saves it with a new state and time, or creates and links a new one. Results travel as
' MethodResponse values carrying a status, and exceptions are logged rather than rethrown.
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.General
Imports Ixleza.ElvaLia.General.Confirmation
Imports Ixleza.ElvaLia.Localization
Imports Ixleza.ElvaLia.Logistics
Imports MethodResponseStatus = Ixleza.ElvaLia.Logistics.MethodResponseStatus
Imports Ixleza.ElvaLia.SQLClient

Namespace General.Confirmation
    Public Class Confirmation

#Region " Private properties "

        ''' <summary>
        ''' -1 marks a confirmation that has no table row yet; Save then adds one and stores its ID
        ''' here before writing the fields.
        ''' </summary>
        Private _ID As Int32
        Private _State As ConfirmationState
        Private _Type As ConfirmationType
        ''' <summary>
        ''' ChangeConfirmationStatus sets this to DateTime.Now each time it changes the state.
        ''' </summary>
        Private _DateTime As DateTime
        Private _Note As String
        Private _Solution As String
        Private _UserID As Integer

#End Region

#Region " Public properties "

        Public Property ID() As Int32
            Get
                Return _ID
            End Get
            Set(ByVal value As Int32)
                _ID = value
            End Set
        End Property

        Public Property State() As ConfirmationState
            Get
                Return _State
            End Get
            Set(ByVal value As ConfirmationState)
                _State = value
            End Set
        End Property

        Public Property Type() As ConfirmationType
            Get
                Return _Type
            End Get
            Set(ByVal value As ConfirmationType)
                _Type = value
            End Set
        End Property

        Public Property DateTime() As DateTime
            Get
                Return _DateTime
            End Get
            Set(ByVal value As DateTime)
                _DateTime = value
            End Set
        End Property

        Public Property Note() As String
            Get
                Return _Note
            End Get
            Set(ByVal value As String)
                _Note = value
            End Set
        End Property

        Public Property Solution() As String
            Get
                Return _Solution
            End Get
            Set(ByVal value As String)
                _Solution = value
            End Set
        End Property

        Public Property UserID() As Integer
            Get
                Return _UserID
            End Get
            Set(ByVal value As Integer)
                _UserID = value
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Every constructor starts with ID -1, so the first Save creates a row. Fields that an
        ''' overload doesn't take keep their default values, Nothing for Note and Solution.
        ''' </summary>
        Public Sub New(type As ConfirmationType, state As ConfirmationState, dateTime As DateTime,
                       note As String, solution As String, userID As Integer)
            Me.ID = -1
            Me.Type = type
            Me.State = state
            Me.DateTime = dateTime
            Me.Note = note
            Me.Solution = solution
            Me.UserID = userID
        End Sub

        Public Sub New(type As ConfirmationType, state As ConfirmationState, dateTime As DateTime,
                       note As String, userID As Integer)
            Me.ID = -1
            Me.Type = type
            Me.State = state
            Me.DateTime = dateTime
            Me.Note = note
            Me.UserID = userID
        End Sub

        ''' <summary>
        ''' ChangeConfirmationStatus uses this overload for new confirmations, which carry no note
        ''' or solution.
        ''' </summary>
        Public Sub New(type As ConfirmationType, state As ConfirmationState, dateTime As DateTime,
               userID As Integer)
            Me.ID = -1
            Me.Type = type
            Me.State = state
            Me.DateTime = dateTime
            Me.UserID = userID
        End Sub

        ''' <summary>
        ''' Empty constructor
        ''' </summary>
        Protected Sub New()
            ' GetConfirmationByID uses an instance made here only to call GetByID; the loaded
            ' confirmation is a separate object built from the row.
            Me.ID = -1
        End Sub

#End Region

#Region "Public class methods"

        ''' <summary>
        ''' Resetting ID to -1 forces a new GLOBAL_Confirmation row even when the object was loaded
        ''' from the database. Saving a loaded confirmation this way therefore copies it and relinks
        ''' the connected record to the copy.
        ''' </summary>
        Public Shared Function AddConfirmation(confirmation As Confirmation, ConnectedID As Int32) As MethodResponse(Of Int32)
            confirmation.ID = -1
            Return confirmation.Save(ConnectedID)
        End Function

        ''' <summary>
        ''' Keeps the current ID: -1 adds a row, and any other value updates that row.
        ''' </summary>
        Public Shared Function SaveConfirmation(confirmation As Confirmation, ConnectedID As Int32) As MethodResponse(Of Int32)
            Return confirmation.Save(ConnectedID)
        End Function

#End Region

#Region " Public methods caller "

        ''' <summary>
        ''' Saves confirmation to database and links it to the connected record
        ''' </summary>
        Public Function Save(ConnectedID As Integer) As MethodResponse(Of Int32)
            'Temp variable for returning data
            Dim response As New MethodResponse(Of Int32)
            Try
                'SQL command for saving confirmation
                Using cmd As New SQLCommand
                    ' The link target is resolved first, so an unmapped type returns OutOfRange
                    ' before any row is added.
                    Dim DestinationLink As TableColumnPair = GetTableAndColumnName(Type)
                    If DestinationLink.TableName.Equals("") Then
                        response.ResponseStatus = New ResponseStatus(MethodResponseStatus.OutOfRange, "Neznámý typ potvrzení")
                        Return response
                    End If
                    ' ID is stored on the object before the update runs. If a later step fails,
                    ' the object keeps the new ID and another Save updates that row rather than
                    ' adding a second one.
                    If (ID = -1) Then
                        ID = Table.AddRow("GLOBAL_Confirmation")
                    End If
                    ' The fields are written by an UPDATE once the row exists, so the same
                    ' statement serves both new and existing confirmations.
                    cmd.CommandText =
                        vbCrLf & " UPDATE [GLOBAL_Confirmation] " &
                               vbCrLf & " SET    [Type] = @TYPE, " &
                               vbCrLf & "        [Status] = @STATUS, " &
                               vbCrLf & "        [Note] = @NOTE, " &
                               vbCrLf & "        [Date] = @DATE, " &
                               vbCrLf & "        [Solution] = @SOLUTION, " &
                               vbCrLf & "        [UserID] = @USERID " &
                               vbCrLf & " WHERE  [ID] = @ID "

                    cmd.AddParameter("@ID", SqlDbType.Int, ID)
                    cmd.AddParameter("@TYPE", SqlDbType.Int, Type)
                    cmd.AddParameter("@STATUS", SqlDbType.Int, State)
                    cmd.AddParameter("@NOTE", SqlDbType.NVarChar, Note)
                    cmd.AddParameter("@DATE", SqlDbType.DateTime, DateTime)
                    cmd.AddParameter("@SOLUTION", SqlDbType.NVarChar, Solution)
                    cmd.AddParameter("@USERID", SqlDbType.NVarChar, UserID)

                    ' ResponseValue is kept only when this update and the link update below both
                    ' hit a row. The status set here is replaced by the status of the link update
                    ' below.
                    If (cmd.ExecuteNonQuery() > 0) Then
                        response.ResponseStatus = New ResponseStatus(MethodResponseStatus.Done)
                        response.ResponseValue = ID
                    Else
                        response.ResponseStatus = New ResponseStatus(MethodResponseStatus.FormatNotCorrect)
                    End If

                    'SQL command for linking confirmation to the connected record
                    cmd.CommandText =
                        vbCrLf & " UPDATE " & DestinationLink.TableName & " " &
                              vbCrLf & " SET " & DestinationLink.ColumnName & " = " & ID & " " &
                              vbCrLf & " WHERE [ID] = " & ConnectedID

                    ' The link update writes ID into the mapped column of row ConnectedID. For
                    ' example, type TransportRouteItem with ID 42 and ConnectedID 7 sets
                    ' [DOPRAVA_RoutePlan_Item].[ConfirmationID] to 42 where ID is 7. If no row
                    ' matches, the value is set to 0, which ChangeConfirmationStatus reads as
                    ' failure.
                    If (cmd.ExecuteNonQuery() > 0) Then
                        response.ResponseStatus = New ResponseStatus(MethodResponseStatus.Done)
                    Else
                        response.ResponseStatus = New ResponseStatus(MethodResponseStatus.SaveError)
                        response.ResponseValue = 0
                    End If
                End Using
            Catch ex As Exception
                ' Any exception, including one from Table.AddRow or from either update, ends here
                ' with value 0 and the exception message in the status.
                response.ResponseStatus = New ResponseStatus(MethodResponseStatus.CriticalError, ex.Message.ToString())
                response.ResponseValue = 0
                Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            End Try

            Return response
        End Function

        ''' <summary>
        ''' On NoData or CriticalError, GetByID does not assign the response value, so callers must
        ''' check the status before using it.
        ''' </summary>
        Public Shared Function GetConfirmationByID(ConfirmationID As Int32) As MethodResponse(Of Confirmation)
            Dim oConf = New Confirmation
            Return oConf.GetByID(ConfirmationID)
        End Function

#End Region

#Region " Methods "

        Public Function GetByID(ConfirmationID As Int32) As MethodResponse(Of Confirmation)
            Dim response As New MethodResponse(Of Confirmation)
            Try
                'SQL command for getting confirmation data
                Using cmd As New SQLCommand
                    Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                    cmd.CommandText =
                        vbCrLf & " SELECT [Type], " &
                               vbCrLf & "        [Status], " &
                               vbCrLf & "        [Note], " &
                               vbCrLf & "        [Date], " &
                               vbCrLf & "        [Solution], " &
                               vbCrLf & "        [UserID] " &
                               vbCrLf & " FROM   [GLOBAL_Confirmation] with (nolock) " &
                               vbCrLf & " WHERE  [ID] = @ID "
                    cmd.AddParameter("@ID", SqlDbType.Int, ConfirmationID)

                    dr = cmd.ExecuteReader()

                    'Process the data from reader
                    If dr.HasRows Then
                        dr.Read()
                        ' Type and Status pass through ToInt32 with -1 as its argument before the
                        ' enum cast. Date and UserID are converted directly, so a null Date or a
                        ' blank UserID throws and the call returns CriticalError.
                        response.ResponseValue = New Confirmation(CType(dr("Type").ToString().ToInt32(-1), ConfirmationType),
                                                            CType(dr("Status").ToString().ToInt32(-1), ConfirmationState),
                                                            CDate(dr("Date")),
                                                            dr("Note").ToString().Trim(),
                                                            dr("Solution").ToString().Trim(),
                                                            CInt(dr("UserID").ToString().Trim()))
                        ' The constructor sets ID to -1, so the requested ID is put back here;
                        ' this lets a later Save update this row instead of adding one.
                        response.ResponseValue.ID = ConfirmationID

                        response.ResponseStatus = New ResponseStatus(MethodResponseStatus.Done)
                    Else
                        response.ResponseStatus = New ResponseStatus(MethodResponseStatus.NoData)
                    End If

                End Using
            Catch ex As Exception
                response.ResponseStatus = New ResponseStatus(MethodResponseStatus.CriticalError, ex.Message.ToString())
                Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            End Try
            Return response
        End Function

        ''' <summary>
        ''' Maps each confirmation type to the table and column that hold the confirmation ID on the
        ''' connected record. The names carry their brackets because callers splice them straight
        ''' into SQL text. Types not listed leave the pair as newly constructed, and Save returns
        ''' OutOfRange when its table name is empty.
        ''' </summary>
        Private Shared Function GetTableAndColumnName(ConfirmationType As ConfirmationType) As TableColumnPair
            Dim TCPair As New TableColumnPair
            Select Case ConfirmationType
                Case Ixleza.ElvaLia.General.Confirmation.ConfirmationType.TransportOrder
                    TCPair.TableName = "[DOPRAVA_RoutePlan_DriveOrder]"
                    TCPair.ColumnName = "[DriveOrderStatus]"
                Case Ixleza.ElvaLia.General.Confirmation.ConfirmationType.TransportOrderTarget
                    TCPair.TableName = "[DOPRAVA_RoutePlan_Target]"
                    TCPair.ColumnName = "[Confirmed]"
                Case Ixleza.ElvaLia.General.Confirmation.ConfirmationType.TransportRouteItem
                    TCPair.TableName = "[DOPRAVA_RoutePlan_Item]"
                    TCPair.ColumnName = "[ConfirmationID]"
                Case Ixleza.ElvaLia.General.Confirmation.ConfirmationType.DocumentItem_CustomInfo
                    TCPair.TableName = "[DOKLADY_Polozky_CustomInfo]"
                    TCPair.ColumnName = "[ConfirmationID]"

            End Select
            Return TCPair
        End Function

        Public Shared Function ExistsConfirmation(ConnectedID As Int32, Type As ConfirmationType) As Boolean
            Try
                Using cmd As New SQLCommand
                    Dim TCPair = GetTableAndColumnName(Type)
                    ' ISNULL turns both a missing link value and a missing confirmation row into
                    ' -1, so the check is true only for a positive confirmation ID. Any error is
                    ' logged and reported as False.
                    cmd.CommandText =
                                    vbCrLf & "	SELECT	ISNULL	(( " &
                                    vbCrLf & "					SELECT		ID " &
                                    vbCrLf & "					FROM		GLOBAL_Confirmation		WITH (NOLOCK) " &
                                    vbCrLf & "					WHERE		ID =	(	SELECT		" & TCPair.ColumnName & " " &
                                    vbCrLf & "											FROM		" & TCPair.TableName & " WITH (NOLOCK) " &
                                    vbCrLf & "											WHERE		ID = " & ConnectedID & " " &
                                    vbCrLf & "										) " &
                                    vbCrLf & "					), -1) "

                    Return cmd.ScalarInt32 > 0
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Unlike ExistsConfirmation, this query has no ISNULL fallback; ChangeConfirmationStatus
        ''' calls it only after ExistsConfirmation returned True. Exceptions are logged and turn
        ''' into -1.
        ''' </summary>
        Public Shared Function GetConfirmationIDByConnectedID(ConnectedID As Int32, Type As ConfirmationType) As Int32
            Try
                Using cmd As New SQLCommand
                    Dim TCPair = GetTableAndColumnName(Type)
                    cmd.CommandText =
                                    vbCrLf & "	SELECT		ID " &
                                    vbCrLf & "	FROM		GLOBAL_Confirmation		WITH (NOLOCK) " &
                                    vbCrLf & "	WHERE		ID =	(	SELECT		" & TCPair.ColumnName & " " &
                                    vbCrLf & "							FROM		" & TCPair.TableName & " WITH (NOLOCK) " &
                                    vbCrLf & "							WHERE		ID = " & ConnectedID & " " &
                                    vbCrLf & "						) "

                    Return cmd.ScalarInt32
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Returns the confirmation ID on success and -1 on any failure. For example, if row 7 of
        ''' the mapped table already points to confirmation 42, that confirmation gets the new state
        ''' and the current time and 42 is returned; otherwise a new confirmation is created and
        ''' linked. The UserID argument is written only for a new confirmation, and an existing one
        ''' keeps its stored user.
        ''' </summary>
        Public Shared Function ChangeConfirmationStatus(ConnectedID As Int32, Type As ConfirmationType, Status As ConfirmationState, UserID As Int32) As Int32
            Try
                If ExistsConfirmation(ConnectedID, Type) Then

                    ' Save is given the same ConnectedID, so it also rewrites the link column,
                    ' with the unchanged ID.
                    Dim confirmation = GetConfirmationByID(GetConfirmationIDByConnectedID(ConnectedID, Type)).ResponseValue
                    confirmation.State = Status
                    confirmation.DateTime = DateTime.Now
                    ' Save sets the value to 0 when the link update finds no row or an exception
                    ' occurs, so a value not above zero counts as failure.
                    If confirmation.Save(ConnectedID).ResponseValue <= 0 Then
                        Return -1
                    End If
                    Return confirmation.ID
                Else
                    ' AddConfirmation forces a new row, which is then linked to ConnectedID by the
                    ' same Save.
                    Dim addedID = AddConfirmation(New Confirmation(Type, Status, DateTime.Now, UserID), ConnectedID).ResponseValue
                    Return If(addedID > 0, addedID, -1)
                End If
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                Return -1
            End Try
        End Function


#End Region

    End Class

    ''' <summary>
    ''' MustInherit with a Protected constructor, so it can only be created through a derived class.
    ''' </summary>
    Public MustInherit Class EnumFiller
        Protected Sub New()

        End Sub
    End Class
End Namespace
