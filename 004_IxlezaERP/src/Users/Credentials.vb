Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Security
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.Culture

Namespace Users


    ''' <summary>
    ''' Credentials built from a login and password or from a key card. Authorize checks them
    ''' against the user-account tables and, when the password matches, GetSessionUser loads the
    ''' profile that goes into the result.
    ''' </summary>
    Public Class Credentials : Inherits CredentialBase

#Region "Constructor"

        Public Sub New(ByVal Login As String, ByVal Password As String)
            MyBase.New(Login, Password)

        End Sub

        Public Sub New(ByVal Card As KeyCard)
            MyBase.New(Card)

        End Sub

#End Region

#Region "Metódy"

        ''' <summary>
        ''' Posune údaje na server
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Authorize() As AuthorizeResult

            ' Any exception raised in the block, from the database, a conversion or a Nothing
            ' login, ends in the Catch below and becomes SystemError instead of reaching the
            ' caller.
            Try
                ' Only the Password method can reach a successful result; None, CardOnly and any
                ' other value return Failed.
                Select Case Me.Type
                    Case AuthorizeMethods.None
                        Return New AuthorizeResult(AuthorizeStatuses.Failed)
                    Case AuthorizeMethods.Password
                        ' Login is checked before password, so when both are empty the result is
                        ' NoLogin.
                        If Me.Login.Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.NoLogin)
                        If Me.Password.Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.NoPassword)

                        ' The login is quoted by doubling its apostrophes, so a login that
                        ' contains one still forms a valid N'' literal. Archived users are
                        ' filtered out, and a NULL Archivace counts as not archived while a NULL
                        ' Je_Uzivatel_Aktivni counts as active.
                        Using cmd As New SQLCommand

                            'Vrati záznamy podle Loginu, (zcela určitě by měl být vždy vrácen pouze 1 záznam, nicméně pro jistotu bereme doslova jakýkoliv) a z tohohle všeho hlavně potřebujeme Heslo, to ostatní je pro metodu GetSessionUser
                            cmd.CommandText = "SELECT " & _
                                              "        UZIVATELE_Ucty.ID,  " & _
                                              "              UZIVATELE_Ucty.Heslo,  " & _
                                              "              UZIVATELE.Date_Valid,  " & _
                                              "              isnull(UZIVATELE_Ucty.Je_Supervisor,0) as Je_Supervisor" & _
                                              " FROM         " & _
                                              "          UZIVATELE_Ucty with (nolock)  " & _
                                              "              JOIN UZIVATELE with (nolock) ON UZIVATELE_Ucty.ID_Uzivatel=UZIVATELE.ID" & _
                                              " WHERE        " & _
                                              "              UZIVATELE_Ucty.Login = N'" & Me.Login.Replace("'", "''") & "' " & _
                                              "              AND isnull(UZIVATELE.Archivace,0)=0 " & _
                                              "              AND isnull(UZIVATELE.Je_Uzivatel_Aktivni,1) = 1 "

                            Dim dtr As Global.Microsoft.Data.SqlClient.SqlDataReader = cmd.ExecuteReader

                            If dtr.Read Then

                                ' The stored value is trimmed but the entered password is not, and
                                ' Equals compares exactly and with case, so "abc" does not match
                                ' "ABC" or " abc".
                                If dtr("Heslo").ToString.Trim.Equals(Me.Password) Then
                                    'Uživatel s daty byl nalezen:
                                    'Tady jenom kontrolujeme, zda-li má platný přístup

                                    If Not dtr("Date_Valid") Is DBNull.Value Then
                                        ' Access has expired only when Date_Valid is in the past
                                        ' and the account is not a supervisor. For example, with
                                        ' yesterday's date, Je_Supervisor 0 gives Invalid, while
                                        ' Je_Supervisor 1 goes on to log in. The query maps a NULL
                                        ' supervisor flag to 0, so such accounts are treated as
                                        ' non-supervisors.
                                        If (Me.ToDate(dtr("Date_Valid")) < Date.Now) And (dtr("Je_Supervisor").ToString.ToInt32 = 0) Then Return New AuthorizeResult(AuthorizeStatuses.Invalid)
                                    End If

                                    ' The account ID is parsed with -1 as the fallback and passed
                                    ' to GetSessionUser, and the resulting user makes the result a
                                    ' Success.
                                    Return New AuthorizeResult(GetSessionUser(dtr("ID").ToString.ToInt32(-1)))

                                Else
                                    Return New AuthorizeResult(AuthorizeStatuses.BadPassword)
                                End If
                            Else
                                ' No row means no active, non-archived account has this login, so
                                ' inactive and archived users get the same BadLogin as unknown
                                ' logins.
                                Return New AuthorizeResult(AuthorizeStatuses.BadLogin)
                            End If

                        End Using

                    Case AuthorizeMethods.CardOnly
                        Return New AuthorizeResult(AuthorizeStatuses.Failed)
                    Case Else
                        Return New AuthorizeResult(AuthorizeStatuses.Failed)
                End Select

            Catch ex As Exception

                ' The error is logged together with the current method before it is turned into
                ' SystemError.
                Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return New AuthorizeResult(AuthorizeStatuses.SystemError)

            End Try

        End Function

        ''' <summary>
        ''' Načte z databáze uchovávaná data o uzivateli
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Function GetSessionUser(ByVal IDAccount As Integer) As SessionUser

            ' Loads the profile for one account row by ID and packs it into a SessionUser, using
            ' the authorization method of these credentials.
            Using cmd As New SQLCommand

                ' The display name joins the titles, first name and surname, with NULL parts read
                ' as empty, and then trims the outer spaces: with only a first name A and a
                ' surname B the result is "A B". The group name is the Login of the UZIVATELE_Ucty
                ' row that ID_Skupina points to. Because of the LEFT JOIN, an account with no
                ' group still returns a row, and its Skupina is NULL.
                cmd.CommandText = "SELECT " & _
                                  "    RTRIM(LTRIM(isnull(Titul_Pred,'') + ' ' + isnull(Jmeno,'') + ' ' + isnull(Prijmeni,'') + ' ' + isnull(Titul_Za,''))) " & _
                                  "    as Jmeno, " & _
                                  "           UZIVATELE.ID_Provereni, " & _
                                  "           Ucty.ID_Uzivatel, " & _
                                  "           Ucty.ID_Skupina, " & _
                                  "           Ucty.Heslo, " & _
                                  "           Ucty.Pin, " & _
                                  "           Ucty.Je_Supervisor, " & _
                                  "           Ucty.BlockedModules, " & _
                                  "           Skupiny.Login as Skupina" & _
                                  " FROM       UZIVATELE " & _
                                  "           JOIN  " & _
                                  "           (SELECT * FROM UZIVATELE_Ucty where ID=" & IDAccount & ") Ucty" & _
                                  "           ON UZIVATELE.ID=Ucty.ID_Uzivatel" & _
                                  "           LEFT JOIN " & _
                                  "           (SELECT * FROM UZIVATELE_Ucty ) Skupiny" & _
                                  "           ON Ucty.ID_Skupina=Skupiny.ID "

                Dim dtr As Global.Microsoft.Data.SqlClient.SqlDataReader = cmd.ExecuteReader

                ' Only the first row is used, because the ID filter picks a single account row.
                If dtr.Read Then

                    ' A missing or unparsable user or group ID becomes -1.
                    Dim IDUser As Integer = dtr("ID_Uzivatel").ToString.ToInt32(-1)

                    Dim IDGroup As Integer = dtr("ID_Skupina").ToString.ToInt32(-1)

                    Dim UserName As String = dtr("Jmeno").ToString.Trim

                    ' A NULL group name becomes an empty string, because DBNull.ToString returns
                    ' "".
                    Dim GroupName As String = dtr("Skupina").ToString.Trim

                    Dim PasswordHash As String = dtr("Heslo").ToString.Trim

                    Dim PIN As Integer = dtr("Pin").ToString.ToInt32(0) '(v případě, že bude PIN prázdný)

                    Dim IDVerificator As Integer = dtr("ID_Provereni").ToString.ToInt32(0)

                    Dim SupervisorMode As Boolean

                    ' Only a value of exactly 1 turns on supervisor mode, so NULL, 0 or any other
                    ' number gives False.
                    If dtr("Je_Supervisor").ToString.ToInt32 = 1 Then SupervisorMode = True Else SupervisorMode = False

                    ' The interface type is always StandardV9 whichever way the user logged in.
                    Return New SessionUser(IDUser, IDAccount, IDGroup, UserName, GroupName, SupervisorMode, PasswordHash, PIN, IDVerificator, Me.Type, InterfaceTypes.StandardV9)
                Else
                    ' When the account row is missing, a placeholder user is returned with user
                    ' and group -1, empty names and PIN 0; callers can recognise it by the user ID
                    ' -1.
                    Return New SessionUser(-1, IDAccount, -1, "", "", False, "", 0, 0, Me.Type, InterfaceTypes.StandardV9)
                End If

            End Using


        End Function

#End Region

    End Class


End Namespace
