Imports System.ComponentModel

Namespace Security

    '' Metoda, která říká jakým způsobem se přihlašuje.
    Public Enum AuthorizeMethods
        ''' <summary>
        ''' No member is 0, so the default names no method.
        ''' </summary>
        UserPassword = 1
        KeyCard = 2

        ''' <summary>
        ''' Other names of the same methods; None (0) is a credential with no method.
        ''' </summary>
        None = 0
        Password = UserPassword
        LoginPassword = UserPassword
        User = UserPassword
        CardOnly = KeyCard
    End Enum

    '' Status, který říká, jak se přihlašování povedlo.
    Public Enum AuthorizeStatuses
        ''' <summary>
        ''' Only Success is 1 and 0 is unnamed, so an unset status is neither success nor failure.
        ''' Failures are grouped: 2 to 10 login failures, 99 user cancel, 100 and 101 missing input,
        ''' 1000 unsupported type.
        ''' </summary>
        <Description("Přihlášení úspěšné")> Success = 1
        <Description("Neplatné přihlašovací údaje")> InvalidCredentials = 2
        <Description("Chybné heslo")> InvalidPassword = 3
        <Description("Účet je blokován")> AccountBlocked = 5
        <Description("Chyba přihlášení")> LoginError = 10
        <Description("Uživatel zrušil přihlašování")> CanceledByUser = 99
        <Description("Není zadáno uživatelské jméno")> LoginNotSpecified = 100
        <Description("Není zadáno heslo")> PasswordNotSpecified = 101

        <Description("Zvolený typ přihlášení není podporován")> CredentialTypeNotSupported = 1000

        ''' <summary>
        ''' Other names of the statuses above, as the credential classes use them.
        ''' </summary>
        OK = Success
        BadLogin = InvalidCredentials
        InvalidLogin = InvalidCredentials
        BadPassword = InvalidPassword
        Invalid = AccountBlocked
        CustomerAccountDisabled = AccountBlocked
        SystemError = LoginError
        InternalError = LoginError
        NoLogin = LoginNotSpecified
        NoPassword = PasswordNotSpecified
        PasswordNotSet = PasswordNotSpecified
        Failed = CredentialTypeNotSupported
        MethodNotAllowed = CredentialTypeNotSupported
    End Enum

End Namespace
