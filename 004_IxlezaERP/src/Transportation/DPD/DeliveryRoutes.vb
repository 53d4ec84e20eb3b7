' Loads a pipe-delimited route file into DOPRAVA_Routen_Trasy and replaces the table's whole
' contents. ImportRoutes empties the table, splits the file into lines and parses each line
' through GetDataFromString. Each valid row is appended as an INSERT statement to the shared Batch
' text. SaveBatch executes and clears that text every 100 rows and once more at the end. Completed
' reports progress at each flush, and Finished is raised once however the import ends.
Imports System.IO
Imports System.Text
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia

Namespace Transportation.DPD
 Public Class DeliveryRoutes
    Public Event Completed(ByVal Actual As Integer, ByVal Total As Integer)
    Public Event Finished()

    ''' <summary>
    ''' Batch holds the SQL text built by AddRow_ImportRoute, and BatchSize counts the rows in it.
    ''' ClearBatch is the only thing that resets both.
    ''' </summary>
    Public Property Batch As String = ""
    Public Property BatchSize As Integer = 0

    Public Sub ClearBatch()
        Batch = ""
        BatchSize = 0
    End Sub

    Public Sub AddRow_ImportRoute(ByVal IDDoprava As String, ByVal KodZeme As String, ByVal PSCOd As String, ByVal PSCDo As String, ByVal ServisniKod As String, ByVal Depo As String, ByVal Trasa As String)
        Try

            ' Each value is wrapped in single quotes with inner quotes doubled, so a'b is written
            ' as 'a''b'. Each row becomes its own INSERT ... SELECT statement.
            Dim SQLBatch As String =
                "INSERT INTO    DOPRAVA_Routen_Trasy                (               ID_Doprava ,               Kod_Zeme,                PSC_OD,                PSC_DO,                Servisni_Kod,                Depo,                Trasa                ) " & "SELECT   '" & Replace(IDDoprava, "'", "''") & "' ,                '" & Replace(KodZeme, "'", "''") & "' ,                '" & Replace(PSCOd, "'", "''") & "' ,                '" & Replace(PSCDo, "'", "''") & "' ,                '" & Replace(ServisniKod, "'", "''") & "' ,                '" & Replace(Depo, "'", "''") & "',                 '" & Replace(Trasa, "'", "''") & "'  "

            Batch += SQLBatch & " " & vbNewLine
            BatchSize += 1
        Catch

        End Try
    End Sub

    Public Sub ImportRoutes(ByVal FilePath As String)
        Try

            ' The table is emptied before the file is opened. A read failure or a failed flush
            ' therefore leaves it holding only the batches already saved.
            DeleteActualDeliveryRouters()

            'Načtení obsahu souboru
            Dim Line As String
            Using FileStream As StreamReader = New StreamReader(FilePath, Encoding.Default)
                Line = FileStream.ReadToEnd
            End Using

            Dim NewRowLine As DPDDeliveryRoute

            Dim Lines As String() = Line.NxSplit(vbLf)
            Dim i As Integer = 0

            RaiseEvent Completed(i, Lines.Length - 2)
            For i = 0 To Lines.Length - 1
                ' Empty lines and lines starting with # are skipped. Lines that do not split into
                ' exactly twelve fields come back invalid and are dropped.
                If Lines(i).Length > 0 AndAlso Lines(i).Substring(0, 1) <> "#" Then

                    NewRowLine = GetDataFromString(Lines(i))
                    If NewRowLine.IsValid Then


                        AddRow_ImportRoute(NewRowLine.ID_Doprava, NewRowLine.Kod_Zeme, NewRowLine.PSC_OD, NewRowLine.PSC_DO, NewRowLine.Servisni_Kod, NewRowLine.Depo, NewRowLine.Trasa)

                        ' With 250 valid rows, flushes happen after rows 100 and 200 inside the
                        ' loop, and the last 50 are saved after it. A failed flush ends the import
                        ' at once, but Finished is still raised.
                        If BatchSize >= 100 Then
                            RaiseEvent Completed(i, Lines.Length - 2)
                            If Not SaveBatch(True) Then Return
                        End If
                    End If
                End If
            Next

            If BatchSize > 0 Then
                SaveBatch(True)
            End If

        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())

        Finally
            RaiseEvent Finished()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole Batch as one command. After a successful run the batch is cleared only when
    ''' Clear is True.
    ''' </summary>
    Public Function SaveBatch(ByVal Clear As Boolean) As Boolean
        Using SQL = New NSCore.SQLClient.SQLCommand
            Try
                SQL.CommandText = Batch
                SQL.ExecuteNonQuery()

                ' A failed save returns False and keeps Batch; the caller decides whether to
                ' send it again or drop it.
                If Clear Then
                    ClearBatch()
                End If

                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Using

    End Function

    Public Sub DeleteActualDeliveryRouters()
        Using SQL = New NSCore.SQLClient.SQLCommand

            Try
                SQL.CommandText = "TRUNCATE TABLE DOPRAVA_Routen_Trasy "
                SQL.ExecuteNonQuery()
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Using
    End Sub

    Public Function GetDataFromString(data As String) As DPDDeliveryRoute
        Dim ParsingArray As String() = data.NxSplit("|")
        Dim NewRecord As New DPDDeliveryRoute
        Dim i As Integer = 0

        Try
            ' Only fields 0, 1, 2, 3, 7 and 9 of the twelve are kept, each trimmed. ID_Doprava is
            ' always set to 1.
            If ParsingArray.Length = 12 Then
                For i = 0 To ParsingArray.Length - 1
                    NewRecord.ID_Doprava = 1
                    NewRecord.Kod_Zeme = ParsingArray(0).ToString.Trim
                    NewRecord.PSC_OD = ParsingArray(1).ToString.Trim
                    NewRecord.PSC_DO = ParsingArray(2).ToString.Trim
                    NewRecord.Servisni_Kod = ParsingArray(3).ToString.Trim
                    NewRecord.Depo = ParsingArray(7).ToString.Trim
                    NewRecord.Trasa = ParsingArray(9).ToString.Trim
                    NewRecord.IsValid = True
                Next
                Return NewRecord
            Else
                NewRecord.IsValid = False
                Return NewRecord
            End If


        Catch ex As Exception
            NewRecord.IsValid = False
            Return NewRecord
        End Try
    End Function
 End Class


End Namespace
