Namespace Documents.DeliveryNotes

''' <summary>
''' Shared accessors for a row of DOKLADY_Prijemky identified by its ID. Reads go through
''' Database.Values, except the currency, which queries the table directly.
''' </summary>
Public Class DeliveryNoteBase

    Inherits DocumentBase
#Region "Simple Properties"
    Public Shared ReadOnly Property DocumentText(ByVal ID As Integer) As String
        Get
            ' Builds "Číslo: <number>" and appends, after a space, the partner name found through
            ' the same ID.
            Dim text As String = $"Číslo: {Cislo(ID)}"
            Dim dodavatel As String = Partners.Partner.Name(Received.ReceiptOfGoods.IDDodavatel(ID))
            Return $"{text} {dodavatel}"
        End Get
    End Property

    Public Shared ReadOnly Property Cislo(ByVal ID As Integer) As String
        Get
            Return Database.Values.DBValue_String(ID, Database.TablesForValues.DOKLADY_Prijemky, "Cislo")
        End Get
    End Property


#End Region

#Region "Standard Stuff Sklad"
    Public Shared ReadOnly Property IDSklad(ByVal ID As Integer) As Integer
        Get
            ' With the replace flag, both NULL and 0 in ID_Sklad read as -1, as does any read
            ' failure.
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Sklad", -1, True)
        End Get
    End Property

    Public Shared ReadOnly Property IDStredisko(ByVal ID As Integer) As Integer
        Get
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Stredisko", -1, True)
        End Get
    End Property
#End Region

#Region "Stuff For International Documents"
    Public Shared Property IDMenaCizi(ByVal ID As Integer) As Integer
        Get
            Using oSQL As New NSCore.SQLClient.SQLCommand("SELECT ID_Mena_Cizi FROM DOKLADY_Prijemky with (nolock) WHERE ID=" & ID)
                ' ScalarInt32 falls back to -1, and any result not above 0, including that
                ' fallback, is replaced by the ID of the current culture's currency.
                Dim res As Integer = oSQL.ScalarInt32(-1)
                If res > 0 Then
                    Return res
                Else
                    Return CInt(Culture.Currency.Info.ID)
                End If
            End Using
        End Get
        Set(ByVal value As Integer)
            Using oSQL As New NSCore.SQLClient.SQLCommand
                ' The new value is sent as an Int parameter while ID is concatenated; there is no
                ' Catch, so failures reach the caller.
                oSQL.CommandText = "UPDATE DOKLADY_Prijemky SET ID_Mena_Cizi = " & oSQL.AddParameter("@ID_Mena_Cizi", SqlDbType.Int, value) & " WHERE ID=" & ID
                oSQL.ExecuteNonQuery()
            End Using
        End Set
    End Property
#End Region

End Class

End Namespace
