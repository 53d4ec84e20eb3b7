Imports Ixleza.ElvaLia.SQLClient

Namespace Users

    Public Class UserAccount

        ''' <summary>
        ''' Gives the group ID of an account and uses sentinels for the other outcomes: -1 when
        ''' there is no positive group, 0 when the query failed and was logged, and -1 when even
        ''' that error handling throws.
        ''' </summary>
        Public Shared Function IDGroup(ByVal ID As Integer) As Integer
            Try
                Try
                    Using cmd As New SQLCommand
                        cmd.CommandText = "SELECT" & vbTab & vbTab & "ID_Skupina " & _
                                          "FROM" & vbTab & vbTab & vbTab & "UZIVATELE_Ucty with (nolock) " & _
                                          "WHERE" & vbTab & vbTab & "ID=" & ID

                        Dim Group As Integer = cmd.ScalarInt32(-1)

                        ' Only a positive value counts as a group. For example, 12 gives 12, while
                        ' 0, a negative value or the -1 fallback for no row all give -1.
                        If (Group > 0) Then
                            Return Group
                        Else
                            Return -1
                        End If

                    End Using
                Catch ex As Exception
                    Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' Returning 0 here lets callers tell a failed query apart from an account that
                    ' simply has no group.
                    Return 0
                End Try
            Catch
                'Po odeslani winmailu se muze stat, ze zde vznikne chyba. (asi odinstalaci pri reinstalaci)
                Return -1
            End Try
        End Function

        Public Shared ReadOnly Property Supervisor(ByVal ID As Integer) As Boolean
            Get
                Try
                    Using cmd As New SQLCommand
                        cmd.CommandText = "SELECT" & vbTab & vbTab & "Je_Supervisor " & _
                                          "FROM" & vbTab & vbTab & vbTab & "UZIVATELE_Ucty with (nolock) " & _
                                          "WHERE" & vbTab & vbTab & "ID=" & ID

                        ' The raw Je_Supervisor value is turned into a Boolean by ScalarBoolean,
                        ' and any error is logged and treated as not a supervisor.
                        Return cmd.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Get
        End Property

    End Class

End Namespace
