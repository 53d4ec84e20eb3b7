' Builds a batch of INSERT statements from a route XML file and writes them to the GLS route
' table. ImportRoutes reads each tour element and passes its attributes to AddRow_ImportRoute,
' which appends one statement to Batch and increments BatchSize. ImportRoutes hands the text to
' SaveBatch whenever BatchSize reaches SQLBatchSize, then once more for any remainder. Batch and
' BatchSize are instance state shared by these methods, so two imports running on one instance
' would mix their rows in one batch. The import only inserts rows; emptying the table is left to
' DeleteActualDeliveryRouters.
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient


Namespace Transportation.GLS
Public Class DeliveryRoutes
    ''' <summary>
    ''' Raised once before the loop and again before each flush, with the zero-based index of the
    ''' last added row and the tour count.
    ''' </summary>
    Public Event Completed(ByVal Actual As Integer, ByVal Total As Integer)
    Public Event Finished()

    Property Batch As String = ""
    Property BatchSize As Integer = 0
    ''' <summary>
    ''' Flush threshold checked after every added row; a value of 1 or less flushes after every row
    ''' because the test is BatchSize &gt;= SQLBatchSize.
    ''' </summary>
    Property SQLBatchSize As Integer = 100

    Public Sub ClearBatch()
        Batch = ""
        BatchSize = 0
    End Sub

    ''' <summary>
    ''' Any exception while building the statement is swallowed before Batch or BatchSize change, so
    ''' that row is silently skipped.
    ''' </summary>
    Public Sub AddRow_ImportRoute(ByVal SDS As Integer, ByVal SAT As Integer, ByVal T12 As Integer, ByVal DRIVER As Int16, ByVal DEPO As String, ByVal COUNTRY As String, ByVal CITY As String, ByVal ZIPCODE As String)

        Try

            Dim R As String = "INSERT INTO    DOPRAVA_Routen_Trasy_GLS                " &
                "(               [SDS] ,               [SAT],                [T12],                [DRIVER],                [DEPO],                [COUNTRY],                [CITY],                [ZIPCODE]                ) " &
                "SELECT         " & SDS & " ,                " & SAT & " ,                " & T12 & " ,                " & DRIVER & " ,                '" & SQLClient.Utils.Strings.CorrectSQLString(DEPO) & "' ,                '" & SQLClient.Utils.Strings.CorrectSQLString(COUNTRY) & "',                 '" & SQLClient.Utils.Strings.CorrectSQLString(CITY) & "',                 '" & SQLClient.Utils.Strings.CorrectSQLString(ZIPCODE) & "'  "

            ' Statements are only concatenated here; nothing reaches the database until SaveBatch
            ' runs the whole text as one command.
            Batch &= R & " " & vbNewLine
            BatchSize += 1
        Catch

        End Try

    End Sub

    Public Sub ImportRoutes(ByVal FilePath As String)

        Try
            Dim GLSTourXML As New Xml.XmlDocument()
            ' With no resolver, Load does not fetch external resources the file refers to.
            GLSTourXML.XmlResolver = Nothing
            GLSTourXML.Load(FilePath)
            ' A file without a tours root makes SelectSingleNode return Nothing, so this line
            ' throws; the error is logged and Finished is still raised.
            Dim PocetDat As Integer = GLSTourXML.SelectSingleNode("tours").SelectNodes("tour").Count
            Dim i As Integer = 0
            RaiseEvent Completed(i, PocetDat)
            For i = 0 To PocetDat - 1
                AddRow_ImportRoute(GLSTourXML.SelectSingleNode("tours").SelectNodes("tour").Item(i).Attributes("sds").Value.ToString().ToInt32, GLSTourXML.SelectSingleNode("tours").SelectNodes("tour").Item(i).Attributes("sat").Value.ToString().ToInt32, GLSTourXML.SelectSingleNode("tours").SelectNodes("tour").Item(i).Attributes("t12").Value.ToString().ToInt32, GLSTourXML.SelectSingleNode("tours").SelectNodes("tour").Item(i).Attributes("driver").Value.ToString().ToInt32, GLSTourXML.SelectSingleNode("tours").SelectNodes("tour").Item(i).Attributes("depo").Value.ToString().Trim(), GLSTourXML.SelectSingleNode("tours").SelectNodes("tour").Item(i).Attributes("country").Value.ToString().Trim(), GLSTourXML.SelectSingleNode("tours").SelectNodes("tour").Item(i).Attributes("city").Value.ToString().Trim(), GLSTourXML.SelectSingleNode("tours").SelectNodes("tour").Item(i).Attributes("zipcode").Value.ToString().Trim())
                If BatchSize >= SQLBatchSize Then
                    ' With SQLBatchSize 100 this fires after index 99, reporting Completed(99,
                    ' total) while 100 rows are pending.
                    RaiseEvent Completed(i, PocetDat)
                    ' The batch is cleared only if saving succeeds, so after a failure the import
                    ' stops and those rows stay in Batch.
                    If Not SaveBatch(True) Then Return
                End If
            Next

            ' Skipped when nothing is pending, so no empty command is sent; the result of this
            ' last save is not checked, and on failure the remaining rows stay in Batch.
            If BatchSize > 0 Then
                SaveBatch(True)
            End If

        Catch ex As Exception
            Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        Finally
            RaiseEvent Finished()
        End Try


    End Sub


    ''' <summary>
    ''' Runs Batch as a single command and returns False after logging if it throws; Clear is
    ''' applied only on success, so a failed save leaves Batch untouched.
    ''' </summary>
    Public Function SaveBatch(ByVal Clear As Boolean) As Boolean

        Using DB As New SQLCommand
            Try

                DB.CommandText = Batch
                DB.ExecuteNonQuery()
                If Clear Then ClearBatch()
                Return True

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Removes every row from the route table; failures are logged but not reported to the caller.
    ''' </summary>
    Public Sub DeleteActualDeliveryRouters()
        Using DB As New SQLCommand
            Try
                DB.CommandText = "TRUNCATE TABLE DOPRAVA_Routen_Trasy_GLS "
                DB.ExecuteNonQuery()
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Using

    End Sub


End Class
End Namespace
