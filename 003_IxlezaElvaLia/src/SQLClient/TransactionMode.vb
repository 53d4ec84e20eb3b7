Namespace SQLClient
    ''' <summary>
    ''' How SQLCommand.ExecuteNonQuery treats transactions: NoTransaction begins none, for a text
    ''' that carries its own BEGIN TRANSACTION and COMMIT.
    ''' </summary>
    Public Enum TransactionMode
        NoTransaction = 1
    End Enum
End Namespace
