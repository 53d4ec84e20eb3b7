' Rebuilds accounting records in bulk as a background worker. For each enabled kind of record
' (receipt and issue delivery notes, received, issued and other documents, payments) it selects
' the matching IDs for the chosen year, and optionally month and branch. It then calls the
' matching Book rebuild method one ID at a time. Progress is reported per item and per section,
' and cancellation is checked after every item. Failed rebuilds are only counted, then logged
' together as one exception at the end.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors
Imports System.Reflection
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Processing

Namespace Accounting
Public Class Processor
    Inherits Processing.AsyncWorker

    ''' <summary>
    ''' Holds the filters and section flags that Process reads. It is created in the constructor and
    ''' never replaced, since the property has no setter.
    ''' </summary>
    Private _Options As ProcessorParams : Public ReadOnly Property Options As ProcessorParams
        Get
            Return _Options
        End Get
    End Property

    Public Sub New()
        ' The title passed to the base worker goes through the translator, so it is shown in the
        ' user's language. The other arguments are the same for every instance.
        MyBase.New(True, Culture.Translation.Translator.TranslateObject("Sestavení účetnictví"), True, PerformanceImpact.mid)
        _Options = New ProcessorParams
    End Sub

    ''' <summary>
    ''' Sections run in a fixed order: receipts, issues, received, issued and other documents, then
    ''' payments. Each section builds a SELECT, loads all IDs into memory and rebuilds them one by
    ''' one. Any exception ends the whole run and is logged, not rethrown, so earlier sections stay
    ''' rebuilt and later ones are left untouched.
    ''' </summary>
    Protected Overrides Sub Process()
        Try
            ' One command object serves every section; only its CommandText changes between
            ' queries.
            Using cmd As SQLCommand = New SQLCommand()
                Dim str As String = ""
                ' ActiveSection counts enabled sections already finished, so it advances only when
                ' a section actually ran. ErrCount accumulates failures across all sections.
                Dim ActiveSection As Integer = 0 : Dim ErrCount As Integer = 0
                Dim pinfo As ProgressInfoExtended : Dim Name$
                ''------------------------------------------------------------------------------------------------
                ' SKLAD - Skladový příjem
                If Options.RebuildDeliveryNotesReceived Then
                    Name$ = "Skladové příjemky"
                    ' A placeholder step of 0 of 1 is shown while the ID query runs, because the
                    ' item count isn't known yet.
                    pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, 1, 0, "Příprava...")
                    ReportProgress(pinfo)
                    str = "SELECT   ID "
                    str += "FROM    DOKLADY_Prijemky with (nolock) "
                    ' The query is built by concatenating numeric option values. Example: with
                    ' month filtering on and IDBranch 3, the WHERE reads ID_Typ=1 And
                    ' Year(Datum)=<year> And Month(Datum)=<month> And ID_Stredisko=3.
                    str += "WHERE   ID_Typ=" & 1 & "  " &
                           "        And Year(Datum)=" & Options.PeriodYear & " "
                    ' Any nonzero PeriodMonthdEnabled adds the month filter; zero leaves the whole
                    ' year.
                    str += If(Options.PeriodMonthdEnabled <> 0, " And Month(Datum)=" & Options.PeriodMonth, "")
                    ' An IDBranch of zero or less adds no branch condition, so every branch is
                    ' included.
                    str += If(Options.IDBranch > 0, " And ID_Stredisko=" & Options.IDBranch, "")
                    cmd.CommandText = str
                    ' The loop works on this list as it stood at query time; rows that change
                    ' during the rebuilds don't alter which IDs are visited.
                    Dim lst As List(Of Integer) = cmd.ExecuteList
                    Dim cnt As Integer = 0
                    For Each ID In lst
                        ' Because + binds tighter than &, cnt + 1 is computed first. For the third
                        ' of 40 items, cnt is 2 and the text reads Položka:3 z 40.
                        Dim sstr As String = "Položka:" & cnt + 1 & " z " & lst.Count
                        ' pinfo takes cnt before the increment, so it carries the count of items
                        ' already done (0 for the first), while the text shows the 1-based
                        ' position.
                        pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, lst.Count, cnt, sstr)
                        ' A False result only increments ErrCount; the loop carries on with the
                        ' next ID.
                        Dim res As Boolean = Book.RebuildDeliveryNote(ID, Options.IDConfiguration)
                        If res = False Then ErrCount += 1
                        cnt += 1
                        ReportProgress(pinfo)
                        ' Returning here leaves the Using block, which disposes the command, and
                        ' skips the final error-count log.
                        If CancelPending Then Return
                    Next
                    ' ActiveSection moves on to the next enabled section, and progress is reported
                    ' once more before the cancel check.
                    ActiveSection += 1 : ReportProgress(pinfo)
                    If CancelPending Then Return
                End If
                ''------------------------------------------------------------------------------------------------
                ' SKLAD - Skladový Výdej
                If Options.RebuildDeliveryNotesIssued Then
                    Name$ = "Skladové výdejky"
                    pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, 1, 0, "Příprava...")
                    ReportProgress(pinfo)
                    str = "SELECT   ID "
                    str += "FROM    DOKLADY_Prijemky with (nolock) "
                    ' Same table and rebuild call as the receipt section, but selecting ID_Typ 2
                    ' rows.
                    str += "WHERE   ID_Typ=" & 2 & "  " &
                           "       And  Year(Datum)=" & Options.PeriodYear & " "
                    str += If(Options.PeriodMonthdEnabled <> 0, " And Month(Datum)=" & Options.PeriodMonth, "")
                    str += If(Options.IDBranch > 0, " And ID_Stredisko=" & Options.IDBranch, "")
                    cmd.CommandText = str
                    Dim lst As List(Of Integer) = cmd.ExecuteList
                    Dim cnt As Integer = 0
                    For Each ID In lst
                        Dim sstr As String = "Položka:" & cnt + 1 & " z " & lst.Count
                        pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, lst.Count, cnt, sstr)
                        Dim res As Boolean = Book.RebuildDeliveryNote(ID, Options.IDConfiguration)
                        If res = False Then ErrCount += 1
                        cnt += 1
                        ReportProgress(pinfo)
                        If CancelPending Then Return
                    Next
                    ActiveSection += 1 : ReportProgress(pinfo)
                    If CancelPending Then Return
                End If
                ''------------------------------------------------------------------------------------------------
                ' ÚČETNÍ DOKELDY - Přijaté doklady
                If Options.RebuildDocumentsReceived Then
                    Name$ = "Přijaté doklady"
                    pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, 1, 0, "Příprava...")
                    ReportProgress(pinfo)
                    str = "SELECT   ID "
                    ' Document sections read DOKLADY and filter on ID_TypDokladu instead of
                    ' ID_Typ.
                    str += "FROM    DOKLADY with (nolock) "
                    str += "WHERE   ID_TypDokladu=" & 1 & "  " &
                           "        And Year(Datum)=" & Options.PeriodYear & " "
                    str += If(Options.PeriodMonthdEnabled <> 0, " And Month(Datum)=" & Options.PeriodMonth, "")
                    str += If(Options.IDBranch > 0, " And ID_Stredisko=" & Options.IDBranch, "")
                    cmd.CommandText = str
                    Dim lst As List(Of Integer) = cmd.ExecuteList
                    Dim cnt As Integer = 0
                    For Each ID In lst
                        Dim sstr As String = "Položka:" & cnt + 1 & " z " & lst.Count
                        pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, lst.Count, cnt, sstr)
                        ' Received, issued and other documents all go through RebuildDocument. The
                        ' three sections differ only in the ID_TypDokladu value (1, 2, 8) and the
                        ' section name.
                        Dim res As Boolean = Book.RebuildDocument(ID, Options.IDConfiguration)
                        If res = False Then ErrCount += 1
                        cnt += 1
                        ReportProgress(pinfo)
                        If CancelPending Then Return
                    Next
                    ActiveSection += 1 : ReportProgress(pinfo)
                    If CancelPending Then Return
                End If
                ''------------------------------------------------------------------------------------------------
                ' ÚČETNÍ DOKELDY - Vydané doklady
                If Options.RebuildDocumentsIssued Then
                    Name$ = "Vydané doklady"
                    pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, 1, 0, "Příprava...")
                    ReportProgress(pinfo)
                    str = "SELECT   ID "
                    str += "FROM    DOKLADY with (nolock) "
                    str += "WHERE   ID_TypDokladu=" & 2 & " " &
                           "        And Year(Datum)=" & Options.PeriodYear & "  "
                    str += If(Options.PeriodMonthdEnabled <> 0, " And Month(Datum)=" & Options.PeriodMonth, "")
                    str += If(Options.IDBranch > 0, " And ID_Stredisko=" & Options.IDBranch, "")
                    cmd.CommandText = str
                    Dim lst As List(Of Integer) = cmd.ExecuteList
                    Dim cnt As Integer = 0
                    For Each ID In lst
                        Dim sstr As String = "Položka:" & cnt + 1 & " z " & lst.Count
                        pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, lst.Count, cnt, sstr)
                        Dim res As Boolean = Book.RebuildDocument(ID, Options.IDConfiguration)
                        If res = False Then ErrCount += 1
                        cnt += 1
                        ReportProgress(pinfo)
                        If CancelPending Then Return
                    Next
                    ActiveSection += 1 : ReportProgress(pinfo)
                    If CancelPending Then Return
                End If
                ''------------------------------------------------------------------------------------------------
                ' ÚČETNÍ DOKELDY - ostatní doklady
                If Options.RebuildDocumentsOther Then
                    Name$ = "Ostatní doklady"
                    pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, 1, 0, "Příprava...")
                    ReportProgress(pinfo)
                    str = "SELECT   ID "
                    str += "FROM    DOKLADY with (nolock) "
                    str += "WHERE   ID_TypDokladu=" & 8 & " " &
                           "        And Year(Datum)=" & Options.PeriodYear & "  "
                    str += If(Options.PeriodMonthdEnabled <> 0, " And Month(Datum)=" & Options.PeriodMonth, "")
                    str += If(Options.IDBranch > 0, " And ID_Stredisko=" & Options.IDBranch, "")
                    cmd.CommandText = str
                    Dim lst As List(Of Integer) = cmd.ExecuteList
                    Dim cnt As Integer = 0
                    For Each ID In lst
                        Dim sstr As String = "Položka:" & cnt + 1 & " z " & lst.Count
                        pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, lst.Count, cnt, sstr)
                        Dim res As Boolean = Book.RebuildDocument(ID, Options.IDConfiguration)
                        If res = False Then ErrCount += 1
                        cnt += 1
                        ReportProgress(pinfo)
                        If CancelPending Then Return
                    Next
                    ActiveSection += 1 : ReportProgress(pinfo)
                    If CancelPending Then Return
                End If
                ''------------------------------------------------------------------------------------------------
                ' ÚČETNÍ DOKELDY - Úhrady
                If Options.RebuildPayments Then
                    Name$ = "Úhrady"
                    pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, 1, 0, "Příprava...")
                    ReportProgress(pinfo)
                    str = "SELECT   ID "
                    str += "FROM    DOKLADY_Uhrady with (nolock) "
                    ' Payments are filtered only by year and optional month. No branch condition
                    ' is added, so IDBranch does not narrow this section.
                    str += "WHERE   Year(Datum)=" & Options.PeriodYear & " "
                    str += If(Options.PeriodMonthdEnabled <> 0, " And Month(Datum)=" & Options.PeriodMonth, "")
                    cmd.CommandText = str
                    Dim lst As List(Of Integer) = cmd.ExecuteList
                    Dim cnt As Integer = 0
                    For Each ID In lst
                        Dim sstr As String = "Položka:" & cnt + 1 & " z " & lst.Count
                        pinfo = New ProgressInfoExtended(Options.ActiveSections, ActiveSection, Name$, lst.Count, cnt, sstr)
                        ' Payments use RebuildPayment, with failures counted the same way as in
                        ' the other sections.
                        Dim res As Boolean = Book.RebuildPayment(ID, Options.IDConfiguration)
                        If res = False Then ErrCount += 1
                        cnt += 1
                        ReportProgress(pinfo)
                        If CancelPending Then Return
                    Next
                    ActiveSection += 1 : ReportProgress(pinfo)
                    If CancelPending Then Return
                End If
                ''------------------------------------------------------------------------------------------------
                If ErrCount > 0 Then Logger.LogEx(New Exception("Počet neúspěšně sestavených dokladů: " & ErrCount), MethodBase.GetCurrentMethod)

            End Using
        Catch ex As Exception
            ' An exception from a query or a rebuild stops all remaining sections. It is logged,
            ' and Process then returns normally.
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

End Class

End Namespace
