' Declares account-list and single-account contracts; IAccount overloads Add with and without an
' account number.
Namespace Accounting
    Public Interface IAccounts
        Function List(FindAccount As Integer) As Integer
    End Interface

    Public Interface IAccount
        Sub Add()
        Sub Open(ID As Integer)
        Sub Add(Account As Integer)
    End Interface
End Namespace
