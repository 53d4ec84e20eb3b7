' Supplies names of TecDoc tree profiles, combining three fixed pseudo-profiles with IDs -3, -2
' and -1 with the profiles stored in TECDOC_Tree_Custom_Profiles. ProfileName resolves a single
' ID, and List builds the full ID-to-name set. Both return the same translated labels for the
' negative IDs, so a change to one of those labels must be made in both places.
Imports System.Collections.Generic
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Culture.Translation.Translator

Namespace Catalogs.TecDOC
Public Class TreeProfiles

#Region "PROPERTIES"

#Region "PROFILE NAME"
    ''' <summary>
    ''' Returns profile name for certain profile ID
    ''' </summary>
    ''' <param name="ID">Profile ID</param>
    ''' <value>Value cannot be set.</value>
    ''' <returns>Profile name as string</returns>
    Public Shared ReadOnly Property ProfileName(ByVal ID As Integer) As String
        Get
            ' The three negative IDs are answered from fixed translated labels without a database
            ' query; any other ID is looked up in the profiles table.
            Select Case ID
                Case -3
                    Return TranslateObject("(výchozí)")
                Case -2
                    Return TranslateObject("(orginální strom Tecdoc)")
                Case -1
                    Return TranslateObject("(základní profil)")
                Case Else
                    Try
                        Using _SQLC As New SQLClient.SQLCommand("SELECT ProfileName FROM TECDOC_Tree_Custom_Profiles with (nolock) WHERE ID = " & ID)
                            Return _SQLC.ScalarString.Trim
                        End Using
                    Catch ex As Exception
                        Call Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                        ' An error gives an empty name.
                        Return ""
                    End Try
            End Select
        End Get
    End Property

#End Region

#Region "PROFILE LIST"
    ''' <summary>
    ''' Returns list of all profiles
    ''' </summary>
    ''' <value>This property cannot be set</value>
    ''' <returns>SortedList(Integer, String) where Interger is ID of profile and String is name of profile.</returns>
    Public Shared ReadOnly Property List As SortedList(Of Integer, String)
        Get
            Dim _List As New SortedList(Of Integer, String)
            ' The fixed entries are added first. A stored profile whose ID equals one of them
            ' makes Add throw; the catch logs it and keeps the entries added before.
            _List.Add(-3, TranslateObject("(výchozí)"))
            _List.Add(-2, TranslateObject("(orginální strom Tecdoc)"))
            _List.Add(-1, TranslateObject("(základní profil)"))
            Try
                Using _SQLC As New SQLClient.SQLCommand
                    Dim _SQLDR As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    _SQLC.CommandText = "SELECT * FROM TECDOC_Tree_Custom_Profiles with (nolock) ORDER BY ProfileName "
                    _SQLDR = _SQLC.ExecuteReader
                    ' SortedList orders by key, so the returned list enumerates by ID rather than
                    ' in the ProfileName order of the query.
                    While _SQLDR.Read
                        _List.Add(_SQLDR("ID").ToString.ToInt32, _SQLDR("ProfileName").ToString.Trim)
                    End While
                    _SQLDR.Close()
                End Using
            Catch ex As Exception
                Call Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
            Return _List
        End Get
    End Property

#End Region

#End Region

End Class
End Namespace
