' Shared helpers that read, delete and test rows of the UCTO_Predkontace table through the ElvaLia
' SQL command wrapper, each building its SQL by concatenating an integer argument. Value and
' Delete catch any exception, log it with the current method, and return a fallback of 0 or False.
' Exists and ExistsAsync have no Try, so database errors reach the caller.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports System.Threading.Tasks

Namespace Accounting

    Public Class Account
        Inherits UIBase(Of IAccount)

#Region "BO"
        ''' <summary>
        ''' Returns Cislo of the row with this ID, converted to int in SQL; any failure, such as a
        ''' Cislo that cannot convert, is logged and yields 0, so 0 cannot be told apart from an
        ''' error.
        ''' </summary>
        Public Shared ReadOnly Property Value(ID As Integer) As Integer
            Get
                Try
                    Using SQL As New SQLClient.SQLCommand
                        SQL.CommandText = "SELECT convert(int,Cislo) FROM [UCTO_Predkontace] with (nolock) WHERE ID=" & ID
                        Return SQL.ScalarInt32
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                    Return 0
                End Try
            End Get
        End Property
#End Region

        ''' <summary>
        ''' True only means the DELETE completed without throwing; an ID that matches no row still
        ''' returns True.
        ''' </summary>
        Public Shared Function Delete(ID As Integer) As Boolean
            Try
                Using SQL As New SQLClient.SQLCommand
                    SQL.CommandText = "DELETE FROM [UCTO_Predkontace] WHERE ID=" & ID
                    Call SQL.ExecuteNonQuery(3)
                    Return True
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Filters on AccountValue, not on ID as Value and Delete do; a count of 1 or more gives
        ''' True.
        ''' </summary>
        Public Shared Function Exists(Account As Integer) As Boolean
            Using SQL As New SQLClient.SQLCommand
                SQL.CommandText = "SELECT Count(ID) FROM [UCTO_Predkontace] with (nolock) WHERE AccountValue=" & Account
                If SQL.ScalarInt32 > 0 Then
                    Return True
                End If
                Return False
            End Using
        End Function

        ''' <summary>
        ''' Same count test as Exists, but it awaits the scalar so the caller is not blocked; the
        ''' Using disposes the command once the await finishes.
        ''' </summary>
        Public Shared Async Function ExistsAsync(Account As Integer) As Task(Of Boolean)
            Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                SQL.CommandText = "SELECT Count(ID) FROM [UCTO_Predkontace] with (nolock) WHERE AccountValue=" & Account
                If Await SQL.ScalarInt32Async() > 0 Then
                    Return True
                End If
                Return False
            End Using
        End Function


    End Class
End Namespace
