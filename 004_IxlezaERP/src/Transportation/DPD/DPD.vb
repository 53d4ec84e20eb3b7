' Looks up routing values for a country code and a postal key, and a branch ID by record ID, each
' through a shared read against the database. GetRouten_Trasa and GetRouten_Depo run the same
' range query on DOPRAVA_Routen_Trasy and differ only in the column they return. Both log the
' error and fall back to "0000" when no row matches or the query throws. GetBranchID returns an
' empty string on failure.
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia

Namespace Transportation.DPD
 Public Class DPD

    Public Shared Function GetRouten_Trasa(ByVal KodZeme As String, ByVal PSC As String) As String
        Using SQL = New NSCore.SQLClient.SQLCommand
            Try
                ' A row matches when @PSC lies between PSC_OD and PSC_DO, compared as strings. An
                ' empty PSC_DO makes the range the single value PSC_OD. Only the first row read is
                ' used.
                SQL.CommandText = "SELECT Trasa FROM DOPRAVA_Routen_Trasy WITH (NOLOCK) WHERE Kod_Zeme Like @KodZeme AND PSC_OD <= @PSC AND (CASE WHEN len(PSC_DO)= 0 THEN PSC_OD ELSE PSC_DO END) >=@PSC "
                SQL.AddParameter("KodZeme", SqlDbType.NVarChar, KodZeme)
                SQL.AddParameter("PSC", SqlDbType.NVarChar, PSC.NxNormalize)
                If SQL.Read Then
                    ' The value is trimmed and left-padded with zeros to four characters, so "12"
                    ' becomes "0012". Longer values are kept whole.
                    Return SQL.Reader("Trasa", "0000").ToString.Trim.PadLeft(4, "0"c)
                Else
                    Return "0000"
                End If
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return "0000"
            End Try
        End Using
    End Function

    Public Shared Function GetRouten_Depo(ByVal KodZeme As String, ByVal PSC As String) As String
        Using SQL = New NSCore.SQLClient.SQLCommand
            Try
                SQL.CommandText = "SELECT Depo FROM DOPRAVA_Routen_Trasy WITH (NOLOCK) WHERE Kod_Zeme Like @KodZeme AND PSC_OD <= @PSC AND (CASE WHEN len(PSC_DO)= 0 THEN PSC_OD ELSE PSC_DO END)>=@PSC "
                SQL.AddParameter("KodZeme", SqlDbType.NVarChar, KodZeme)
                SQL.AddParameter("PSC", SqlDbType.NVarChar, PSC.NxNormalize)
                If SQL.Read Then
                    Return SQL.Reader("Depo").ToString.Trim.PadLeft(4, "0"c)
                Else
                    Return "0000"
                End If
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return "0000"
            End Try
        End Using
    End Function

    Public Shared ReadOnly Property GetBranchID(ByVal IDPoddoprava As Integer) As String
        Get
            Using SQL = New NSCore.SQLClient.SQLCommand
                Try
                    SQL.CommandText = "SELECT BranchID FROM DOPRAVA_CIS_DPD_Branches WITH (NOLOCK) WHERE ID=" & IDPoddoprava
                    Return SQL.ScalarString
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                    Return ""
                End Try
            End Using
        End Get
    End Property


End Class

End Namespace
