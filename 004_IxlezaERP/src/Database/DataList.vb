Namespace Database
    ''' <summary>
    ''' A list of records read from the database.
    ''' </summary>
    Public Class DataList(Of T)
        Inherits List(Of T)
    End Class
End Namespace
