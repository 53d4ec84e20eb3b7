Namespace General.Confirmation

    ''' <summary>
    ''' The table and the column of a record that holds the ID of its confirmation. Both are empty
    ''' until set.
    ''' </summary>
    Public Class TableColumnPair
        Public Property TableName As String = ""
        Public Property ColumnName As String = ""
    End Class

End Namespace
