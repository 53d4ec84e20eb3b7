Namespace Culture
''' <summary>
''' Attribute that names the SQL Server collation of a language.
''' </summary>
Public Class SQLCollation : Inherits Attribute
    Public ReadOnly Property Collation As SQLClient.Collations = SQLClient.Collations._notset
    Public Sub New(Collation As SQLClient.Collations)
        Me._Collation = Collation
    End Sub
End Class
End Namespace
