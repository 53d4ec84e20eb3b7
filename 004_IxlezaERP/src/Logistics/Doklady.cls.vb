' Manages whether a logistics document is bound to the route plan through the
' DOPRAVA_RoutePlan_DocBind table, keyed by document ID and document type. The lookup queries
' cover only PrijemkaMajetkuDoc receipts and DopravaDoc transport documents. PlanButtonEnabled and
' AddDocToPlan resolve a transport value for these with the same two queries. GetDocInPlan checks
' for a bind row, and AddDocToPlan and RemoveDocFromPlan create or delete one. Each method opens
' its own SQLCommand, builds SQL by string concatenation and logs any exception through
' Errors.Logger instead of throwing.
Namespace Logistics
Public Class Doklady


    ''' <summary>
    ''' Returns True only when the document resolves to a positive value. For a receipt that value
    ''' is its ID_Doprava, with NULL or non-positive mapped to -1 in SQL. For a transport document
    ''' it is the SkupinaID of the transport-list row its ID_Doprava points to. Any other DocType
    ''' leaves DopravaID at -1 and gives False, and a logged exception also gives False.
    ''' </summary>
    Public Shared Function PlanButtonEnabled(DocID As Integer, DocType As Ixleza.ElvaLia.Logistics.DocType, Optional PlanDocType As Ixleza.ElvaLia.Logistics.PlanDocType = Ixleza.ElvaLia.Logistics.PlanDocType.None) As Boolean
        Using SQL As New NSCore.SQLClient.SQLCommand
            Try

                Dim DopravaID As Integer = -1

                Select Case DocType

                    Case NSCore.Logistics.DocType.PrijemkaMajetkuDoc
                        SQL.CommandText &= " Select "
                        SQL.CommandText &= " Case WHEN isNull(ID_Doprava,-1)>0 THEN ID_Doprava ELSE "
                        SQL.CommandText &= " '-1' "
                        SQL.CommandText &= " END DopravaID "
                        SQL.CommandText &= " FROM DOKLADY_Prijemky With (nolock) "
                        ' The LEFT JOIN keeps the receipt row even when no matching contact
                        ' exists, so the result depends only on ID_Doprava.
                        SQL.CommandText &= " LEFT JOIN SYSTEM_Kontakty PRIJEMCE ON  PRIJEMCE.ID=DOKLADY_Prijemky.ID_Prijemce"
                        SQL.CommandText &= " WHERE DOKLADY_Prijemky.ID=" & DocID

                        DopravaID = SQL.ScalarInt32(-1)

                    Case NSCore.Logistics.DocType.DopravaDoc
                        ' The inner join means a document whose ID_Doprava matches no
                        ' transport-list row returns no row.
                        SQL.CommandText &= " Select DOPRAVA_CIS_SeznamDoprav.SkupinaID FROM DOKLADY With (nolock) "
                        SQL.CommandText &= " JOIN DOPRAVA_CIS_SeznamDoprav With (nolock) On DOPRAVA_CIS_SeznamDoprav.ID=DOKLADY.ID_Doprava  "
                        SQL.CommandText &= " WHERE DOKLADY.ID=" & DocID

                        DopravaID = SQL.ScalarInt32(-1)

                End Select

                If DopravaID > 0 Then
                    Return True
                Else
                    Return False
                End If


            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Counts bind rows for this document and type; concatenating the enum gives its numeric value,
    ''' which is what the DocType column is compared with. Types other than the two listed return
    ''' False without querying.
    ''' </summary>
    Public Shared Function GetDocInPlan(DocID As Integer, DocType As Ixleza.ElvaLia.Logistics.DocType) As Boolean
        Using SQL As New NSCore.SQLClient.SQLCommand
            Try
                Dim Result As Boolean = False

                Select Case DocType

                    Case NSCore.Logistics.DocType.PrijemkaMajetkuDoc, NSCore.Logistics.DocType.DopravaDoc
                        SQL.CommandText = "Select count(*) FROM DOPRAVA_RoutePlan_DocBind With (nolock) WHERE ID_Doklad=" & DocID & " And DocType=" & DocType
                        If SQL.ScalarInt32() > 0 Then
                            Result = True
                        End If

                End Select

                Return Result

            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Deletes every bind row for the document and type, whatever the type, so calling it for an
    ''' unbound document affects no rows; a failure is only logged, so the caller cannot detect it.
    ''' </summary>
    Public Shared Sub RemoveDocFromPlan(DocID As Integer, DocType As NSCore.Logistics.DocType)
        Using SQL As New NSCore.SQLClient.SQLCommand
            Try
                SQL.CommandText = "DELETE FROM DOPRAVA_RoutePlan_DocBind WHERE ID_Doklad=" & DocID & " And DocType=" & DocType
                SQL.ExecuteNonQuery()
                Exit Sub

            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A positive TransportGroupID skips the lookup, so passing 5 goes straight to the duplicate
    ''' check. With the default -1, the group is resolved exactly as in PlanButtonEnabled, and if it
    ''' stays at or below zero nothing is bound.
    ''' </summary>
    Public Shared Sub AddDocToPlan(DocID As Integer, DocType As NSCore.Logistics.DocType, Optional TransportGroupID As Integer = -1)
        Using SQL As New NSCore.SQLClient.SQLCommand


            Try
                If TransportGroupID <= 0 Then
                    Select Case DocType

                        Case NSCore.Logistics.DocType.PrijemkaMajetkuDoc
                            ' The command starts empty, so appending with &= builds only this
                            ' query.
                            SQL.CommandText &= " Select "
                            SQL.CommandText &= " Case WHEN isNull(ID_Doprava,-1)>0 THEN ID_Doprava ELSE "
                            SQL.CommandText &= " '-1' "
                            SQL.CommandText &= " END DopravaID "
                            SQL.CommandText &= " FROM DOKLADY_Prijemky With (nolock) "
                            SQL.CommandText &= " LEFT JOIN SYSTEM_Kontakty PRIJEMCE ON  PRIJEMCE.ID=DOKLADY_Prijemky.ID_Prijemce"
                            SQL.CommandText &= " WHERE DOKLADY_Prijemky.ID=" & DocID

                            TransportGroupID = SQL.ScalarInt32(-1)

                        Case NSCore.Logistics.DocType.DopravaDoc
                            SQL.CommandText &= " Select DOPRAVA_CIS_SeznamDoprav.SkupinaID FROM DOKLADY With (nolock) "
                            SQL.CommandText &= " JOIN DOPRAVA_CIS_SeznamDoprav With (nolock) On DOPRAVA_CIS_SeznamDoprav.ID=DOKLADY.ID_Doprava  "
                            SQL.CommandText &= " WHERE DOKLADY.ID=" & DocID

                            TransportGroupID = SQL.ScalarInt32(-1)

                    End Select
                End If

                If TransportGroupID > 0 Then
                    ' Assigning rather than appending replaces the lookup query still held in
                    ' CommandText; the count keeps a document from being bound twice.
                    SQL.CommandText = "Select count(*) FROM DOPRAVA_RoutePlan_DocBind With (nolock) WHERE DocType=" & DocType & " And ID_Doklad=" & DocID
                    If SQL.ScalarInt32() <= 0 Then
                        ' The new row is created first and its ID is then used to fill in the
                        ' document and type; the group ID only gates the insert and is not stored.
                        Dim NewID As Integer = CInt(Database.Table.AddRow("DOPRAVA_RoutePlan_DocBind"))
                        SQL.CommandText = "UPDATE DOPRAVA_RoutePlan_DocBind Set ID_Doklad=" & DocID & ",DocType=" & DocType & " WHERE ID=" & NewID
                        SQL.ExecuteNonQuery()
                    End If
                End If
                Exit Sub
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Using
    End Sub




End Class
End Namespace
