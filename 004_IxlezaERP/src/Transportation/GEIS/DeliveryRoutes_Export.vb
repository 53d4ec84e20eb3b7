' Replaces the contents of DOPRAVA_Routen_Trasy_GEIS_Export with routes read from a fixed-column
' text file. ImportRoutes truncates the table and parses each line with GetDataFromString. It
' queues each valid row as INSERT text through AddRow_ImportRoute into the shared Batch and
' BatchSize, which SaveBatch flushes every 100 rows and once at the end. Completed reports
' progress, and Finished is raised however the import ends.
Imports System.IO
Imports System.Reflection
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Transportation.GEIS
Public Class DeliveryRoutes_Export

#Region "BULK IMPORT OF ROUTERS"
    ''' <summary>
    ''' Actual is a line index, not a count of saved rows; Total is Lines.Length - 2.
    ''' </summary>
    Public Event Completed(ByVal Actual As Integer, ByVal Total As Integer)
    Public Event Finished()
    Public Property Batch() As String = ""
    Public Property BatchSize As Integer = 0

    Public Sub ClearBatch()
        Batch = ""
        BatchSize = 0
    End Sub

    ''' <summary>
    ''' Doubles single quotes and upper-cases every field except CisloDepa; if building the
    ''' statement throws, the row is dropped without notice.
    ''' </summary>
    Public Sub AddRow_ImportRoute(ByVal Polozka As GEISDeliveryRoute)
        Try
            Dim SQLCommand As String
            SQLCommand = "INSERT INTO DOPRAVA_Routen_Trasy_GEIS_Export ( CisloDepa,KodZeme,PSC_Od,PSC_Do,DorucovaciTrasa ) VALUES(" &
            " '" & Polozka.CisloDepa.Replace("'", "''") & "'" &
                ", '" & Polozka.KodZeme.ToUpper.Replace("'", "''") & "'" &
                ", '" & Polozka.PSC_OD.ToUpper.Replace("'", "''") & "'" &
                ", '" & Polozka.PSC_DO.ToUpper.Replace("'", "''") & "'" &
                ", '" & Polozka.DorucovaciTrasa.ToUpper.Replace("'", "''") & "'" &
            ") "

            Batch &= SQLCommand & " " & vbCrLf
            BatchSize += 1
        Catch

        End Try
    End Sub

    Public Sub ImportRoutes(ByVal FilePath As String)
        Try
            ' A failed truncate is only logged, so the new rows are then added to the old ones.
            DeleteActualDeliveryRouter()

            Dim ActualData As GEISDeliveryRoute
            Dim FileText As String
            Using readedFile As New System.IO.StreamReader(FilePath, System.Text.Encoding.Default)
                FileText = readedFile.ReadToEnd
            End Using
            ' Splits on LF only; a CR left at a line end is later removed by Trim in
            ' GetDataFromString.
            Dim Lines() As String = FileText.NxSplit(vbLf)
            Dim Index As Integer = 0

            RaiseEvent Completed(Index, Lines.Length - 2)

            ' The last element is read too, so a last line without a line break is imported; the
            ' empty piece after a final line break is invalid. The total reported is Lines.Length - 2.
            For Index = 0 To Lines.Length - 1

                ActualData = GetDataFromString(Lines(Index))

                If ActualData.IsValid Then
                    AddRow_ImportRoute(ActualData)
                    If BatchSize >= 100 Then
                        RaiseEvent Completed(Index, Lines.Length - 2)
                        ' A failed save skips the rest of the file and the final flush, and the
                        ' unsent statements stay in Batch.
                        If Not SaveBatch(True) Then Exit Try
                    End If
                End If

            Next

            If BatchSize > 0 Then SaveBatch(True)

        Catch ex As Exception
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
        Finally
            RaiseEvent Finished()
        End Try
    End Sub

    ''' <summary>
    ''' Runs all queued INSERT statements as one command; Batch is cleared only when the command
    ''' succeeds and Clear is True.
    ''' </summary>
    Public Function SaveBatch(ByVal Clear As Boolean) As Boolean
        Using SqlCom As New SQLCommand
            Try
                SqlCom.CommandText = Batch
                SqlCom.ExecuteNonQuery()
                If Clear Then ClearBatch()
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Using
    End Function

    Public Sub DeleteActualDeliveryRouter()
        Using Sqlcommand As New SQLCommand
            Try
                Sqlcommand.CommandText = "TRUNCATE TABLE DOPRAVA_Routen_Trasy_GEIS_Export "
                Sqlcommand.ExecuteNonQuery()
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Offsets count from the first non-blank character after Trim: depot 2–4, country 5–6, postal
    ''' codes 8–13 and 15–20, route 22–25. A trimmed line shorter than 26 characters, such as an
    ''' empty one, makes Substring throw and comes back with IsValid False.
    ''' </summary>
    Public Function GetDataFromString(ByVal data As String) As GEISDeliveryRoute
        Dim NewData As New GEISDeliveryRoute

        Try
            data = data.Trim

            NewData.CisloDepa = data.Substring(2, 3)
            NewData.KodZeme = data.Substring(5, 2)
            NewData.PSC_OD = data.Substring(8, 6)
            NewData.PSC_DO = data.Substring(15, 6)
            NewData.DorucovaciTrasa = data.Substring(22, 4)
            NewData.IsValid = True
            Return NewData
        Catch
            NewData.IsValid = False
            Return NewData
        End Try
    End Function
#End Region

End Class
End Namespace
