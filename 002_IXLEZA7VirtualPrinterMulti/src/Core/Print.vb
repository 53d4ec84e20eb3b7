' Turns report IDs into printed or previewed Crystal Reports output for one database connection.
' GetReport keeps a per-connection disk copy of each report definition and downloads a new one
' from PRINT_Report when the cached timestamp is older than the database's. PrintReport,
' PrintPreview and PrintPreviewText then apply SQL logon data to every table, fill the record
' selection formula by putting the caller's values into XQRY placeholders, and set up subreports
' the same way. Graphical jobs go to a Windows printer. Text jobs are exported, reshaped with
' padding lines and an optional ESC cut sequence, and sent raw, through a shell command or over a
' serial port. The remaining helpers list installed printers and store printer mappings as XML in
' a file and a database row.
Imports System.IO.Ports
Imports System.IO
Imports System.Text
Imports System.CodeDom
Imports Infragistics.Win.UltraWinEditors
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports IXLEZA._7.VirtualPrinterMulti.Core.Enums
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings
Imports System.ServiceModel.Security.Tokens
Imports Ixleza.ERP.Printing.VirtualPrint
Imports IXLEZA._7.VirtualPrinterMulti.Core.RawPrinter
Imports System.Xml


Namespace Core
''' <summary>
''' Every member is Shared and the class holds no fields; state lives in Current.ServerSettings and
''' in files under DataFolderPath, where each connection gets a subfolder named by its GUID.
''' </summary>
Public Class Print
    ''' <summary>
    ''' Copies the report blob for ID_Report into DataFolderPath\GUID\ID.rpt and then replaces the
    ''' cached ReportDefinition with the database change date, so the next GetReport sees equal
    ''' timestamps and skips the download. If no row matches, neither the file nor the definitions
    ''' are touched.
    ''' </summary>
    Public Shared Sub GetReportFromDB(ByVal ID_Report As Integer, ByVal Ixleza As IxlezaConnection)

        Dim com As SqlClient.SqlCommand = New SqlClient.SqlCommand
        com.Connection = Database.Connection(Ixleza)
        Dim rd As SqlClient.SqlDataReader = Nothing

        Try


            ' A null Datum becomes the same sentinel that GetReportChangeDate returns, so the Date
            ' cast below never meets DBNull. Day and month in the literal are both 01, so it
            ' converts to the same date under either day-month order.
            com.CommandText = "Select Report,isnull(Datum,'01.01.1900 01:01:01') as Datum  from PRINT_Report with (nolock) where ID=" & ID_Report
            com.CommandTimeout = 60
            rd = com.ExecuteReader

            If rd.Read Then
                ' FileMode.Create does not create folders, so the GUID subfolder must already
                ' exist; an existing file of the same name is truncated and fully replaced.
                Dim FilePath As String = Current.ServerSettings.DataFolderPath & "\" & Ixleza.GUID & "\" & ID_Report & ".rpt"
                Dim data As Byte() = rd("Report")
                Dim Datum As Date = rd("Datum")
                Dim writer As IO.FileStream = New IO.FileStream(FilePath, IO.FileMode.Create)
                writer.Write(data, 0, data.Length)
                writer.Close()

                data = Nothing
                writer = Nothing
                ' Delete followed by Add keeps at most one definition per report ID and stores the
                ' database date as the cache timestamp.
                Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).ReportDefinitions.Delete(ID_Report)
                Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).ReportDefinitions.Add(New ReportDefinition(ID_Report, Datum))
                ' Saving here lets the cache timestamps survive a restart, so a report is not
                ' downloaded again while its database date is unchanged.
                UI.SaveReportDefinitions(Ixleza.GUID)

            End If

        Catch ex As Exception
            Throw ex
        Finally
            Database.Close(rd, com)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the definition when no cache entry exists, when the .rpt file is missing, or when
    ''' the cached timestamp is older than the database date, and then loads the file into a new
    ''' ReportDocument. The caller owns the returned document and must dispose it, as the print and
    ''' preview methods do with Using.
    ''' </summary>
    Public Shared Function GetReport(ByVal ID_Report As Integer, ByVal Ixleza As IxlezaConnection) As ReportDocument
        Dim rpt As ReportDocument : rpt = Nothing
        Try
            If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).ReportDefinitions.Contains(ID_Report) = False Then
                GetReportFromDB(ID_Report, Ixleza)
            Else
                Dim filePath As String = Current.ServerSettings.DataFolderPath & "\" & Ixleza.GUID & "\" & ID_Report & ".rpt"
                If IO.File.Exists(filePath) = True Then
                    Dim timestamp As Date = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).ReportDefinitions.ItembyIDReport(ID_Report).TimeStamp
                    ' The test is strictly less-than, so equal timestamps keep the cached file. If
                    ' GetReportChangeDate fails it returns the 1900 sentinel, which is never later
                    ' than a stored date, so a failed lookup falls back to the cached copy.
                    If timestamp < GetReportChangeDate(ID_Report, Ixleza) Then
                        GetReportFromDB(ID_Report, Ixleza)
                    End If
                Else
                    GetReportFromDB(ID_Report, Ixleza)
                End If
            End If

            Dim rpt2 As ReportDocument : rpt2 = New ReportDocument
            ' A freshly constructed ReportDocument is not loaded, so Load runs every time; the
            ' path must match the one GetReportFromDB writes.
            If rpt2.IsLoaded = False Then
                rpt2.Load(Current.ServerSettings.DataFolderPath & "\" & Ixleza.GUID & "\" & ID_Report & ".rpt", OpenReportMethod.OpenReportByDefault)
            End If
            rpt = rpt2
        Catch ex As Exception
            ' The full exception text is logged here before the rethrow, so load failures show up
            ' in the log no matter how the caller handles them.
            ErrorLogger.Log("RPT Loading failed : " & ex.ToString)
            Throw ex
        End Try
        Return rpt
    End Function

    ''' <summary>
    ''' Returns the report's change date, or the 1900 sentinel if the query or the conversion throws
    ''' for any reason, including a report ID with no row.
    ''' </summary>
    Public Shared Function GetReportChangeDate(ByVal IDReport As Integer, ByVal Ixleza As IxlezaConnection) As Date
        Dim com As SqlClient.SqlCommand = New SqlClient.SqlCommand
        com.Connection = Database.Connection(Ixleza)

        Try
            com.CommandText = "SELECT isnull(Datum,'01.01.1900 01:01:01') as Datum FROM Print_Report WITH (NOLOCK) WHERE ID=" & IDReport
            Return CDate(com.ExecuteScalar)
        Catch ex As Exception
            Return New Date(1900, 1, 1, 1, 1, 1)
        Finally
            Database.Close(com)
        End Try
    End Function

    ''' <summary>
    ''' For each PRINT_Report_Subreports row linked to ID_Report, opens the subreport by its trimmed
    ''' name, sets a selection formula built from that subreport row's own ID, and applies logon
    ''' data to each of its tables. The same five query values and QryType as the main report are
    ''' passed through.
    ''' </summary>
    Public Shared Sub internal_ReportInitSubreport(ByVal ID_Report As Integer, ByVal rpt As ReportDocument,
                                                   ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String,
                                                   ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection)
        Dim com As SqlClient.SqlCommand = New SqlClient.SqlCommand
        com.Connection = Database.Connection(Ixleza)
        Dim rd As SqlClient.SqlDataReader = Nothing

        Try
            com.CommandText = "SELECT Report_Name,ID from PRINT_Report_Subreports with (nolock) WHERE  ID_Report=" & ID_Report
            rd = com.ExecuteReader
            While rd.Read
                ' Concatenating with "" turns a DBNull name into an empty string before Trim,
                ' because VB string concatenation treats DBNull as empty.
                Using rptSub As ReportDocument = rpt.OpenSubreport(Trim(rd("Report_Name") & ""))
                    rptSub.RecordSelectionFormula = internal_GetSubReportSelectionFormula(rd("ID"), cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)
                    For i As Integer = 0 To rptSub.Database.Tables.Count - 1
                        Dim rptConInfo As New TableLogOnInfo()
                        ' The server name gets a port suffix only when SQLPort is positive and not
                        ' 1433. For example, 1435 gives "server,port" (the suffix comes from
                        ' Con_SQLServerPort), while 0 or 1433 gives the bare server name.
                        If Ixleza.SQLPort > 0 Then
                            If Ixleza.SQLPort <> 1433 Then
                                rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer & "," & Ixleza.Con_SQLServerPort
                            Else
                                rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer
                            End If
                        Else
                            rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer
                        End If
                        rptConInfo.ConnectionInfo.DatabaseName = Ixleza.SQLDatabase
                        rptConInfo.ConnectionInfo.Password = Ixleza.SQLPass
                        rptConInfo.ConnectionInfo.UserID = Ixleza.SQLUser
                        rptSub.Database.Tables(i).ApplyLogOnInfo(rptConInfo)
                    Next
                End Using

            End While

        Catch ex As Exception
            Throw ex
        Finally
            Database.Close(rd, com)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the stored query for the report, picks Report_Qry_Test only for QryType.Testovaci,
    ''' wraps it in quotes for the date, text and test types, and substitutes the caller's values.
    ''' The result is trimmed. When no row matches, the empty string becomes an empty formula.
    ''' </summary>
    Public Shared Function internal_GetReportSelectionFormula(ByVal ID_Report As Integer,
                                                              ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String,
                                                              ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection) As String

        Dim cQry2Out As String

        Dim com As SqlClient.SqlCommand = New SqlClient.SqlCommand
        com.Connection = Database.Connection(Ixleza)
        Dim rd As SqlClient.SqlDataReader = Nothing

        Try
            cQry2Out = ""

            com.CommandText = "SELECT Report_Qry,Report_Qry_Test from PRINT_Report with (nolock) WHERE  ID=" & ID_Report
            rd = com.ExecuteReader

            If rd.Read = True Then
                ' Cislo and Vychozi take the query as is, while Datum, Text and Testovaci wrap the
                ' whole stored text in single quotes. A trailing space is always added here and
                ' removed by the final Trim.
                Select Case cQryType
                    Case QryType.Cislo
                        cQry2Out = Trim(rd("Report_Qry") & "") & " "
                    Case QryType.Vychozi
                        cQry2Out = Trim(rd("Report_Qry") & "") & " "
                    Case QryType.Datum
                        cQry2Out = "'" & Trim(rd("Report_Qry") & "") & "' "
                    Case QryType.Text
                        cQry2Out = "'" & Trim(rd("Report_Qry") & "") & "' "
                    Case QryType.Testovaci
                        cQry2Out = "'" & Trim(rd("Report_Qry_Test") & "") & "' "
                End Select
            Else
                cQry2Out = ""
            End If

            ' The longer placeholders must be replaced before XQRY, which is a prefix of all of
            ' them. For example, with "{T.A}=XQRY2 and {T.B}=XQRY", cQry="7" and cQry2="9", this
            ' order gives "{T.A}=9 and {T.B}=7", whereas replacing XQRY first would give
            ' "{T.A}=72".
            cQry2Out = Replace(cQry2Out, "XQRY5", cQry5)
            cQry2Out = Replace(cQry2Out, "XQRY4", cQry4)
            cQry2Out = Replace(cQry2Out, "XQRY3", cQry3)
            cQry2Out = Replace(cQry2Out, "XQRY2", cQry2)
            cQry2Out = Replace(cQry2Out, "XQRY", cQry)
            Return Trim(cQry2Out)

        Catch ex As Exception
            Throw ex
        Finally
            Database.Close(rd, com)
        End Try
    End Function

    ''' <summary>
    ''' Same scheme as the main-report formula, with three differences: it reads by subreport row
    ''' ID, it has no Testovaci case (that type yields an empty formula), and it returns the text
    ''' untrimmed, keeping the trailing space.
    ''' </summary>
    Public Shared Function internal_GetSubReportSelectionFormula(ByVal ID_SubReport As Integer,
                                                              ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String,
                                                              ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection) As String

        Dim com As SqlClient.SqlCommand = New SqlClient.SqlCommand
        com.Connection = Database.Connection(Ixleza)
        Dim rd As SqlClient.SqlDataReader = Nothing

        Try
            Dim cQry2Out As String = ""

            com.CommandText = "SELECT Report_Qry from PRINT_Report_Subreports with (nolock) WHERE ID=" & ID_SubReport

            rd = com.ExecuteReader

            If rd.Read = True Then
                Select Case cQryType
                    Case QryType.Cislo
                        cQry2Out = Trim(rd("Report_Qry") & "") & " "
                    Case QryType.Vychozi
                        cQry2Out = Trim(rd("Report_Qry") & "") & " "
                    Case QryType.Datum
                        cQry2Out = "'" & Trim(rd("Report_Qry") & "") & "' "
                    Case QryType.Text
                        cQry2Out = "'" & Trim(rd("Report_Qry") & "") & "' "
                End Select
            Else
                cQry2Out = ""
            End If
            cQry2Out = Replace(cQry2Out, "XQRY5", cQry5)
            cQry2Out = Replace(cQry2Out, "XQRY4", cQry4)
            cQry2Out = Replace(cQry2Out, "XQRY3", cQry3)
            cQry2Out = Replace(cQry2Out, "XQRY2", cQry2)
            cQry2Out = Replace(cQry2Out, "XQRY", cQry)
            Return cQry2Out

        Catch ex As Exception
            Throw ex
        Finally
            Database.Close(rd, com)
        End Try
    End Function


    ''' <summary>
    ''' Loads the report, attaches logon data and the selection formulas to the report and its
    ''' subreports, and then takes the graphical or the text path depending on _TextOutput.
    ''' cPrinterCopies is a string and must convert to a number; CDbl and CInt below throw on text
    ''' that does not.
    ''' </summary>
    Public Shared Sub PrintReport(ByVal ID_Report As Integer, ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String,
                                  ByVal cPrinter As String, ByVal cPrinterCopies As String, ByVal cQryType As QryType, ByVal cDocName As String,
                                  ByVal Startpage As Integer, ByVal EndPage As Integer,
                                  ByVal _TextOutput As Boolean, ByVal _UseExternalApp As Boolean, ByVal _UseDirectPortPrint As Boolean, ByVal _DirectPortName As String, ByVal _PrintCopyType As PrintCopyTypes, ByVal _DuplexType As DuplexType,
                                  ByVal Ixleza As IxlezaConnection)

        Try
            Using rpt As ReportDocument = GetReport(ID_Report, Ixleza)
                Dim i As Integer


                'pripojeni tabulek do reportu
                For i = 0 To rpt.Database.Tables.Count - 1
                    Dim rptConInfo As New TableLogOnInfo()
                    rptConInfo.ConnectionInfo.DatabaseName = Ixleza.SQLDatabase
                    rptConInfo.ConnectionInfo.Password = Ixleza.SQLPass
                    ' Unlike the subreport and PrintPreview code, this appends the port suffix
                    ' whenever SQLPort is positive, 1433 included. The password is set above, and
                    ' each table gets its own TableLogOnInfo.
                    If Ixleza.SQLPort > 0 Then
                        rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer & "," & Ixleza.Con_SQLServerPort
                    Else
                        rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer
                    End If
                    rptConInfo.ConnectionInfo.UserID = Ixleza.SQLUser
                    rpt.Database.Tables(i).ApplyLogOnInfo(rptConInfo)
                Next

                rpt.RecordSelectionFormula = internal_GetReportSelectionFormula(ID_Report, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                internal_ReportInitSubreport(ID_Report, rpt, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                ' Any exception raised while setting NoPrinter is ignored, so printing goes on
                ' with whatever setting the report already had.
                Try
                    rpt.PrintOptions.NoPrinter = False
                Catch

                End Try

                Select Case _TextOutput
                    Case False

                        ' The margins are zeroed on a copy and then applied with ApplyPageMargins
                        ' after the printer name is set. Refresh then makes the report fetch its
                        ' data again with the new formula and logon data.
                        Dim pgMargins As CrystalDecisions.Shared.PageMargins
                        pgMargins = rpt.PrintOptions.PageMargins
                        pgMargins.leftMargin = 0
                        pgMargins.rightMargin = 0
                        pgMargins.topMargin = 0
                        pgMargins.bottomMargin = 0
                        rpt.PrintOptions.PrinterName = cPrinter
                        rpt.PrintOptions.ApplyPageMargins(pgMargins)
                        rpt.PrintOptions.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                        rpt.PrintOptions.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                        rpt.Refresh()

                        Dim printCopySeparatly As Boolean = False

                        ' Example: with "3" copies and Separatly, PrintToPrinter is called three
                        ' times with one copy each, while COmplete makes one call for three
                        ' copies. Inherit takes the global PrintCopySeparately setting. With "1"
                        ' or less, a single call is always made. CInt rounds, so "2.5" prints 2
                        ' copies.
                        If CDbl(cPrinterCopies) > 1 Then
                            Select Case _PrintCopyType
                                Case PrintCopyTypes.Inherit
                                    If Current.ServerSettings.PrintCopySeparately Then
                                        printCopySeparatly = True
                                    Else
                                        printCopySeparatly = False
                                    End If

                                Case PrintCopyTypes.Separatly
                                    printCopySeparatly = True
                                Case PrintCopyTypes.COmplete
                                    printCopySeparatly = False
                            End Select
                        Else
                            printCopySeparatly = False
                        End If

                        ' Default and Inherit both map to the printer's default duplex. Any other
                        ' enum value leaves PrinterDuplex as the report had it.
                        Select Case _DuplexType
                            Case DuplexType.Default, DuplexType.Inherit
                                rpt.PrintOptions.PrinterDuplex = PrinterDuplex.Default
                            Case DuplexType.Vertical
                                rpt.PrintOptions.PrinterDuplex = PrinterDuplex.Vertical
                            Case DuplexType.Horizontal
                                rpt.PrintOptions.PrinterDuplex = PrinterDuplex.Horizontal
                        End Select

                        If printCopySeparatly = True Then
                            For copyIndex As Integer = 1 To CInt(cPrinterCopies)
                                rpt.PrintToPrinter(1, False, Startpage, EndPage)
                            Next
                        Else
                            rpt.PrintToPrinter(CInt(cPrinterCopies), False, Startpage, EndPage)
                        End If

                    Case True
                        ' The text export is decoded with code page 1250. The unmodified export is
                        ' written to outputRAW.txt, overwriting the previous job's copy, before
                        ' any reshaping.
                        Dim FileStream As System.IO.Stream = rpt.ExportToStream(ExportFormatType.Text)
                        Dim sReader As New StreamReader(FileStream, System.Text.Encoding.GetEncoding(1250))
                        Dim ReadeString As String = sReader.ReadToEnd
                        FileStream.Dispose()
                        sReader.Dispose()

                        Dim sWriter As New StreamWriter(Current.ServerSettings.DataFolderPath & "\outputRAW.txt", False)
                        sWriter.Write(ReadeString)
                        sWriter.Close()
                        Dim PrintText As String = Trim([Shared].STRING_OdstranDiakritiku(ReadeString))

                        ' Runs from the longest run down: each run of i CRLF pairs followed by a
                        ' form feed (Chr 12) collapses to one newline. For example,
                        ' "A"+3×CRLF+FF+"B" becomes "A"+CRLF+"B" when i is 3. Counting upward
                        ' would let i=0 replace every bare form feed first, leaving the runs in
                        ' front of them untouched. Runs longer than 100 pairs keep their extra
                        ' pairs.
                        For i = 100 To 0 Step -1
                            PrintText = PrintText.Replace(GetNewLinesClearData(i) & Chr(12), vbNewLine)
                        Next

                        ' Strips every trailing CR and LF and then adds exactly one newline, so
                        ' the padding below always starts from a single line end.
                        While PrintText.Length > 0 AndAlso (Mid(PrintText, PrintText.Length, 1) = Chr(10) Or Mid(PrintText, PrintText.Length, 1) = Chr(13))
                            PrintText = Mid(PrintText, 1, PrintText.Length - 1)
                        End While
                        PrintText = PrintText & vbNewLine

                        ' Prepends TextFileLFHeader newlines. ItembyIDReport must return a mapping
                        ' for this report, because the same lookup is repeated for all the padding
                        ' and cut settings.
                        Dim LeftLFStr As String = ""
                        If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLFHeader > 0 Then
                            Dim LFCount As Integer = 1
                            For LFIndex As Integer = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLFHeader
                                LeftLFStr = LeftLFStr & vbNewLine
                            Next
                        End If
                        PrintText = LeftLFStr & PrintText


                        Dim RightLFStr As String = ""
                        Dim RLFCount As Integer = -1
                        ' Appends TextFileLF newlines; a value of zero or less makes the loop run
                        ' no times, so nothing is added.
                        For RLFCount = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLF
                            RightLFStr = RightLFStr & vbNewLine
                        Next
                        PrintText = PrintText & RightLFStr
                        'Zabita si od papiru
                        If Trim(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).CutPaperSequence).Length > 0 Then
                            PrintText = PrintText & Chr(27) & Trim(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).CutPaperSequence)
                        End If

                        ' output.txt is the handoff file: the external command gets its path
                        ' through %FILE%, and the direct-port sender reads it back line by line.
                        ' It is overwritten on each text job.
                        Dim sWriter2 As New StreamWriter(Current.ServerSettings.DataFolderPath & "\output.txt", False)
                        sWriter2.Write(PrintText)
                        sWriter2.Close()

                        ' The external command and the direct port can both run for the same job;
                        ' the raw printer send happens only when neither is selected. In every
                        ' branch, each extra copy repeats the whole send.
                        If _UseExternalApp = True Or _UseDirectPortPrint = True Then
                            If _UseExternalApp = True Then
                                ' Every %FILE% token in the mapped command is replaced with the
                                ' full path of output.txt, and the result runs through RunCmd,
                                ' which waits for the command to finish.
                                Dim ComToRun As String = Replace(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).ExternalAppCommand, "%FILE%", Current.ServerSettings.DataFolderPath & "\output.txt")
                                If CDbl(cPrinterCopies) > 1 Then
                                    For copyIndex As Integer = 1 To CInt(cPrinterCopies)
                                        RunCmd(ComToRun)
                                    Next
                                Else
                                    RunCmd(ComToRun)
                                End If
                            End If


                            If _UseDirectPortPrint = True Then
                                If CDbl(cPrinterCopies) > 1 Then
                                    For copyIndex As Integer = 1 To CInt(cPrinterCopies)
                                        PrintDirectToPort(Current.ServerSettings.DataFolderPath & "\output.txt", _DirectPortName)
                                    Next
                                Else
                                    PrintDirectToPort(Current.ServerSettings.DataFolderPath & "\output.txt", _DirectPortName)
                                End If
                            End If
                        Else
                            'Poslani raw dat na tiskarnu
                            Dim PrintStatutus As New PrintResponse
                            ' SendStringToPrinter gets the printer name from cPrinter. Only the
                            ' status of the last send is checked, so only that copy's error text
                            ' reaches the log.
                            If CDbl(cPrinterCopies) > 1 Then
                                For copyIndex As Integer = 1 To CInt(cPrinterCopies)
                                    PrintStatutus = SendStringToPrinter(cPrinter, PrintText)
                                Next
                            Else
                                PrintStatutus = SendStringToPrinter(cPrinter, PrintText)
                            End If
                            If PrintStatutus.Status = StatusEnum.Error Then
                                ErrorLogger.Log(PrintStatutus.ErrorText)
                            End If
                        End If

                End Select
            End Using

        Catch ex As Exception
            Throw ex
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Builds Count CR+LF pairs, so 2 gives CR LF CR LF. Zero or a negative count returns an empty
    ''' string, which is how the form-feed loop handles a bare form feed at i=0.
    ''' </summary>
    Public Shared Function GetNewLinesClearData(ByVal Count As Integer) As String
        If Count > 0 Then
            Dim OutString As String = ""

            For i = 1 To Count
                OutString = OutString & vbCr & vbLf
            Next
            Return OutString
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Sets up the report the same way as PrintReport, with the 1433 port rule used for subreports,
    ''' and shows it in a modal FrmPreview; no printer options are touched. ShowDialog blocks until
    ''' the user closes the window.
    ''' </summary>
    Public Shared Sub PrintPreview(ByVal ID_Report As Integer, ByVal DocName As String, ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String, ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection)

        Try
            Using rpt As ReportDocument = GetReport(ID_Report, Ixleza)
                Dim i As Integer

                'pripojeni tabulek do reportu
                For i = 0 To rpt.Database.Tables.Count - 1

                    Dim rptConInfo As New TableLogOnInfo()
                    rptConInfo.ConnectionInfo.DatabaseName = Ixleza.SQLDatabase
                    rptConInfo.ConnectionInfo.Password = Ixleza.SQLPass
                    If Ixleza.SQLPort > 0 Then
                        If Ixleza.SQLPort <> 1433 Then
                            rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer & "," & Ixleza.Con_SQLServerPort

                        Else
                            rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer

                        End If
                    Else
                        rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer
                    End If

                    rptConInfo.ConnectionInfo.UserID = Ixleza.SQLUser
                    rpt.Database.Tables(i).ApplyLogOnInfo(rptConInfo)

                Next
                rpt.RecordSelectionFormula = internal_GetReportSelectionFormula(ID_Report, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)
                internal_ReportInitSubreport(ID_Report, rpt, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)


                Dim frmP As FrmPreview = New FrmPreview
                frmP.Text = "Náhled : " & DocName
                frmP.CrystalReportViewer1.ReportSource = rpt
                frmP.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                frmP.TopMost = True
                frmP.BringToFront()
                frmP.ShowDialog()
                ' The viewer's ReportSource is cleared before the form is disposed, so the viewer
                ' lets go of the document before the Using block disposes it.
                frmP.CrystalReportViewer1.ReportSource = Nothing
                frmP.TopMost = False
                frmP.Dispose()
            End Using

        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same text pipeline as PrintReport's text branch, with export, reshaping, padding
    ''' and cut sequence, but writes no files and shows the result in FrmPreviewText. Its port rule
    ''' matches PrintReport's, appending the suffix for any positive SQLPort.
    ''' </summary>
    Public Shared Sub PrintPreviewText(ByVal ID_Report As Integer, ByVal DocName As String, ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String, ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection)

        Try
            Using rpt As ReportDocument = GetReport(ID_Report, Ixleza)
                Dim i As Integer


                'pripojeni tabulek do reportu
                For i = 0 To rpt.Database.Tables.Count - 1


                    Dim rptConInfo As New TableLogOnInfo()
                    rptConInfo.ConnectionInfo.DatabaseName = Ixleza.SQLDatabase
                    rptConInfo.ConnectionInfo.Password = Ixleza.SQLPass
                    If Ixleza.SQLPort > 0 Then
                        rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer & "," & Ixleza.Con_SQLServerPort
                    Else
                        rptConInfo.ConnectionInfo.ServerName = Ixleza.Con_SQLServer
                    End If

                    rptConInfo.ConnectionInfo.UserID = Ixleza.SQLUser
                    rpt.Database.Tables(i).ApplyLogOnInfo(rptConInfo)

                Next
                rpt.RecordSelectionFormula = internal_GetReportSelectionFormula(ID_Report, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)
                internal_ReportInitSubreport(ID_Report, rpt, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                ' ExportToStream is declared to return a Stream; assigning it to a MemoryStream
                ' variable works only because the returned object is one at runtime.
                Dim FileStream As MemoryStream = rpt.ExportToStream(ExportFormatType.Text)
                Dim sReader As New StreamReader(FileStream, System.Text.Encoding.GetEncoding(1250))
                Dim ReadeString As String = sReader.ReadToEnd
                FileStream.Dispose()
                sReader.Dispose()

                Dim PrintText As String = Trim([Shared].STRING_OdstranDiakritiku(ReadeString))
                For i = 100 To 0 Step -1
                    PrintText = PrintText.Replace(GetNewLinesClearData(i) & Chr(12), vbNewLine)
                Next

                While PrintText.Length > 0 AndAlso (Mid(PrintText, PrintText.Length, 1) = Chr(10) Or Mid(PrintText, PrintText.Length, 1) = Chr(13))
                    PrintText = Mid(PrintText, 1, PrintText.Length - 1)
                End While
                PrintText = PrintText & vbNewLine

                Dim LeftLFStr As String = ""
                If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLFHeader > 0 Then
                    Dim LFCount As Integer = 1
                    For LFIndex As Integer = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLFHeader
                        LeftLFStr = LeftLFStr & vbNewLine
                    Next
                End If
                PrintText = LeftLFStr & PrintText

                Dim RightLFStr As String = ""
                Dim RLFCount As Integer = -1
                For RLFCount = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLF
                    RightLFStr = RightLFStr & vbNewLine
                Next
                PrintText = PrintText & RightLFStr
                'Zabita si od papiru
                If Trim(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).CutPaperSequence).Length > 0 Then
                    PrintText = PrintText & Chr(27) & Trim(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).CutPaperSequence)
                End If

                Dim frmP As New FrmPreviewText(PrintText)
                frmP.Text = "Náhled : " & DocName
                frmP.TopMost = True
                frmP.BringToFront()
                frmP.ShowDialog()
                frmP.TopMost = False
                frmP.Dispose()
            End Using


        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Scans the installed printer names and returns True on the first one equal to PrinterName; no
    ''' match, or no printers at all, returns False.
    ''' </summary>
    Public Shared Function PrinterExistOnLocal(ByVal PrinterName As String) As Boolean
        Dim sPrinter As String

        For Each sPrinter In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            If sPrinter = PrinterName Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Each installed printer name is added as both the value and the display text. Selects the
    ''' item whose text equals Selected and returns at once; otherwise it falls through and selects
    ''' the first item.
    ''' </summary>
    Public Shared Sub GetLocalPrintersList(ByVal cbox As UltraComboEditor, ByVal Selected As String)
        cbox.Items.Clear()
        Dim settings As System.Drawing.Printing.PrinterSettings.StringCollection

        settings = System.Drawing.Printing.PrinterSettings.InstalledPrinters
        For i As Integer = 0 To settings.Count - 1
            cbox.Items.Add(settings(i), settings(i))
        Next

        For i As Integer = 0 To cbox.Items.Count - 1
            If cbox.Items(i).DisplayText = Selected Then
                cbox.SelectedIndex = i
                Exit Sub
            End If
        Next

        cbox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Starts a hidden cmd with redirected input and output and passes Command as one line of
    ''' input. Closing stdin lets cmd exit after running it; without that, ReadToEnd would wait
    ''' forever. Only standard output is captured and returned.
    ''' </summary>
    Public Shared Function RunCmd(ByVal Command As String) As String
        Dim Result As String = String.Empty
        Dim CmdStartInfo As New ProcessStartInfo("cmd")
        CmdStartInfo.UseShellExecute = False
        CmdStartInfo.RedirectStandardInput = True
        CmdStartInfo.RedirectStandardOutput = True
        CmdStartInfo.CreateNoWindow = True

        Using CmdProcess As Process = Process.Start(CmdStartInfo)
            Dim CmdStandardInput As StreamWriter = CmdProcess.StandardInput
            Dim CmdStandardOutput As StreamReader = CmdProcess.StandardOutput

            CmdStandardInput.WriteLine(Command)
            CmdStandardInput.Close()
            Result = CmdStandardOutput.ReadToEnd
        End Using

        Return Result
    End Function

    ''' <summary>
    ''' Sends a text file over a serial port. Only the port name is given, so SerialPort's default
    ''' baud rate and framing apply. A missing file throws before the port is opened.
    ''' </summary>
    Public Shared Sub PrintDirectToPort(ByVal FileName As String, ByVal PortName As String)
        Dim COMPort As SerialPort = Nothing
        Dim sr As StreamReader = Nothing
        Try
            If System.IO.File.Exists(FileName) = False Then Throw New Exception("DirectPrint : Vstupní soubor nebyl nalezen.")
            COMPort = New SerialPort(PortName)
            COMPort.Open()

            sr = New StreamReader(FileName)
            Dim line As String
            line = sr.ReadLine()
            Do While (Not (line) Is Nothing)


                ' WriteLine ends each line with SerialPort.NewLine, a line feed by default, so the
                ' file's CRLF endings reach the port as LF only.
                COMPort.WriteLine(line)


                line = sr.ReadLine()
            Loop

            sr.Close()
            sr.Dispose()
            ' The variables are set to Nothing after a normal close, so the Finally block disposes
            ' only what an exception left open.
            sr = Nothing
            COMPort.Close()
            COMPort.Dispose()
            COMPort = Nothing
        Catch ex As Exception
            Throw ex
        Finally
            If sr IsNot Nothing Then sr.Dispose()
            If COMPort IsNot Nothing Then COMPort.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds an XML document with a Mappings element stamped with the current time and one Mapping
    ''' element per entry in MappingsData.Col. It saves the document to FilePath and then stores the
    ''' same XML and timestamp in the database, so both copies carry the same MappingsDate.
    ''' </summary>
    Public Shared Sub SavePrinterMappings(ByVal FilePath As String, ByVal MappingsData As Mappings, ByVal VirtualPrinterName As String, ByVal Con As SqlClient.SqlConnection)
        Dim XDoc As New XmlDocument
        Dim XAttr As XmlAttribute
        Dim _Now As Date = Now
        Dim XDec As XmlDeclaration = XDoc.CreateXmlDeclaration("1.0", Nothing, Nothing)
        XDoc.AppendChild(XDec)
        ' Create RootElement
        Dim RootElement As XmlElement = XDoc.CreateElement("Ixleza.VirtualPrintServer")
        XDoc.AppendChild(RootElement)
        Dim MappingXNode As XmlNode = XDoc.CreateElement("Mappings")
        XAttr = XDoc.CreateAttribute("MappingsDate")
        ' Date, Boolean and numeric values become attribute text through implicit conversion, so
        ' their format follows the current culture; the enums are stored as their integer values.
        XAttr.Value = _Now
        MappingXNode.Attributes.Append(XAttr)

        For Each tmpmap In MappingsData.Col
            Dim MappingNode As XmlNode = XDoc.CreateElement("Mapping")

            XAttr = XDoc.CreateAttribute("IDReport")
            XAttr.Value = tmpmap.Value.IDReport
            MappingNode.Attributes.Append(XAttr)

            XAttr = XDoc.CreateAttribute("ReportName")
            XAttr.Value = tmpmap.Value.ReportName
            MappingNode.Attributes.Append(XAttr)

            XAttr = XDoc.CreateAttribute("LocalPrinter")
            XAttr.Value = tmpmap.Value.LocalPrinter
            MappingNode.Attributes.Append(XAttr)
            ' AppendChild on a node that is already a child moves it rather than copying it, so
            ' the repeated calls still leave one Mapping element per entry.
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("GenerateTextOutput")
            XAttr.Value = tmpmap.Value.GenerateTextOutput
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("UseExternalApp")
            XAttr.Value = tmpmap.Value.UseExternalAppForPrint
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("ExternalAppCommand")
            XAttr.Value = tmpmap.Value.ExternalAppCommand
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("TextFileLF")
            XAttr.Value = tmpmap.Value.TextFileLF
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("TextFileLFHeader")
            XAttr.Value = tmpmap.Value.TextFileLFHeader
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            ' The attribute is named CutPaperESC although the property is CutPaperSequence; code
            ' that reads the file must use the attribute names written here.
            XAttr = XDoc.CreateAttribute("CutPaperESC")
            XAttr.Value = tmpmap.Value.CutPaperSequence
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("MappingLocked")
            XAttr.Value = tmpmap.Value.MappingLocked
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("UseDirectPortTransfer")
            XAttr.Value = tmpmap.Value.UseDirectPortTransfer
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("DirectPortName")
            XAttr.Value = tmpmap.Value.DirectPortName
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("PrintCopyType")
            XAttr.Value = CInt(tmpmap.Value.PrintCopyType)
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

            XAttr = XDoc.CreateAttribute("DuplexType")
            XAttr.Value = CInt(tmpmap.Value.DuplexType)
            MappingNode.Attributes.Append(XAttr)
            MappingXNode.AppendChild(MappingNode)

        Next

        RootElement.AppendChild(MappingXNode)

        XDoc.Save(FilePath)

        SavePrinterMappingsToDB(XDoc, _Now, VirtualPrinterName, Con)

    End Sub

    ''' <summary>
    ''' Updates the row whose trimmed VirtualServer equals the given name, setting the XML text and
    ''' its date through parameters. The caller must pass an open connection, and this method closes
    ''' it in Finally, so it is no longer usable afterwards. Exceptions from the update are caught
    ''' here and never reach the caller.
    ''' </summary>
    Public Shared Sub SavePrinterMappingsToDB(ByVal data As XmlDocument, ByVal MappingsDate As Date, ByVal VirtualServerName As String, ByVal Con As SqlClient.SqlConnection)
        Dim com As New SqlClient.SqlCommand
        com.Connection = Con

        Try
            com.CommandText = "UPDATE NETCOM_VirtualServers SET Mappings=@Data , MappingsDate=@Datum WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer"
            com.Parameters.AddWithValue("@Data", data.InnerXml)
            com.Parameters.AddWithValue("@Datum", MappingsDate)
            ' A Nothing server name is sent as an empty string, because a Nothing value in
            ' AddWithValue is not the same as SQL NULL.
            com.Parameters.AddWithValue("@VirtualServer", If(VirtualServerName, String.Empty))
            com.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            If com.Transaction IsNot Nothing Then com.Transaction.Dispose()
            If com.Connection IsNot Nothing Then com.Connection.Close()
        End Try
    End Sub

End Class

End Namespace
