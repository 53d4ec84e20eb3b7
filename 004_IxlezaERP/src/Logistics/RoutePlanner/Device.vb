' Models one route-planning device: the vehicle it plans for, its optimisation model,
' departure-time settings, route-avoidance flags and the recipients whose required items it may
' carry. The optimisation model and transport-service list load lazily on first read, from
' OptimalizationModelID and ID as they are at that moment. RecipientList maps recipient ID to a
' recipient, and each recipient's RequiredItemList is keyed first by document type, then by item
' ID. Selection methods flip IsSelected across those nested lists, and the counting and iterator
' methods read them back. The shared methods check database tasks before deleting a device and its
' routes.
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.External
Imports Ixleza.ElvaLia.External.Google
Imports Ixleza.ElvaLia.Logistics
Imports Ixleza.ElvaLia.Partners
Imports Ixleza.ElvaLia.SQLClient
Namespace Logistics.RoutePlanner


Public Class Device


#Region "Delegates & Events"

#End Region

#Region "Variables"

#End Region

#Region "BO Properties"

    Property ID As Integer = -1
    Property Name As String = ""

    Property OptimalizationModelID As Integer = -1
    ''' <summary>
    ''' Cache for OptimalizationModel, built once; changing OptimalizationModelID after the first
    ''' read does not rebuild it.
    ''' </summary>
    Private Property _OptimalizationModel As OptimalizationModel = Nothing

    Public ReadOnly Property OptimalizationModel As OptimalizationModel
        Get
            If _OptimalizationModel Is Nothing Then
                _OptimalizationModel = New OptimalizationModel(OptimalizationModelID)
            End If
            Return _OptimalizationModel
        End Get
    End Property

    Property CalcTimeMode As CalcTimeType = CalcTimeType.DepartureTime
    Property VehicleID As Integer = -1
    Property DateTimeOfDeparture As Date?

    ''' <summary>
    ''' Sets the departure to today at the given hour and minute. "7:30" splits into 7 and 30,
    ''' giving 07:30. "730" pads to "0730", also 07:30. "7" pads to "0007", giving 00:07. Longer
    ''' input such as "12345" uses only its first four digits (12:34). Blank input leaves the
    ''' current value unchanged.
    ''' </summary>
    Sub SetTimeOfDeparture(Time As String)
        Try
            If Time.Trim.Length > 0 Then
                If Time.Contains(":") Then
                    Dim tmpTime = Time.NxSplit(":")
                    DateTimeOfDeparture = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmpTime(0), tmpTime(1), 0)
                Else
                    Time = Time.PadLeft(4, "0")
                    DateTimeOfDeparture = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, Time.Substring(0, 2), Time.Substring(2, 2), 0)
                End If
            End If
        Catch ex As Exception
            ' Any parse or range failure, such as "25:00" or a Nothing argument, clears the
            ' departure time instead of keeping a stale one.
            DateTimeOfDeparture = Nothing
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Property AvoidTolls As Boolean = False
    Property AvoidHighways As Boolean = False
    Property AvoidFerries As Boolean = False
    ''' <summary>
    ''' Cache for TransportServiceList, filled once from the device ID current at the first read.
    ''' </summary>
    Property _TransportServiceList As List(Of Integer) = Nothing

    Public ReadOnly Property TransportServiceList As List(Of Integer)
        Get
            If _TransportServiceList Is Nothing Then
                _TransportServiceList = RoutePlanner.GetTransportIDsForDevice(ID)
            End If
            Return _TransportServiceList
        End Get
    End Property
    ''' <summary>
    ''' Keyed by recipient ID; ChangePriorityOfRecipient looks recipients up by this key.
    ''' </summary>
    Property RecipientList As New SortedList(Of Integer, Recipient)

#End Region

#Region "Calculated params"

    Public ReadOnly Property IsValid As Boolean
        Get
            ' Reading OptimalizationModel here builds the model if it has not been loaded yet, so
            ' the check can trigger a load.
            Return (ID > 0 And VehicleID > 0 And OptimalizationModel IsNot Nothing AndAlso OptimalizationModel.IsValid)
        End Get
    End Property

