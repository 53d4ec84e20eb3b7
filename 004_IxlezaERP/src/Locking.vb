' Tracks accounting-period locks in PERIODY_Uzamceni, which holds per-branch rows (ID_Stredisko >
' 0) and, for each year and month, a company-wide summary row whose ID_Stredisko is null, zero or
' negative. The Lock and Unlock overloads write branch rows first and then recompute the summary
' row's Zamek_Doklady as 0, 1, or 2 (mixed), so branch rows must be current before the summary is
' rebuilt. The Uzamceno overloads read those rows to tell whether a period, a date or a posted
' document is locked. GetStredisko resolves a related record to the branch ID that Uzamceno takes,
' and MinDate derives the first day after the latest locked month. Every writer stamps the current
' session user and the server time, and most methods log errors and return False or -1 instead of
' rethrowing.
Imports Ixleza.ERP.Database
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports Microsoft.Data.SqlClient

Public Class Locking

    ''' <summary>
    ''' Resolves the branch (ID_Stredisko) owning a record of the given agenda type, returning -1
    ''' when ID is not positive, the type has no case, the lookup yields no positive branch, or the
    ''' query throws.
    ''' </summary>
    Public Shared Function GetStredisko(ByVal ID As Integer, ByVal Typ As LockingAgendaType) As Integer
        Try
            Dim StredID As Integer = -1
            If ID > 0 Then
                Using Command As New SQLClient.SQLCommand
                    ' The first three cases reach the branch through the parent DOKLADY row via
                    ' ID_Doklad. Because the join is LEFT, a record whose document is missing
                    ' yields no branch rather than no row.
                    Select Case Typ
                        Case LockingAgendaType.Uhrada
                            Command.CommandText = ""
                            Command.CommandText &= "SELECT  "
                            Command.CommandText &= "DOKLADY.ID_Stredisko  "
                            Command.CommandText &= "FROM DOKLADY_Uhrady with (nolock)  "
                            Command.CommandText &= "LEFT JOIN DOKLADY with (nolock) ON DOKLADY.ID=DOKLADY_Uhrady.ID_Doklad  "
                            Command.CommandText &= "WHERE DOKLADY_Uhrady.ID=" & ID
                            StredID = Command.ScalarInt32()

                        Case LockingAgendaType.PrijmovyDoklad
                            Command.CommandText = ""
                            Command.CommandText &= "SELECT  "
                            Command.CommandText &= "DOKLADY.ID_Stredisko "
                            Command.CommandText &= "FROM DOKLADY_PrijmoveDoklady with (nolock) "
                            Command.CommandText &= "LEFT JOIN DOKLADY with (nolock) ON DOKLADY.ID=DOKLADY_PrijmoveDoklady.ID_Doklad "
                            Command.CommandText &= "WHERE DOKLADY_PrijmoveDoklady.ID=" & ID
                            StredID = Command.ScalarInt32()
                        Case LockingAgendaType.DokladyPolozky
                            Command.CommandText = ""
                            Command.CommandText &= "SELECT  "
                            Command.CommandText &= "DOKLADY.ID_Stredisko "
                            Command.CommandText &= "FROM DOKLADY_Polozky with (nolock) "
                            Command.CommandText &= "LEFT JOIN DOKLADY with (nolock) ON DOKLADY.ID=DOKLADY_Polozky.ID_Doklad "
                            Command.CommandText &= "WHERE DOKLADY_Polozky.ID=" & ID
                            StredID = Command.ScalarInt32()

                        ' Stock receipts carry ID_Stredisko themselves, so no join is needed here.
                        Case LockingAgendaType.Prijemky
                            Command.CommandText = ""
                            Command.CommandText &= "SELECT  "
                            Command.CommandText &= "ID_Stredisko "
                            Command.CommandText &= "FROM DOKLADY_Prijemky with (nolock) "
                            Command.CommandText &= "WHERE ID=" & ID
                            StredID = Command.ScalarInt32()
                    End Select
                End Using
                ' Zero or negative branch values from the query are folded into the same -1 result
                ' as "not found".
                If StredID > 0 Then Return StredID

                Return -1
            Else
                Return -1
            End If
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the first day of the month that follows the most recent month with Zamek_Doklady =
    ''' 1, in the latest year that has any such row. Branch and company rows both count, and this
    ''' property has no error handling of its own.
    ''' </summary>
    Public Shared ReadOnly Property MinDate As Date
        Get
            ' Roky picks the highest locked year and Mesice the highest locked month per year; the
            ' join keeps only the month of that top year, so at most one row comes back.
            Using Command As New SQLClient.SQLCommand("SELECT Roky.Rok,Mesice.Mesic FROM (SELECT max(Rok) as Rok FROM PERIODY_Uzamceni with (nolock) WHERE Zamek_Doklady = 1) Roky INNER JOIN (SELECT Max(Mesic) as Mesic,Rok FROM PERIODY_Uzamceni with (nolock) WHERE Zamek_Doklady = 1 GROUP BY Rok) Mesice ON Mesice.Rok=Roky.Rok ")
                Dim RstNorm As SqlDataReader = Nothing
                RstNorm = Command.ExecuteReader
                If RstNorm.Read Then
                    If RstNorm.Item("Rok").ToString.ToInt32 > 0 And RstNorm.Item("Mesic").ToString.ToInt32 > 0 Then
                        Dim oDate As New Date
                        ' Starting from the default Date (day 1, month 1, year 1), adding Rok - 1
                        ' years lands on 1 January of Rok; adding Mesic months then gives day 1 of
                        ' the month after Mesic, and Mesic 12 rolls into January of Rok + 1.
                        oDate = oDate.AddYears(RstNorm.Item("Rok").ToString.ToInt32 - 1)
                        Return oDate.AddMonths(RstNorm.Item("Mesic").ToString.ToInt32)
                    Else
                        ' A non-positive year or month falls back to the default Date plus 1999
                        ' years, the same value used when no locked row exists.
                        Dim oDate As New Date
                        oDate = oDate.AddYears(1999)
                        Return oDate
                    End If
                Else
                    Dim oDate As New Date
                    oDate = oDate.AddYears(1999)
                    Return oDate
                End If
            End Using
        End Get
    End Property

    ''' <summary>
    ''' Checks the company-wide row first and the branch row second. A period counts as locked when
    ''' either says so, and with IDStredisko &lt;= 0 only the company-wide row is consulted.
    ''' </summary>
    Public Shared ReadOnly Property Uzamceno(ByVal Rok As Integer, ByVal Mesic As Integer, ByVal IDStredisko As Integer) As Boolean
        Get
            Uzamceno = False
            '0 - Unlocked. 1 - Locked. 2 - All locked, but no on all branchs

            Using Command As New SQLClient.SQLCommand("SELECT Zamek_Doklady FROM PERIODY_Uzamceni with (nolock) WHERE Rok=" & Rok & " AND Mesic=" & Mesic & " AND isNull(ID_Stredisko,0)<=0")
                ' A truthy company-wide Zamek_Doklady locks every branch of the period regardless
                ' of its own row.
                If Command.ScalarBoolean Then Return True
                If IDStredisko > 0 Then
                    Command.CommandText = "SELECT Zamek_Doklady FROM PERIODY_Uzamceni with (nolock) WHERE Rok=" & Rok & " AND Mesic=" & Mesic & " AND ID_Stredisko=" & IDStredisko
                    ' Any positive value counts here, so both 1 and the summary-style 2 read as
                    ' locked. A missing branch row falls through to False.
                    If Command.ScalarInt32 > 0 Then Return True
                    Return False
                Else
                    Return False
                End If
            End Using
        End Get
    End Property

    ''' <summary>
    ''' Uses only the year and month of Datum, so every day of a month gives the same answer.
    ''' </summary>
    Public Shared ReadOnly Property Uzamceno(ByVal Datum As Date, ByVal IDStredisko As Integer) As Boolean
        Get
            If Uzamceno(Datum.Year, Datum.Month, IDStredisko) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads the posting year, month and branch stored on the DOKLADY row and delegates to the
    ''' period check. A missing document, any null among the three columns, or a query error all
    ''' give False.
    ''' </summary>
    Public Shared ReadOnly Property Uzamceno(ByVal IDDoklad As Integer) As Boolean
        Get
            Try
                '0 - Unlocked. 1 - Locked. 2 - All locked, but no on all branchs
                Using Command As New SQLClient.SQLCommand("SELECT UCT_Rok, UCT_Mesic, ID_Stredisko FROM DOKLADY with (nolock) WHERE ID=" & IDDoklad)
                    Dim RstDoklad As SqlDataReader = Nothing
                    RstDoklad = Command.ExecuteReader
                    If RstDoklad.Read Then
                        If RstDoklad("UCT_Rok") IsNot System.DBNull.Value And RstDoklad("UCT_Mesic") IsNot System.DBNull.Value And RstDoklad("ID_Stredisko") IsNot System.DBNull.Value Then
                            ' A branch value that does not parse becomes -1, which limits the
                            ' check to the company-wide row.
                            If Uzamceno(CInt(RstDoklad("UCT_Rok")), CInt(RstDoklad("UCT_Mesic")), RstDoklad("ID_Stredisko").ToString.ToInt32(-1)) Then Return True
                            Return False
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End Using

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Unlocks one branch for month M of year Y, then rebuilds the company summary. It returns
    ''' False without touching data when IDStredisko is not among the company's branches, and it
    ''' returns True once all statements run without error.
    ''' </summary>
    Public Shared Function Unlock(ByVal M As Integer, ByVal Y As Integer, ByVal IDStredisko As Integer) As Boolean
        Try
            If Company.Branch.BranchListOfCompany.Contains(IDStredisko) Then
                Using Command As New SQLClient.SQLCommand
                    Command.CommandTimeout = 90000
                    Dim rst As SqlDataReader = Nothing

                    ' Finds an existing branch row for the period; -1 means none. In that case a
                    ' fresh row is added and then filled by the UPDATE below.
                    Command.CommandText = "SELECT TOP 1 ID FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND isNull(ID_Stredisko,0)=" & IDStredisko
                    Dim IDUzamek As Integer = Command.ScalarInt32(-1)

                    If IDUzamek <= 0 Then IDUzamek = Table.AddRow("PERIODY_Uzamceni")

                    ' All identifying columns are rewritten so that a newly added row receives its
                    ' Rok, Mesic and branch from this same statement.
                    Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                    Command.CommandText &= "Rok = " & Y & ","
                    Command.CommandText &= "Mesic = " & M & ","
                    Command.CommandText &= "ID_Stredisko = " & IDStredisko & ","
                    Command.CommandText &= "ID_Odemcel = " & Session.Info.User.ID & ","
                    Command.CommandText &= "Datum_Odemcel = getdate(), "
                    Command.CommandText &= "Zamek_Doklady = 0 "
                    Command.CommandText &= "WHERE ID=" & IDUzamek
                    Command.ExecuteNonQuery()

                    Dim Zamek As Integer = 0

                    ' Scans the other branch rows of the period, excluding the row just unlocked
                    ' by ID. If three branches exist and one other is still locked, Zamek becomes
                    ' 2; if none is locked, it stays 0.
                    Command.CommandText = "SELECT isNull(Zamek_Doklady,0) as Zamek FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND ID<>" & IDUzamek & " AND isNull(ID_Stredisko,0)>0"
                    rst = Command.ExecuteReader
                    While rst.Read
                        If rst.Item("Zamek").ToString.ToInt32 <> 0 Then
                            Zamek = 2
                            Exit While
                        End If
                    End While
                    rst.Close()

                    ' The summary row is located by a non-positive branch and created when absent.
                    ' It is then written with ID_Stredisko = -1, which still matches this lookup
                    ' next time.
                    Command.CommandText = "SELECT TOP 1 ID FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND isNull(ID_Stredisko,0)<=0"
                    Dim IDUzamekVsechny As Integer = Command.ScalarInt32(-1)

                    If IDUzamekVsechny <= 0 Then IDUzamekVsechny = Table.AddRow("PERIODY_Uzamceni")

                    Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                    Command.CommandText &= "Rok = " & Y & ","
                    Command.CommandText &= "Mesic = " & M & ","
                    Command.CommandText &= "ID_Stredisko = -1,"
                    Command.CommandText &= "ID_Odemcel = " & Session.Info.User.ID & ","
                    Command.CommandText &= "Datum_Odemcel = getdate(), "
                    ' The summary records the derived state: 0 when no other branch is locked and
                    ' 2 when some still are. It never becomes 1 here.
                    Command.CommandText &= "Zamek_Doklady = " & Zamek & " "
                    Command.CommandText &= "WHERE ID=" & IDUzamekVsechny
                    Command.ExecuteNonQuery()
                End Using
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlocks the whole period: it ensures a summary row exists, clears every row of that month
    ''' and year, and then adds unlocked rows for listed branches that have none. Afterwards each
    ''' listed branch has at least one row with Zamek_Doklady = 0.
    ''' </summary>
    Public Shared Function Unlock(ByVal M As Integer, ByVal Y As Integer) As Boolean
        Try
            Using Command As New SQLClient.SQLCommand
                Command.CommandTimeout = 90000
                Command.CommandText = "SELECT TOP 1 ID FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND isNull(ID_Stredisko,0)<=0"
                Dim IDUzamekVsechny As Integer = Command.ScalarInt32(-1)

                ' A newly created summary row is filled with its identifying columns here. An
                ' existing one is left for the blanket UPDATE below.
                If IDUzamekVsechny <= 0 Then
                    IDUzamekVsechny = Table.AddRow("PERIODY_Uzamceni")

                    Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                    Command.CommandText &= "Rok = " & Y & ","
                    Command.CommandText &= "Mesic = " & M & ","
                    Command.CommandText &= "ID_Stredisko = -1,"
                    Command.CommandText &= "ID_Odemcel = " & Session.Info.User.ID & ","
                    Command.CommandText &= "Datum_Odemcel = getdate(), "
                    Command.CommandText &= "Zamek_Doklady = 0 "
                    Command.CommandText &= "WHERE ID=" & IDUzamekVsechny
                    Command.ExecuteNonQuery()
                End If

                ' No branch filter applies, so the summary row and every branch row of the period,
                ' including rows for branches outside the current list, are set to 0.
                Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                Command.CommandText &= "Zamek_Doklady = 0,"
                Command.CommandText &= "ID_Odemcel = " & Session.Info.User.ID & ","
                Command.CommandText &= "Datum_Odemcel = getdate() "
                Command.CommandText &= "WHERE Rok=" & Y & " AND Mesic=" & M
                Command.ExecuteNonQuery()

                'Odemknutí všech poboček
                For Each _item As Integer In Company.Branch.BranchListOfCompany
                    ' Only branches with no row at all get a new one; existing rows were already
                    ' cleared by the statement above.
                    Command.CommandText = "SELECT count(*) FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND isNull(ID_Stredisko,0)=" & _item
                    If Command.ScalarInt32() <= 0 Then
                        Dim IDUzamek As Integer = Table.AddRow("PERIODY_Uzamceni")

                        Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                        Command.CommandText &= "Rok = " & Y & ","
                        Command.CommandText &= "Mesic = " & M & ","
                        Command.CommandText &= "ID_Stredisko = " & _item & ","
                        Command.CommandText &= "ID_Odemcel = " & Session.Info.User.ID & ","
                        Command.CommandText &= "Datum_Odemcel = getdate(), "
                        Command.CommandText &= "Zamek_Doklady = 0 "
                        Command.CommandText &= "WHERE ID=" & IDUzamek
                        Command.ExecuteNonQuery()
                    End If
                Next
            End Using
            Return True
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Locks one branch for month M of year Y and rebuilds the summary row. The summary becomes 1
    ''' only when every other listed branch is also locked; otherwise it becomes 2.
    ''' </summary>
    Public Shared Function Lock(ByVal M As Integer, ByVal Y As Integer, ByVal IDStredisko As Integer) As Boolean
        Try
            If Company.Branch.BranchListOfCompany.Contains(IDStredisko) Then

                Using Command As New SQLClient.SQLCommand
                    Command.CommandTimeout = 90000
                    Dim rst As SqlDataReader = Nothing

                    ' Like Unlock, this reuses the branch row when one exists and otherwise adds a
                    ' row whose columns the UPDATE then sets.
                    Command.CommandText = "SELECT TOP 1 ID FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND isNull(ID_Stredisko,0)=" & IDStredisko
                    Dim IDUzamek As Integer = Command.ScalarInt32(-1)

                    If IDUzamek <= 0 Then IDUzamek = Table.AddRow("PERIODY_Uzamceni")

                    Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                    Command.CommandText &= "Rok = " & Y & ","
                    Command.CommandText &= "Mesic = " & M & ","
                    Command.CommandText &= "ID_Stredisko = " & IDStredisko & ","
                    Command.CommandText &= "ID_Uzamknul = " & Session.Info.User.ID & ","
                    Command.CommandText &= "Datum_Uzamknul = getdate(), "
                    Command.CommandText &= "Zamek_Doklady = 1 "
                    Command.CommandText &= "WHERE ID=" & IDUzamek
                    Command.ExecuteNonQuery()

                    ' Zamek starts as fully locked and drops to 2 when any other branch is found
                    ' unlocked or missing.
                    Dim Zamek As Integer = 1
                    Dim PocetPobocek As Integer = Company.Branch.BranchListOfCompany.Count - 1 'N-1: ostatní střediska bez zamykaného, jehož řádek dotaz níže vynechává (ID<>IDUzamek)
                    Dim PocetUzamcenychPobocek As Integer = 0

                    Command.CommandText = "SELECT isNull(Zamek_Doklady,0) as Zamek FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND ID<>" & IDUzamek & " AND isNull(ID_Stredisko,0)>0"
                    rst = Command.ExecuteReader
                    While rst.Read
                        ' With four listed branches, locking the first while the second and third
                        ' are locked and the fourth has no row leaves the count at 2 against an
                        ' expected 3. That mismatch sets Zamek to 2 below.
                        If rst.Item("Zamek").ToString.ToInt32 <> 1 Then
                            Zamek = 2
                            Exit While
                        Else
                            PocetUzamcenychPobocek += 1
                        End If
                    End While
                    rst.Close()

                    ' This count check catches branches that have no row yet, which the scan above
                    ' cannot see. With a single listed branch, the expected count is 0, so Zamek
                    ' stays 1.
                    If Not PocetUzamcenychPobocek = PocetPobocek Then
                        Zamek = 2
                    End If

                    ' The summary row is found or created exactly as in Unlock, and then stamped
                    ' with the lock user, the time and the derived Zamek.
                    Command.CommandText = "SELECT TOP 1 ID FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND isNull(ID_Stredisko,0)<=0"
                    Dim IDUzamekVsechny As Integer = Command.ScalarInt32(-1)

                    If IDUzamekVsechny <= 0 Then IDUzamekVsechny = Table.AddRow("PERIODY_Uzamceni")

                    Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                    Command.CommandText &= "Rok = " & Y & ","
                    Command.CommandText &= "Mesic = " & M & ","
                    Command.CommandText &= "ID_Stredisko = -1,"
                    Command.CommandText &= "ID_Uzamknul = " & Session.Info.User.ID & ","
                    Command.CommandText &= "Datum_Uzamknul = getdate(), "
                    Command.CommandText &= "Zamek_Doklady = " & Zamek & " "
                    Command.CommandText &= "WHERE ID=" & IDUzamekVsechny
                    Command.ExecuteNonQuery()
                End Using
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Locks the whole period. It mirrors the company-wide Unlock, writing Zamek_Doklady = 1 and
    ''' the ID_Uzamknul/Datum_Uzamknul columns instead of the unlock columns.
    ''' </summary>
    Public Shared Function Lock(ByVal M As Integer, ByVal Y As Integer) As Boolean
        Try
            Using Command As New SQLClient.SQLCommand
                Command.CommandTimeout = 90000

                Command.CommandText = "SELECT TOP 1 ID FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND isNull(ID_Stredisko,0)<=0"
                Dim IDUzamekVsechny As Integer = Command.ScalarInt32(-1)

                ' Only a newly added summary row needs Rok, Mesic and ID_Stredisko set. The
                ' blanket UPDATE that follows handles existing ones.
                If IDUzamekVsechny <= 0 Then
                    IDUzamekVsechny = Table.AddRow("PERIODY_Uzamceni")

                    Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                    Command.CommandText &= "Rok = " & Y & ","
                    Command.CommandText &= "Mesic = " & M & ","
                    Command.CommandText &= "ID_Stredisko = -1,"
                    Command.CommandText &= "ID_Uzamknul = " & Session.Info.User.ID & ","
                    Command.CommandText &= "Datum_Uzamknul = getdate(), "
                    Command.CommandText &= "Zamek_Doklady = 1 "
                    Command.CommandText &= "WHERE ID=" & IDUzamekVsechny
                    Command.ExecuteNonQuery()
                End If

                ' Every row of the period, whether summary or branch, is set to locked in one
                ' statement, overwriting any earlier 2.
                Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                Command.CommandText &= "Zamek_Doklady = 1,"
                Command.CommandText &= "ID_Uzamknul = " & Session.Info.User.ID & ","
                Command.CommandText &= "Datum_Uzamknul = getdate() "
                Command.CommandText &= "WHERE Rok=" & Y & " AND Mesic=" & M
                Command.ExecuteNonQuery()

                ' Branches with no row for the period get a locked row, so later per-branch checks
                ' see them as locked.
                For Each _item As Integer In Company.Branch.BranchListOfCompany
                    Command.CommandText = "SELECT count(*) FROM PERIODY_Uzamceni WHERE Rok=" & Y & " AND Mesic=" & M & " AND isNull(ID_Stredisko,0)=" & _item
                    If Command.ScalarInt32() <= 0 Then
                        Dim IDUzamek As Integer = Table.AddRow("PERIODY_Uzamceni")

                        Command.CommandText = "UPDATE PERIODY_Uzamceni SET "
                        Command.CommandText &= "Rok = " & Y & ","
                        Command.CommandText &= "Mesic = " & M & ","
                        Command.CommandText &= "ID_Stredisko = " & _item & ","
                        Command.CommandText &= "ID_Uzamknul = " & Session.Info.User.ID & ","
                        Command.CommandText &= "Datum_Uzamknul = getdate(), "
                        Command.CommandText &= "Zamek_Doklady = 1 "
                        Command.CommandText &= "WHERE ID=" & IDUzamek
                        Command.ExecuteNonQuery()
                    End If
                Next
            End Using
            Return True
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Locks a single posted document rather than a period, by setting UCT_Zamek with the current
    ''' user and time.
    ''' </summary>
    Public Shared Function Lock(ByVal IDDocument As Integer) As Boolean
        Try
            Using Command As New SQLClient.SQLCommand
                Command.CommandTimeout = 90000
                ' The isnull(UCT_Zamek,0)=0 condition leaves an already locked document untouched,
                ' so its original lock time and user are kept.
                Command.CommandText = "UPDATE    DOKLADY SET       UCT_Zamek=1,           UCT_Zamek_Datum=GetDate(),           UCT_Zamek_IDUzivatel=" & Session.Info.User.ID & " WHERE     ID =  " & IDDocument & " AND isnull(UCT_Zamek,0)=0 "
                Command.ExecuteNonQuery()
            End Using
            ' True only means no exception occurred. An unknown ID or an already locked document
            ' updates nothing and still returns True.
            Return True
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

End Class
