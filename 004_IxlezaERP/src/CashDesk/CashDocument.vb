' Reads and sets print and send flags of a cash receipt in DOKLADY_PrijmoveDoklady and reads its
' number. Every member takes the receipt ID and runs its own query.
Imports Ixleza.ElvaLia.SQLClient

Namespace CashDesk
    Public Class CashDocument
        Public Shared Property TisknutoFM(ByVal ID As Integer) As Boolean
            Get
                Using SQL As New SQLCommand("SELECT PrintedOnFiskal FROM DOKLADY_PrijmoveDoklady WITH (NOLOCK) WHERE ID=" & ID)
                    ' Only a stored value of 1 counts as printed. Any other value reads as False.
                    Return (SQL.ScalarInt32 = 1)
                End Using
            End Get
            Set(ByVal value As Boolean)
                Using SQL As New SQLCommand("UPDATE DOKLADY_PrijmoveDoklady SET PrintedOnFiskal=" & If(value, 1, 0) & " WHERE ID=" & ID & "")
                    SQL.ExecuteNonQuery()
                End Using
            End Set
        End Property
        Public Shared ReadOnly Property TisknutoEET(ByVal ID As Integer) As Boolean
            Get
                Using SQL As New SQLCommand("SELECT SendSuccess FROM CS_EET_Trzby WITH (NOLOCK) WHERE TypDokladu=1 AND ID_Doklad=" & ID)
                    ' The EET record is looked up with TypDokladu = 1. The comparison ignores case
                    ' and surrounding spaces, so " True " also counts as sent.
                    Return (SQL.ScalarString.Trim.ToUpper = "TRUE")
                End Using
            End Get
        End Property
        Public Shared ReadOnly Property Number(ByVal ID As Integer) As String
            Get
                Using SQL As New SQLCommand("SELECT Cislo FROM DOKLADY_PrijmoveDoklady with (nolock) WHERE ID=" & ID)
                    Return SQL.ScalarString().Trim
                End Using
            End Get
        End Property
    End Class
End Namespace