#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' Sets the priority on the recipient and also on the Recipient object each of its required
    ''' items references. This keeps both views in step even when they are different instances. An
    ''' unknown ID does nothing.
    ''' </summary>
    Sub ChangePriorityOfRecipient(RecipientID As Integer, Priority As Priorita)
        Try
            If RecipientList.ContainsKey(RecipientID) Then
                RecipientList(RecipientID).Priority = Priority
                For Each DocTypeKey In RecipientList(RecipientID).RequiredItemList.Keys
                    For Each RequiredItem In RecipientList(RecipientID).RequiredItemList(DocTypeKey).Values
                        RequiredItem.Recipient.Priority = Priority
                    Next
                Next
            End If
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Outer values are per-document-type lists, and inner values are the items themselves.
    ''' </summary>
    Sub DeselectAllRequiredItems()
        For Each Recipient As Recipient In RecipientList.Values
            For Each RequiredItemSorted In Recipient.RequiredItemList.Values
                For Each RequiredItem As RequiredItem In RequiredItemSorted.Values
                    RequiredItem.IsSelected = False
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Walks by keys rather than values, indexing back into the nested lists to reach each item.
    ''' </summary>
    Sub SelectAllRequiredItems()
        For Each Recipient As Integer In RecipientList.Keys
            For Each DocType As Integer In RecipientList(Recipient).RequiredItemList.Keys
                For Each RequiredItem As Integer In RecipientList(Recipient).RequiredItemList(DocType).Keys
                    RecipientList(Recipient).RequiredItemList(DocType)(RequiredItem).IsSelected = True
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' With OnlySelected False, counts every required item of every recipient. If an exception is
    ''' logged, the function falls through and returns 0.
    ''' </summary>
    Function CountSelectedRequiredItemList(OnlySelected As Boolean) As Integer
        Try
            Dim Count = 0
            For Each Recipient In RecipientList.Values
                For Each RequiredItemSorted In Recipient.RequiredItemList.Values
                    For Each RequiredItem In RequiredItemSorted.Values
                        If OnlySelected Then
                            If RequiredItem.IsSelected Then
                                Count = Count + 1
                            End If
                        Else
                            Count = Count + 1
                        End If

                    Next
                Next
            Next
            Return Count
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    Public Shared Function Delete(DeviceID As Integer) As Boolean
        Using Cmd As New SQLCommand
            Try
                ' A device still referenced by any scheduled task is not deleted, and the caller
                ' gets False.
                If GetSchedulledTaskList(DeviceID).Count > 0 Then Return False
                Database.Table.DeleteRow("DOPRAVA_Zarizeni", DeviceID)
                ' After the device row is removed, its route rows keyed by IDZarizeni are removed
                ' too.
                Cmd.CommandText = "DELETE FROM DOPRAVA_Zarizeni_Trasy WHERE  IDZarizeni=" & DeviceID
                Cmd.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the task sets, by ID and trimmed description, that contain a task whose XML config
    ''' selects this device.
    ''' </summary>
    Public Shared Function GetSchedulledTaskList(DeviceID As Integer) As SortedList(Of Integer, String)
        Using Cmd As New SQLCommand
            Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
            Try
                Dim ReturnList As New SortedList(Of Integer, String)
                ' The doubled quotes become literal quotes, so device 5 matches
                ' IDZarizeniSelected="5" but not "15", because the opening quote anchors the
                ' number.
                Cmd.CommandText = $" 
	SELECT		TaskSet.ID, 
				TaskSet.Popis 
	FROM		GLOBAL_Tasks	Task		with (nolock) 
	LEFT JOIN	GLOBAL_Tasks	TaskSet		with (nolock)	ON	TaskSet.ID = Task.ID_Sada 
	WHERE		Task.XMLConfig like '%IDZarizeniSelected=""{DeviceID}""%' "
                dr = Cmd.ExecuteReader
                While dr.Read
                    ' Several tasks in one set would give the same set ID, so only the first is
                    ' kept.
                    If Not ReturnList.ContainsKey(dr("ID").ToString.ToInt32(-1)) Then
                        ReturnList.Add(dr("ID").ToString.ToInt32(-1), dr("Popis").ToString.Trim)
                    End If
                End While
                Return ReturnList
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                ' Unlike Delete, this method logs and then rethrows, leaving the caller to handle
                ' the failure.
                Throw ex
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Runs lazily as the caller enumerates. Without a priority, it yields every selected item.
    ''' With one, it yields only selected items of recipients at that priority. An exception is
    ''' logged and simply ends the sequence early.
    ''' </summary>
    Public Iterator Function GetSelectedRequiredItemList(Optional Priority As Priorita? = Nothing) As IEnumerable(Of RequiredItem)
        Try
            If Not Priority.HasValue Then
                For Each Recipient In RecipientList.Values
                    For Each RequiredItemSorted In Recipient.RequiredItemList.Values
                        For Each RequiredItem In RequiredItemSorted.Values
                            If RequiredItem.IsSelected Then
                                Yield RequiredItem
                            End If
                        Next
                    Next
                Next
            Else
                For Each Recipient In RecipientList.Values
                    If Recipient.Priority = Priority Then
                        For Each RequiredItemSorted In Recipient.RequiredItemList.Values
                            For Each RequiredItem In RequiredItemSorted.Values
                                If RequiredItem.IsSelected Then
                                    Yield RequiredItem
                                End If
                            Next
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    ''' <summary>
    ''' Same traversal as GetSelectedRequiredItemList but yields item IDs.
    ''' </summary>
    Public Iterator Function GetSelectedRequiredItemIDList(Optional DocType As DocType? = Nothing) As IEnumerable(Of Integer)
        Try
            If Not DocType.HasValue Then
                For Each Recipient In RecipientList.Values
                    For Each RequiredItemSorted In Recipient.RequiredItemList.Values
                        For Each RequiredItem In RequiredItemSorted.Values
                            If RequiredItem.IsSelected Then
                                Yield RequiredItem.ID
                            End If
                        Next
                    Next
                Next
            Else
                For Each Recipient In RecipientList.Values
                    For Each RequiredItemSorted In Recipient.RequiredItemList.Values
                        For Each RequiredItem In RequiredItemSorted.Values
                            ' Filters on each item's own DocType property, not on the outer
                            ' dictionary key.
                            If RequiredItem.DocType = DocType AndAlso RequiredItem.IsSelected Then
                                Yield RequiredItem.ID
                            End If
                        Next
                    Next
                Next
            End If
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

#End Region

End Class
End Namespace
