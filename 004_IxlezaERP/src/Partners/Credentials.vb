Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Security
Imports Ixleza.ElvaLia.SQLClient
Imports System.Data
Imports System.Threading.Tasks

Namespace Partners
''' <summary>
''' Checks a login/password pair against two tables in turn: staff person records first, then
''' customer e-shop logins. It returns an AuthorizeResult whose status names the first failed check.
''' Authorize and AuthorizeAsync have identical bodies, so any change must be made in both.
''' </summary>
Public Class Credentials
    Inherits CredentialBase

    Public Sub New(ByVal Login As String, ByVal Password As String)
        MyBase.New(Login, Password)
    End Sub
    ''' <summary>
    ''' Returns on the first failing check, and turns any exception into a logged InternalError
    ''' result, so callers never see an exception.
    ''' </summary>
    Public Function Authorize() As AuthorizeResult
        Try
            If Type <> AuthorizeMethods.LoginPassword Then Return New AuthorizeResult(AuthorizeStatuses.MethodNotAllowed)
            ' Trim makes a whitespace-only login count as blank, so it is rejected before any
            ' query runs.
            If Login.Trim.Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.InvalidLogin)
            ' Only the blank check uses the trimmed value; the later comparison uses Password
            ' exactly as given.
            If Password.Trim.Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.InvalidPassword)

            ' One command serves both lookups, and Using disposes it on every Return path.
            Using cmd As New SQLCommand
                'Je to zaměstnanec?
                cmd.CommandText = $"SELECT TOP 1 ID, ID_Kontakt, NPPassword FROM SYSTEM_Kontakty_Osoby with (nolock) WHERE NPLogin = {cmd.AddParameter("Login", SqlDbType.NVarChar, Login)} "
                ' A staff match returns from this branch without reaching the customer table, so a
                ' login present in both tables resolves as staff.
                If cmd.Read Then

                    Dim Pass As String = cmd.Reader("NPPassword", "")

                    ' An empty stored password gives PasswordNotSet rather than BadPassword.
                    If Pass.Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.PasswordNotSet)
                    ' String.Equals is an exact, case-sensitive comparison: a stored "Abc" does
                    ' not match "abc" or "Abc ".
                    If Not Pass.Equals(Password) Then Return New AuthorizeResult(AuthorizeStatuses.BadPassword)

                    Dim IDContact As Integer = cmd.Reader("ID_Kontakt", -1)
                    Dim IDPartnerHQ As Integer = Partner.Subsidiary.IDHeadquarters(IDContact)
                    Dim IDWarehouse As Integer = Customers.Customer.IDMainWarehouse(IDContact)
                    If IDWarehouse = -1 Then IDWarehouse = Company.Warehouse.IDHlavniSkladStrediska(IDWarehouse)

                    ' The archive check comes after the password check, so a wrong password
                    ' reports BadPassword even for an archived partner.
                    If Partner.IsArchived(IDPartnerHQ) Then Return New AuthorizeResult(AuthorizeStatuses.CustomerAccountDisabled)

                    ' The arguments map to IDPartner = headquarters, IDPartnerBranch = contact ID,
                    ' IDPartnerUser = person row ID. For example, person row 15 on contact 7 gives
                    ' (HQ of 7, 7, 15, warehouse). CInt has no default, so a null ID throws and
                    ' ends as InternalError.
                    Return New AuthorizeResult(AuthorizeStatuses.OK, IDPartnerHQ, IDContact, CInt(cmd.Reader("ID")), IDWarehouse)

                Else

                    'Je to zákazník?
                    cmd.CommandText = $"SELECT TOP 1 ID, EshopZak_Heslo FROM SYSTEM_Kontakty with (nolock) WHERE EshopZak_Login = {cmd.AddParameter("Login", SqlDbType.NVarChar, Login)} "
                    ' Reached only when no staff row matched the login.
                    If cmd.Read Then

                        If CStr(cmd.Reader("EshopZak_Heslo", "")).Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.PasswordNotSet)
                        If Not cmd.Reader("EshopZak_Heslo", "").Equals(Password) Then Return New AuthorizeResult(AuthorizeStatuses.BadPassword)

                        ' Here the contact row itself is the branch, so its ID feeds both the
                        ' headquarters and warehouse lookups.
                        Dim IDPartnerBranch As Integer = cmd.Reader("ID", -1)
                        Dim IDPartnerHQ As Integer = Partner.Subsidiary.IDHeadquarters(IDPartnerBranch)
                        Dim IDWarehouse As Integer = Customers.Customer.IDMainWarehouse(IDPartnerBranch)
                        If IDWarehouse = -1 Then IDWarehouse = Company.Warehouse.IDHlavniSkladStrediska(IDWarehouse)

                        If Partner.IsArchived(IDPartnerHQ) Then Return New AuthorizeResult(AuthorizeStatuses.CustomerAccountDisabled)

                        ' IDPartnerUser is -1 because a customer login has no person row. Contact
                        ' 7 gives (HQ of 7, 7, -1, warehouse).
                        Return New AuthorizeResult(AuthorizeStatuses.OK, IDPartnerHQ, IDPartnerBranch, -1, IDWarehouse)

                    Else
                        ' A login found in neither table gets the same status as a blank login.
                        Return New AuthorizeResult(AuthorizeStatuses.InvalidLogin)
                    End If

                End If
            End Using

        Catch ex As Exception
            Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Return New AuthorizeResult(AuthorizeStatuses.InternalError)
        End Try

    End Function
    ''' <summary>
    ''' Runs the same checks in the same order as Authorize. The body contains no Await, so it
    ''' completes on the calling thread and returns a finished task.
    ''' </summary>
    Public Async Function AuthorizeAsync() As Task(Of AuthorizeResult)
        Try
            If Type <> AuthorizeMethods.LoginPassword Then Return New AuthorizeResult(AuthorizeStatuses.MethodNotAllowed)
            If Login.Trim.Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.InvalidLogin)
            If Password.Trim.Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.InvalidPassword)

            Using cmd As New SQLCommand
                'Je to zaměstnanec?
                cmd.CommandText = $"SELECT TOP 1 ID, ID_Kontakt, NPPassword FROM SYSTEM_Kontakty_Osoby with (nolock) WHERE NPLogin = {cmd.AddParameter("Login", SqlDbType.NVarChar, Login)} "
                ' A staff match here likewise skips the customer lookup.
                If cmd.Read Then

                    Dim Pass As String = cmd.Reader("NPPassword", "")

                    If Pass.Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.PasswordNotSet)
                    If Not Pass.Equals(Password) Then Return New AuthorizeResult(AuthorizeStatuses.BadPassword)

                    Dim IDContact As Integer = cmd.Reader("ID_Kontakt", -1)
                    Dim IDPartnerHQ As Integer = Partner.Subsidiary.IDHeadquarters(IDContact)
                    Dim IDWarehouse As Integer = Customers.Customer.IDMainWarehouse(IDContact)
                    If IDWarehouse = -1 Then IDWarehouse = Company.Warehouse.IDHlavniSkladStrediska(IDWarehouse)

                    If Partner.IsArchived(IDPartnerHQ) Then Return New AuthorizeResult(AuthorizeStatuses.CustomerAccountDisabled)

                    Return New AuthorizeResult(AuthorizeStatuses.OK, IDPartnerHQ, IDContact, CInt(cmd.Reader("ID")), IDWarehouse)

                Else

                    'Je to zákazník?
                    cmd.CommandText = $"SELECT TOP 1 ID, EshopZak_Heslo FROM SYSTEM_Kontakty with (nolock) WHERE EshopZak_Login = {cmd.AddParameter("Login", SqlDbType.NVarChar, Login)} "
                    If cmd.Read Then

                        If CStr(cmd.Reader("EshopZak_Heslo", "")).Length = 0 Then Return New AuthorizeResult(AuthorizeStatuses.PasswordNotSet)
                        If Not cmd.Reader("EshopZak_Heslo", "").Equals(Password) Then Return New AuthorizeResult(AuthorizeStatuses.BadPassword)

                        Dim IDPartnerBranch As Integer = cmd.Reader("ID", -1)
                        Dim IDPartnerHQ As Integer = Partner.Subsidiary.IDHeadquarters(IDPartnerBranch)
                        Dim IDWarehouse As Integer = Customers.Customer.IDMainWarehouse(IDPartnerBranch)
                        If IDWarehouse = -1 Then IDWarehouse = Company.Warehouse.IDHlavniSkladStrediska(IDWarehouse)

                        If Partner.IsArchived(IDPartnerHQ) Then Return New AuthorizeResult(AuthorizeStatuses.CustomerAccountDisabled)

                        ' IDPartnerUser is -1 for customers, matching the synchronous version.
                        Return New AuthorizeResult(AuthorizeStatuses.OK, IDPartnerHQ, IDPartnerBranch, -1, IDWarehouse)

                    Else
                        Return New AuthorizeResult(AuthorizeStatuses.InvalidLogin)
                    End If

                End If
            End Using

        Catch ex As Exception
            ' The exception is logged and reported as InternalError, just as in Authorize.
            Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Return New AuthorizeResult(AuthorizeStatuses.InternalError)
        End Try

    End Function

End Class

End Namespace
