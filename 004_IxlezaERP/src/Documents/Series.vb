' Issues document numbers from the GLOBAL_CiselneRady table, and creates and resets the rows in
' it. GetTemp and the GetFinal overloads all go through GetSerie. GetSerie picks the series row
' whose date range covers the requested day, trying the session's branch first and then rows
' shared under branch -1. It then formats the number from Prefix, the counter, NCount and Sufix,
' and fills in year and branch tokens. GetTemp only reads the counter, while GetFinal takes the
' counter and increments it in the same statement. The shared AutomationModeEnabled flag decides
' whether ambiguities and errors go through UI or are resolved automatically and logged.
Imports Microsoft.Data.SqlClient
Imports Ixleza.ElvaLia
Imports Ixleza.NSLibraryBase.Errors
Imports Ixleza.NSLibraryBase
Namespace Documents


    ''' <summary>
    ''' Serie object
    ''' </summary>
    Public Class Serie
        Public Property Type As SeriesDocuments = SeriesDocuments._NA
        Public Property Number As String = ""
        ''' <summary>
        ''' Only the two-argument constructor sets Valid to True. Callers should check Valid,
        ''' because the failure path still returns a non-null Serie.
        ''' </summary>
        Public Property Valid As Boolean = False


        ''' <summary>
        ''' Builds a successful result; Number is the fully formatted document number.
        ''' </summary>
        Public Sub New(ByVal Type As SeriesDocuments, ByVal Cislo As String)
            Me.Type = Type
            Me.Number = Cislo
            Me.Valid = True
        End Sub

        ''' <summary>
        ''' Failure result; GetSerie starts with this and returns it unchanged on every error path.
        ''' </summary>
        Public Sub New()
            Me.Valid = False
        End Sub

    End Class


    ''' <summary>
    ''' Serie manager
    ''' </summary>
    Public Class Series
        Inherits UIBase(Of ISeries)

        ''' <summary>
        ''' Shared across the process. When True, GetSerie never calls UI, even if it is set. It
        ''' picks among several matching series by AutomatPreferred, then by the highest ID, and
        ''' logs missing series instead of reporting them.
        ''' </summary>
        Public Shared Property AutomationModeEnabled As Boolean = False

        ''' <summary>
        ''' Get serie for document
        ''' </summary>
        ''' <param name="CSI">Session</param>
        ''' <param name="DocType">Document type</param>
        ''' <returns>Serie object or NULL</returns>
        Public Shared Function GetTemp(ByVal CSI As Session, ByVal DocType As SeriesDocuments) As Serie
            ' Temp mode reads the counter without changing it. The number shown equals the one the
            ' next GetFinal would issue, unless another caller takes it first.
            Return GetSerie(True, CSI, DocType, -1, Date.Now)
        End Function

        ''' <summary>
        ''' Get serie for document
        ''' </summary>
        ''' <param name="CSI">Session</param>
        ''' <param name="DocType">Document type</param>
        ''' <returns>Serie object or NULL</returns>
        ''' <remarks>Saves new serie value!</remarks>
        Public Shared Function GetFinal(ByVal CSI As Session, ByVal DocType As SeriesDocuments) As Serie
            ' IDPartner -1 skips the partner-specific remapping in GetSerie.
            Return GetSerie(False, CSI, DocType, -1, Date.Now)
        End Function

        ''' <summary>
        ''' A positive IDPartner may switch to the partner's special document line and its
        ''' SpecModeNumber. If no such series exists, GetSerie falls back to the ordinary line.
        ''' </summary>
        Public Shared Function GetFinal(ByVal CSI As Session, ByVal DocType As SeriesDocuments, ByVal IDPartner As Integer) As Serie
            Return GetSerie(False, CSI, DocType, IDPartner, Date.Now)
        End Function

        ''' <summary>
        ''' Get serie for document
        ''' </summary>
        ''' <param name="CSI">Session</param>
        ''' <param name="DocType">Document type</param>
        ''' <returns>Serie object or NULL</returns>
        ''' <remarks>Saves new serie value!</remarks>
        Public Shared Function GetFinal(ByVal CSI As Session, ByVal DocType As SeriesDocuments, ByVal RequestedDate As DateTime) As Serie
            ' RequestedDate selects which series is valid by its date range and fills its year
            ' tokens.
            Return GetSerie(False, CSI, DocType, -1, RequestedDate)
        End Function

        ''' <summary>
        ''' The Do loop runs at most twice. The only Continue happens when a partner-specific SerNum
        ''' found no series; SerNum is then reset to 0, so the second pass cannot continue again.
        ''' Every other path ends at Exit Do or Return.
        ''' </summary>
        Private Shared Function GetSerie(ByVal Temp As Boolean, ByVal CSI As Session, ByVal DocType As SeriesDocuments, ByVal IDPartner As Integer, ByVal RequestedDate As DateTime) As Serie
            Dim Ret As New Serie
            Try
                Dim Serie_Aktual As Integer = -1
                Dim POC_Serii As Integer = 0
                Dim DocOrig As SeriesDocuments = DocType

                ' Together these bound the whole requested day. A series qualifies when its
                ' Datum_Od..Datum_Do range overlaps that day, even if it starts or ends partway
                ' through it.
                Dim CurrentDate As DateTime = New Date(RequestedDate.Year, RequestedDate.Month, RequestedDate.Day, 0, 0, 0)
                Dim EndOfDay As New Date(RequestedDate.Year, RequestedDate.Month, RequestedDate.Day, 23, 59, 59)

                Dim SerNum As Integer = 0
                ' SInfo is looked up for the original document type and is used only in the error
                ' messages below.
                Dim SInfo As SerieInfo = SerieInfo.SeriesDocumentsList()(DocType)

                ' Remapping needs all three partner conditions. SerNum is taken even for document
                ' types the Select does not map, so such types keep their type but look for the
                ' partner's SpecModeNumber.
                If IDPartner > 0 Then
                    If Partners.Partner.SPECConfiguration(IDPartner) Then
                        If Partners.Partner.SPECDOCLineEnabled(IDPartner) Then
                            SerNum = Partners.Partner.SPECDOCLineNumber(IDPartner)
                            ' Domestic and foreign variants map to the same special type. For
                            ' example, VD_Faktura_Zahranicni becomes VDS_Faktura.
                            Select Case DocType
                                Case SeriesDocuments.VD_Faktura, SeriesDocuments.VD_Faktura_Zahranicni
                                    DocType = SeriesDocuments.VDS_Faktura
                                Case SeriesDocuments.VD_Dobropis, SeriesDocuments.VD_Dobropis_Zahranicni
                                    DocType = SeriesDocuments.VDS_Dobropis
                                Case SeriesDocuments.VD_Paragon, SeriesDocuments.VD_Paragon_Zahranicni
                                    DocType = SeriesDocuments.VDS_Paragon
                                Case SeriesDocuments.SD_Vydejka
                                    DocType = SeriesDocuments.SDS_Vydejka
                            End Select
                        End If
                    End If
                End If

                Do
                    Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                        Dim Rdr As SqlDataReader = Nothing
                        SQL.Parameters.AddWithValue("@Date", CurrentDate)
                        SQL.Parameters.AddWithValue("@DateTo", EndOfDay)
                        SQL.CommandText = $"SELECT Count(ID) from GLOBAL_CiselneRady WHERE
                                                        ID_Typ={CInt(DocType)} AND 
                                                        isnull(SpecModeNumber,0) = {SerNum} AND 
                                                        Datum_Od<=@DateTo AND 
                                                        Datum_Do>=@Date  AND  
                                                        ID_Stredisko={CSI.IDStredisko}"
                        ' Counts the series for the session's own branch first. Exactly one match
                        ' is used directly, and more than one needs a choice.
                        POC_Serii = SQL.ScalarInt32

                        If POC_Serii = 1 Then
                            SQL.CommandText = $"SELECT ID from GLOBAL_CiselneRady WHERE
                                                        ID_Typ={CInt(DocType)} AND 
                                                        isnull(SpecModeNumber,0) = {SerNum} AND 
                                                        Datum_Od<=@DateTo AND 
                                                        Datum_Do>=@Date AND 
                                                        ID_Stredisko={CSI.IDStredisko}"
                            Serie_Aktual = SQL.ScalarInt32
                        ElseIf POC_Serii > 1 Then
                            ' Automatic choice orders by AutomatPreferred descending, then ID
                            ' descending. A preferred row wins, and otherwise the newest row wins.
                            If UI Is Nothing Or AutomationModeEnabled Then
                                SQL.CommandText = $"SELECT TOP 1 ID from GLOBAL_CiselneRady  WHERE  ID_Typ={CInt(DocType)} AND 
                                                         isnull(SpecModeNumber,0) = {SerNum} AND 
                                                        Datum_Od<=@DateTo AND 
                                                        Datum_Do>=@Date AND 
                                                        ID_Stredisko={CSI.IDStredisko}
                                                         ORDER BY isnull(AutomatPreferred,0) Desc , ID Desc "
                                Serie_Aktual = SQL.ScalarInt32
                            Else
                                ' A result of -1 from UI.SelectSerie aborts and returns the
                                ' invalid Serie, without logging or reporting.
                                Serie_Aktual = UI.SelectSerie(DocType, CSI.IDStredisko)
                                If Serie_Aktual = -1 Then
                                    Return Ret
                                End If
                            End If
                        Else
                            '// Poctar serie je nula
                            SQL.CommandText = $"SELECT Count(ID) from GLOBAL_CiselneRady WHERE  ID_Typ={CInt(DocType)} AND 
                                        isnull(SpecModeNumber,0) = {SerNum} AND 
                                        Datum_Od<=@DateTo AND 
                                        Datum_Do>=@Date AND 
                                        ID_Stredisko=-1"
                            ' No branch-specific series exists, so the same selection is repeated
                            ' against the rows shared under ID_Stredisko -1.
                            POC_Serii = SQL.ScalarInt32
                            If POC_Serii = 1 Then
                                SQL.CommandText = $"SELECT ID from GLOBAL_CiselneRady WHERE  ID_Typ={CInt(DocType)} AND 
                                        isnull(SpecModeNumber,0) = {SerNum} AND 
                                        Datum_Od<=@DateTo AND 
                                        Datum_Do>=@Date AND 
                                        ID_Stredisko=-1 "
                                Serie_Aktual = SQL.ScalarInt32
                            ElseIf POC_Serii > 1 Then
                                If UI Is Nothing Or AutomationModeEnabled Then
                                    SQL.CommandText = $"SELECT TOP 1 ID from GLOBAL_CiselneRady with (nolock) WHERE  ID_Typ={CInt(DocType)} AND 
                                        isnull(SpecModeNumber,0) = {SerNum} AND 
                                        Datum_Od<=@DateTo AND 
                                        Datum_Do>=@Date AND 
                                        ID_Stredisko=-1 ORDER BY	isnull(AutomatPreferred,0) Desc , ID Desc "
                                    Serie_Aktual = SQL.ScalarInt32
                                Else
                                    Serie_Aktual = UI.SelectSerie(DocType, -1)
                                    If Serie_Aktual = -1 Then
                                        Return Ret
                                    End If
                                End If
                            Else
                                ' Neither the branch nor the shared rows have the partner's
                                ' special line. The loop retries with SerNum 0 and the original,
                                ' unmapped document type.
                                If SerNum > 0 Then
                                    SerNum = 0
                                    DocType = DocOrig
                                    Continue Do
                                Else
                                    Serie_Aktual = -1
                                End If
                            End If
                        End If

                        ' An ID of 0 or below means no series was found, and an error is logged or
                        ' reported.
                        If Serie_Aktual > 0 Then
                            If Temp Then
                                SQL.CommandText = $" SELECT * FROM GLOBAL_CiselneRady with (nolock) WHERE ID = {Serie_Aktual} "
                            Else
                                ' OUTPUT deleted returns the values from before the update. The
                                ' caller gets the current counter while the stored counter moves
                                ' on by one, and reading and incrementing happen in one statement.
                                ' A NULL ID_Aktual yields 0 and is stored as 1.
                                SQL.CommandText = $"
	UPDATE		GLOBAL_CiselneRady 
	SET			ID_Aktual = isnull(ID_Aktual,0) + 1 
	OUTPUT		isnull(deleted.ID_Aktual, 0)	ID_Aktual, 
				isnull(deleted.NCount, 0)		NCount, 
				isnull(deleted.Prefix, '')		Prefix, 
				isnull(deleted.Sufix, '')		Sufix 
	WHERE		ID = {Serie_Aktual} 
	"
                            End If
                            Rdr = SQL.ExecuteReader
                            If Rdr.Read Then
                                Dim Num As String = ""
                                Num &= Rdr("Prefix").ToString.Trim
                                ' The counter is left-padded with zeros to NCount digits. For
                                ' example, Prefix "FV", ID_Aktual 7, NCount 4 and an empty Sufix
                                ' give "FV0007". A counter longer than NCount is not truncated.
                                Num &= Rdr("ID_Aktual").ToString.ToInt32.ToString.PadLeft(Rdr("NCount").ToString.ToInt32, "0"c)
                                Num &= Rdr("Sufix").ToString.Trim
                                ' Tokens may come from either Prefix or Sufix. Both cases of each
                                ' token are replaced: [YYYY]/[yyyy] with RequestedDate's
                                ' four-digit year, and [YY]/[yy] with its last two digits.
                                If Num.Contains("[YYYY]") Then
                                    Num = Num.Replace("[YYYY]", RequestedDate.ToString("yyyy"))
                                End If
                                If Num.Contains("[yyyy]") Then
                                    Num = Num.Replace("[yyyy]", RequestedDate.ToString("yyyy"))
                                End If
                                If Num.Contains("[YY]") Then
                                    Num = Num.Replace("[YY]", RequestedDate.ToString("yy"))
                                End If

                                If Num.Contains("[yy]") Then
                                    Num = Num.Replace("[yy]", RequestedDate.ToString("yy"))
                                End If

                                If Num.Contains("[S]") Then
                                    ' [S]/[s] is replaced with the number returned by
                                    ' Company.Branch.CisloStrediska for the session's branch. This
                                    ' happens even when the series came from the shared -1 rows.
                                    Num = Num.Replace("[S]", Company.Branch.CisloStrediska(CSI.IDStredisko))
                                End If

                                If Num.Contains("[s]") Then
                                    Num = Num.Replace("[s]", Company.Branch.CisloStrediska(CSI.IDStredisko))
                                End If

                                ' DocType here may be the partner-remapped type, not the one the
                                ' caller passed.
                                Ret = New Serie(DocType, Num)
                            Else
                                ' No row was read back, so the series ID vanished between the
                                ' lookup and this read. It is treated like a missing series.
                                If UI Is Nothing Or AutomationModeEnabled Then
                                    ERP.Errors.Logger.LogEx(New Exception($"ERROR: Document line ({SInfo.Group} - {SInfo.Name}) not set)!"), System.Reflection.MethodBase.GetCurrentMethod())
                                Else
                                    UI.ReportError(SInfo)
                                End If
                            End If
                            Rdr.Close()
                        Else
                            If UI Is Nothing Or AutomationModeEnabled Then
                                ERP.Errors.Logger.LogEx(New Exception($"ERROR: Document line ({SInfo.Group} - {SInfo.Name}) not set)!"), System.Reflection.MethodBase.GetCurrentMethod())
                            Else
                                UI.ReportError(SInfo)
                            End If
                        End If
                        ' Leaves after one pass; only the partner fallback above loops again.
                        Exit Do
                    End Using
                Loop
                Return Ret
            Catch ex As Exception
                ' Any exception is logged, and the Serie returned so far is returned. If the
                ' exception hits before a number was read, that Serie is invalid.
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return Ret
            End Try
        End Function

        ''' <summary>
        ''' Create new serie
        ''' </summary>
        ''' <param name="DocType">Document type</param>
        ''' <returns>New ID of serie or -1 on error!</returns>
        Public Shared Function Create(ByVal DocType As SeriesDocuments) As Integer
            ' Branch -1 creates a shared series, which GetSerie uses for any branch without its
            ' own row.
            Return Create(DocType, -1)
        End Function

        ''' <summary>
        ''' Create new serie
        ''' </summary>
        ''' <param name="DocType">Document type</param>
        ''' <returns>New ID of serie or -1 on error!</returns>
        Public Shared Function Create(ByVal DocType As SeriesDocuments, ByVal IDBranch As Integer) As Integer
            Try
                Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                    ' AddRow makes the empty row first, and the UPDATE below fills it by its ID.
                    Dim _ID As Integer = CInt(Ixleza.ERP.Database.Table.AddRow("GLOBAL_CiselneRady"))

                    ' Creates a series for the current calendar year, from January 1 to December
                    ' 31, named after that year. Prefix is the document type as four digits,
                    ' NCount is 4 and the counter starts at 1. For type 12, the first number is
                    ' "00120001", which is also stored as Nahled.
                    SQL.CommandText = "UPDATE		GLOBAL_CiselneRady 
