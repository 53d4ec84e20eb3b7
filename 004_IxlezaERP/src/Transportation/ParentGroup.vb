#Region "Imports"

Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient
Imports System.Reflection

#End Region

Namespace Transportation

    ''' <summary>
    ''' Shared read-only properties that each look up one column of a row in
    ''' DOPRAVA_CIS_ParentGroups by its ID.
    ''' </summary>
    Public Class ParentGroup

#Region "Properties"

        Public Shared ReadOnly Property Name(ID As Integer) As String
            Get
                ' IDs below 1 return "" without querying the database.
                If ID < 1 Then Return ""
                ' ID is an Integer, so only its digits are joined into the query text.
                Using cmd As New SQLCommand("SELECT GroupName FROM DOPRAVA_CIS_ParentGroups with (nolock) where ID=" & ID)
                    ' The result is trimmed, so a padded name such as "North   " comes back as
                    ' "North".
                    Return cmd.ScalarString.Trim
                End Using
            End Get
        End Property

        ''' <summary>
        ''' Unlike Name, this has no ID check. Errors are logged and return "".
        ''' </summary>
        Public Shared ReadOnly Property ManifestEmail(ID As Integer) As String
            Get

                Using cmd As New SQLCommand

                    Try

                        ' The ID is bound as an Int parameter, and the text AddParameter returns
                        ' is placed in the WHERE clause.
                        cmd.CommandText = "
	SELECT		ManifestEmail 
	FROM		DOPRAVA_CIS_ParentGroups		with (nolock) 
	WHERE		ID = " & cmd.AddParameter("@ID", Data.SqlDbType.Int, ID) & " 
	 "
                        ' Unlike Name, the value is returned without trimming.
                        Return cmd.ScalarString

                    Catch ex As Exception

                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return ""

                    End Try

                End Using

            End Get
        End Property

#End Region

    End Class

End Namespace
