' Passes FindAccount to the UI object supplied through UIBase(Of IAccounts), and throws when none
' has been injected.
Namespace Accounting

    Public Class Accounts
        Inherits UIBase(Of IAccounts)

        Public Shared Function List(FindAccount As Integer) As Integer
            If Not UI Is Nothing Then Return UI.List(FindAccount) Else Throw New Exception("UI not injected")
        End Function
    End Class
End Namespace