SET					Nazev='" & Ixleza.ElvaLia.SQLClient.Utils.Strings.CorrectSQLString(Date.Now.Year, 500) & "', 
					ID_Typ=" & DocType & ", 
					ID_Stredisko=" & IDBranch & ", 
					Datum_Od=" & Ixleza.ElvaLia.SQLClient.Utils.DateTime.ToSQLDate(New Date(Now.Year, 1, 1)) & ", 
					Datum_Do=" & Ixleza.ElvaLia.SQLClient.Utils.DateTime.ToSQLDate(New Date(Now.Year, 12, 31)) & ", 
					Prefix='" & CInt(DocType).ToString("#0000") & "', 
					Sufix='" & "', 
					NCount=" & 4 & ", 
					ID_Aktual=" & 1 & ", 
					Nahled='" & Ixleza.ElvaLia.SQLClient.Utils.Strings.CorrectSQLString(CInt(DocType).ToString("#0000") & "0001", 150) & "', 
					SpecModeNumber=" & 0 & ", 
					AutomatPreferred=" & 0 & " 
WHERE		ID=" & _ID
                    SQL.ExecuteNonQuery()
                    Return _ID
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Reset current serie
        ''' </summary>
        ''' <param name="CSI">Session</param>
        ''' <param name="DruhDokladuID">Document type</param>
        ''' <param name="Datum">Date</param>
        Public Shared Sub Reset(ByVal CSI As Session, ByVal DruhDokladuID As SeriesDocuments, ByVal Datum As Date)
            ' Sets the counter back to 1 for the session branch's series of this type whose range
            ' covers Datum. GetFinal then issues counter 1 again. There is no filter on
            ' SpecModeNumber, so partner lines are reset too, but rows shared under -1 are not.
            Try
                Using SQL As New Ixleza.ElvaLia.SQLClient.SQLCommand
                    SQL.Parameters.AddWithValue("@DateTo", New Date(Datum.Year, Datum.Month, Datum.Day, 23, 59, 59))
                    SQL.Parameters.AddWithValue("@DateFrom", New Date(Datum.Year, Datum.Month, Datum.Day, 0, 0, 0))
                    SQL.CommandText = "UPDATE		GLOBAL_CiselneRady 
SET				ID_Aktual=1 
WHERE		ID_Typ=" & DruhDokladuID & " AND 
					Datum_Od<=@DateTo AND 
					Datum_Do>=@DateFrom AND 
					ID_Stredisko=" & CSI.IDStredisko & " "
                    SQL.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                ' Failures are only logged; callers get no signal that the reset did not happen.
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

    End Class

End Namespace
