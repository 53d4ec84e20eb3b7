' Banking account type that adds nothing to its NSCore base class; the constructor passes ID and
' Valid straight through.
Imports System.Data.SqlClient
Imports Ixleza.NSCloud
Imports Ixleza.NSCloud.API
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.DBAccess
Imports Ixleza.ERP.SQLClient
Imports Ixleza.ERP.Files
Namespace Banking

Public Class BankAccount
    Inherits NSCore.Banking.BankAccount

    Public Sub New(ByVal ID As Integer, ByVal Valid As Boolean)
        MyBase.New(ID, Valid)
    End Sub

End Class
End Namespace
