' Reads project item types from PROJECT_Items_Types. The TypeName column is passed through
' SQLTranslator.TSQLDynamic, so the translator determines the SQL expression selected for that
' name. CategoryName returns a single name by ID, and CategoryList returns every type keyed by ID.
' Both log errors instead of throwing: the name falls back to an empty string, and the list keeps
' whatever rows were read before the failure.
Imports ns = Ixleza.ElvaLia
Imports Ixleza.ElvaLia

Namespace Projects.Scheduller
    Public Class Categories

        Public Shared ReadOnly Property CategoryName(ID As Integer) As String
            Get
                ' ID -1 skips the query and returns the translated placeholder text instead.
                If ID = -1 Then
                    Return Culture.Translation.Translator.TranslateObject("(není nastaveno)")
                End If

                Try
                    Using tSQL As New ns.SQLClient.SQLCommand("SELECT " & Culture.Translation.SQLTranslator.TSQLDynamic("TypeName") & " as TypeName FROM  PROJECT_Items_Types with (nolock) WHERE  ID=" & ID.ToString)
                        ' The ID is an integer, so it is concatenated directly into the WHERE
                        ' clause. Surrounding whitespace is trimmed from the result.
                        Return tSQL.ScalarString.Trim
                    End Using
                Catch ex As System.Exception
                    Ixleza.ERP.Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return ""
                End Try

            End Get
        End Property

        Public Shared ReadOnly Property CategoryList As SortedList(Of Integer, String)
            Get
                Dim res As New SortedList(Of Integer, String)
                Try
                    Using tSQL As New ns.SQLClient.SQLCommand
                        Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                        tSQL.CommandText = "SELECT ID, " & Culture.Translation.SQLTranslator.TSQLDynamic("TypeName") & " as TypeName FROM  PROJECT_Items_Types with (nolock) "
                        dr = tSQL.ExecuteReader
                        While dr.Read
                            ' A duplicate ID makes SortedList throw ArgumentException. The catch
                            ' below handles it, and the reader is not closed by the explicit Close
                            ' call.
                            res.Add(dr("ID").ToString.ToInt32, dr("TypeName").ToString.Trim)
                        End While
                        dr.Close()
                    End Using
                Catch ex As System.Exception
                    Ixleza.ERP.Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
                ' Returned in all cases: full on success, otherwise partial or empty.
                Return res
            End Get
        End Property

    End Class

End Namespace
