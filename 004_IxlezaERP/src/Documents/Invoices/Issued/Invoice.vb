' Adds accessors used for issued invoices on top of the shared invoice members: the number from
' DOKLADY_PrijmoveDoklady, the exchange rate, the foreign currency, the fiscal-printer flag and
' the EET send result. Each accessor runs its own query keyed by the document ID.
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Documents.Invoices.Issued
Public Class Invoice
    Inherits Invoices.Invoice

    Public Shared ReadOnly Property Cislo(ID As Integer) As String
        Get
            Dim returnValue As String
            Using CmdSQL As New SQLCommand("SELECT Cislo FROM DOKLADY_PrijmoveDoklady with (nolock) WHERE ID=" & ID)
                returnValue = CmdSQL.ScalarString.Trim
            End Using

            Return returnValue
        End Get
    End Property


    ''' <summary>
    ''' A stored rate of zero is reported as 1.00, so callers can multiply by it without zeroing the
    ''' amount. This getter does not fall back to the Kurz column.
    ''' </summary>
    Public Shared Property Kurz(ID As Integer) As Double
        Get
            Dim kurzDoklad = Database.Values.DBValue_Double(ID, Database.TablesForValues.DOKLADY, "Kurz2", 1.00)

            If kurzDoklad <> 0.0 Then
                Return kurzDoklad
            Else
                Return 1.00
            End If
        End Get
        Set(value As Double)
            Database.Values.DBValue_Double(ID, Database.TablesForValues.DOKLADY, "Kurz2", 1.00) = value
        End Set
    End Property

    Public Shared Property IDMenaCizi(ID As Integer) As Integer
        Get
            ' The getter passes a CASE expression in place of a column name, so if ID_Mena_Cizi is
            ' not positive it returns ID_Mena (for example, 0 and 5 give 5). The setter always
            ' writes ID_Mena_Cizi directly.
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY, "CASE WHEN ID_Mena_Cizi > 0 THEN ID_Mena_Cizi ELSE ID_Mena END", -1, False)
        End Get
        Set(value As Integer)
            Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY, "ID_Mena_Cizi", 0, False) = value
        End Set
    End Property

    Public Shared Property TisknutoFM(ID As Integer) As Boolean
        Get
            Dim tisknuto As Boolean
            Using CmdSQL As New SQLCommand("SELECT PrintedOnFiskal FROM DOKLADY WITH (NOLOCK) WHERE ID=" & ID)
                ' Only a stored value of exactly 1 counts as printed.
                tisknuto = CmdSQL.ScalarInt32 = 1
            End Using

            Return tisknuto
        End Get
        Set(value As Boolean)
            Using CmdSQL As New SQLCommand("UPDATE DOKLADY SET PrintedOnFiskal=" & If(value = True, 1, 0) & " WHERE ID=" & ID & "")
                CmdSQL.ExecuteNonQuery()
            End Using
        End Set
    End Property

    Public Shared ReadOnly Property TisknutoEET(ID As Integer) As Boolean
        Get
            Dim tisknuto As Boolean
            Using CmdSQL As New SQLCommand("SELECT SendSuccess FROM CS_EET_Trzby WITH (NOLOCK) WHERE TypDokladu=0 AND ID_Doklad=" & ID)
                ' Looks at the EET row with TypDokladu = 0 for this document. The flag is true
                ' only if the text, trimmed and upper-cased, equals "TRUE".
                tisknuto = If(CmdSQL.ScalarString.Trim.ToUpper = "TRUE", 1, 0) = 1
            End Using

            Return tisknuto
        End Get
    End Property
End Class
End Namespace
