' Shared read-only properties look up single values of one customer order by its ID: header fields
' from OBJEDNAVKY and summed item totals from OBJEDNAVKY_Polozky. Each getter appends the ID to a
' query, runs one scalar read through a disposable SQLCommand, and maps zero or unread results to
' fixed defaults. The properties share no state and can be called in any order.
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Config.Global
Imports Ixleza.ElvaLia.SQLClient

Namespace Documents.Orders.Customer

    Public Class Order
        Inherits OrderBase


        ''' <summary>
        ''' When the query throws, the error is logged and an empty string is returned.
        ''' </summary>
        Public Shared ReadOnly Property OdberatelNazev(ID As Integer) As String
            Get
                Using SQL As New SQLCommand
                    Try
                        SQL.CommandText = "SELECT Adresa_ODB_Nazev FROM OBJEDNAVKY with (nolock) WHERE ID= " & ID
                        Return SQL.ScalarString
                    Catch ex As Exception
                        Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod) : Return ""
                    End Try
                End Using
            End Get
        End Property


        ''' <summary>
        ''' No exception handling here, so a failing query reaches the caller.
        ''' </summary>
        Public Shared ReadOnly Property Kurz(ID As Integer) As Double
            Get
                Using SQL As New SQLCommand
                    SQL.CommandText = "SELECT Kurz FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID
                    Kurz = SQL.ScalarDouble()
                    ' A stored rate of 0 becomes 1.0, so callers can multiply or divide by the
                    ' result without getting zero or a division by zero.
                    If Kurz = 0.0 Then Kurz = 1.0
                End Using
            End Get
        End Property

        Public Shared ReadOnly Property IDSklad(ID As Integer) As Integer
            Get
                Using SQL As New SQLCommand
                    Try
                        SQL.CommandText = "SELECT ID_Sklad FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID
                        ' The -1 passed in, a stored 0 and a caught exception all end as -1, so
                        ' callers test for one value only.
                        IDSklad = SQL.ScalarInt32(-1)
                        If IDSklad = 0 Then IDSklad = -1
                    Catch ex As Exception
                        Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod) : IDSklad = -1
                    End Try
                End Using
            End Get
        End Property

        Public Shared ReadOnly Property OrderExpeditionStart(ID As Integer) As Customer.OrderExpeditionStart
            Get
                Using SQL As New SQLCommand
                    SQL.CommandText = "SELECT Odeslani FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID
                    Dim od As Integer = SQL.ScalarInt32(-1)
                    ' A -1 from the read means nothing was read. In that case the
                    ' NewOrderSetEntireOnly setting chooses between EntireOnly and Immediately.
                    If od = -1 Then Return If(Configuration(Of Config.Global.Documents.Output).O().NewOrderSetEntireOnly, Customer.OrderExpeditionStart.EntireOnly, Customer.OrderExpeditionStart.Immediately)
                    If od = Customer.OrderExpeditionStart.EntireOnly Then Return Customer.OrderExpeditionStart.EntireOnly
                    ' Any stored value other than EntireOnly is treated as Immediately.
                    Return Customer.OrderExpeditionStart.Immediately
                End Using
            End Get
        End Property

        Public Shared ReadOnly Property TotalAmount(ID As Integer) As Double
            Get
                ' IDs below 1 return 0 without querying the database.
                If ID < 1 Then Return 0
                Using SQL As New SQLCommand
                    ' Adds Cena_Celkem_PoSleve over all item rows belonging to this order.
                    SQL.CommandText = "SELECT Sum(Cena_Celkem_PoSleve) as Castka FROM OBJEDNAVKY_Polozky WITH (nolock) WHERE ID_Objednavka=" & ID
                    Return SQL.ScalarDouble()
                End Using
            End Get
        End Property

        Public Shared ReadOnly Property TotalAmountForeign(ID As Integer) As Double
            Get
                If ID < 1 Then Return 0
                Using SQL As New SQLCommand
                    ' Same sum as TotalAmount, taken over the Cena_Celkem_PoSleve_Cizi column.
                    SQL.CommandText = "SELECT Sum(Cena_Celkem_PoSleve_Cizi) as Castka FROM OBJEDNAVKY_Polozky WITH (nolock) WHERE ID_Objednavka=" & ID
                    Return SQL.ScalarDouble()
                End Using
            End Get
        End Property

    End Class
End Namespace
