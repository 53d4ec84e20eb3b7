' Keeps one special route-plan point, tied to a partner branch (ID_Kontakt) and a transport group,
' as a row of DOPRAVA_RoutePlan_SpecialPoint. The ID constructor reads the row into the
' properties, and Save writes them back. IsValid checks the required fields and leaves a message
' in LastValidationErrorText. IsUsedInPlan looks at route plan items and the status of their drive
' order to decide whether the point is still in use. The shared Save and Load only forward to the
' instance members.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Logistics
Imports Ixleza.ElvaLia.Partners
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors

Namespace Logistics.RoutePlanner
Public Class SpecialPoint

  ''' <summary>
  ''' -1 marks a point that has no row yet; Save checks it to decide whether to create one first.
  ''' </summary>
  Public Property ID As Integer = -1
  Public Property PartnerBranchID As Integer = -1 'Pobočka
  Public Property TransportServiceID As Integer = -1 'Druh dopravy
  Public Property ValidFrom As Date? = Nothing 'Platnost od
  Public Property ValidTo As Date? = Nothing      'Platnost do
  Public Property TaskDesc As String = ""
  Public Property Deleted As Boolean = False
  ''' <summary>
  ''' Written only by IsValid: it is cleared on each check and then holds the message of the first
  ''' rule that failed.
  ''' </summary>
  Public Property LastValidationErrorText As String = ""

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Same as calling Save on the instance, including logging and rethrowing errors.
  ''' </summary>
  Public Shared Sub Save(ByVal SpecialPoint As SpecialPoint)
    SpecialPoint.Save()
  End Sub

  Public Shared Function Load(ByVal ID As Integer) As SpecialPoint
    Return New SpecialPoint(ID)
  End Function

  ''' <summary>
  ''' Loads the point with the given ID. If no row matches, every field keeps its default and ID
  ''' stays -1, so a later Save adds a new row. Errors are logged and then thrown to the caller.
  ''' </summary>
  Public Sub New(ByVal ID As Integer)
    Try
      Using SQL As New SQLCommand
        Dim reader As Microsoft.Data.SqlClient.SqlDataReader = Nothing

        ' ISNULL turns stored null dates into the server's current time, so a loaded point never
        ' has Nothing in ValidFrom or ValidTo. A null Deleted reads as 0.
        SQL.CommandText = "
	SELECT		ID_Kontakt, 
				ID_TransportGroup, 
				TaskDesc, 
				isnull(ValidFrom, GETDATE()) ValidFrom, 
				isnull(ValidTo, GETDATE()) ValidTo, 
				isnull(Deleted, 0) Deleted 
	FROM		DOPRAVA_RoutePlan_SpecialPoint	with (nolock) 
	WHERE		ID = " & ID

        reader = SQL.ExecuteReader

        If reader.Read Then
          Me.ID = ID
          ' The -1 passed here is the same value an unset point uses, which IsValid then rejects.
          PartnerBranchID = reader("ID_Kontakt").ToString.ToInt32(-1)
          TransportServiceID = reader("ID_TransportGroup").ToString.ToInt32(-1)
          ' Assigning the raw value works because the query's ISNULL guarantees a datetime and
          ' never DBNull.
          ValidFrom = reader("ValidFrom")
          ValidTo = reader("ValidTo")
          ' Trimmed on load, so a task stored as only spaces loads as empty and fails IsValid.
          TaskDesc = reader("TaskDesc").ToString.Trim
          Deleted = reader("Deleted").ToString.ToBoolean()
        End If
        reader.Close()
      End Using
    Catch ex As Exception
      Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
      Throw
    End Try
  End Sub

  Public Sub Save()
    Try

      Using SQL As New SQLCommand
        ' A new point first gets a row and ID, and then the same UPDATE fills it as for an
        ' existing point. Errors are logged and then thrown, so the caller can tell whether the
        ' save succeeded.
        If ID = -1 Then
          ID = Database.Table.AddRow("DOPRAVA_RoutePlan_SpecialPoint")
        End If
        SQL.CommandText = "
  UPDATE      DOPRAVA_RoutePlan_SpecialPoint 
  SET         ID_TransportGroup = " & TransportServiceID & ",
              ID_Kontakt = " & PartnerBranchID & ",
              ValidFrom = " & SQLClient.Utils.DateTime.ToSQLDate(ValidFrom, True) & ",
              ValidTo = " & SQLClient.Utils.DateTime.ToSQLDate(ValidTo, False) & ",
              TaskDesc = " & SQL.AddParameter("@TaskDesc", SqlDbType.NVarChar, TaskDesc) & ", 
              Deleted = " & IIf(Deleted, 1, 0) & " 
  WHERE       ID = " & ID
        SQL.ExecuteNonQuery()
      End Using
    Catch ex As Exception
      Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
      Throw
    End Try
  End Sub

  ''' <summary>
  ''' True only when at least one route plan item refers to this point and the status of its newest
  ''' drive order is not Unloaded. Any error is logged and reported as not used.
  ''' </summary>
  Public ReadOnly Property IsUsedInPlan() As Boolean
    Get
      Dim Used As Boolean = False

      Try
        Using SQL As New SQLCommand
          SQL.CommandText = " SELECT count(*) FROM DOPRAVA_RoutePlan_Item "

          'Bez timeline
          SQL.CommandText &= " WHERE DOPRAVA_RoutePlan_Item.DocID=" & ID & " AND DOPRAVA_RoutePlan_Item.DocType=" & DocType.SpecialPoint
          ' A plain count comes first, so the joins below run only for a point that appears in
          ' some plan.
          If SQL.ScalarInt32 > 0 Then

            Dim SQLString As String = ""

            SQLString = ""
            SQLString &= " Select Top 1 CONFIRM.Status       "
            SQLString &= " From DOPRAVA_RoutePlan_Item "
            ' Left joins keep the item row even when it has no target, plan, drive order or
            ' confirmation.
            SQLString &= " Left Join DOPRAVA_RoutePlan_Target TARGET ON TARGET.ID=DOPRAVA_RoutePlan_Item.RoutePlanTargetID  "
            SQLString &= " Left Join DOPRAVA_RoutePlan RPLAN ON RPLAN.ID=TARGET.RoutePlanID "
            SQLString &= " Left Join DOPRAVA_RoutePlan_DriveOrder DORDER ON DORDER.ID=RPLAN.IDDriveOrder "
            SQLString &= " Left Join GLOBAL_Confirmation CONFIRM ON CONFIRM.ID=DORDER.DriveOrderStatus "
            SQLString &= " WHERE DOPRAVA_RoutePlan_Item.DocID = " & ID & " AND DOPRAVA_RoutePlan_Item.DocType=" & DocType.SpecialPoint
            ' With TOP 1, sorting by drive order ID descending picks the status of the most recent
            ' drive order for this point.
            SQLString &= " ORDER BY DORDER.ID DESC "

            '--------------SELECT CUSTOMER SOLO-------------------
            SQL.CommandText = "SELECT count(*) FROM (" & SQLString & ") DBL"
            ' Counting over the same query as a subquery checks that a row exists before
            ' ExecuteScalar reads its value.
            If (SQL.ScalarInt32 > 0) Then
              SQL.CommandText = SQLString

              ' For example, a newest drive order whose status is Unloaded leaves Used False, so
              ' the point counts as free again. Any other status marks it used.
              If (SQL.ExecuteScalar.ToString.ToInt32 <> Logistics.DriveState.Unloaded) Then
                Used = True
              End If
            End If
          End If
          '---------------------------------------------------------
        End Using

        Return Used
      Catch ex As Exception
        Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
        Return False
      End Try
    End Get
  End Property

  ''' <summary>
  ''' The checks run in a fixed order (partner, then transport, then task) and stop at the first
  ''' failure. For example, PartnerBranchID 5 with TransportServiceID -1 returns False with the
  ''' transport message.
  ''' </summary>
  Public ReadOnly Property IsValid() As Boolean
    Get
      Try
        LastValidationErrorText = ""

        If PartnerBranchID <= 0 Then
          LastValidationErrorText = "Vyberte kartu partnera!" : Return False
        End If

        If TransportServiceID <= 0 Then
          LastValidationErrorText = "Vyberte dopravu!" : Return False
        End If

        ' If TaskDesc is Nothing, Length throws. The catch logs it and returns False, and
        ' LastValidationErrorText stays empty.
        If TaskDesc.Length <= 0 Then
          LastValidationErrorText = "Zadejte úkol pro daný bod!" : Return False
        End If

        Return True
      Catch ex As Exception
        Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
        Return False
      End Try
    End Get
  End Property

End Class
End Namespace
