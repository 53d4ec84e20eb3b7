Namespace Entities.Laximo
    ''' <summary>
    ''' Holds only the nested CrossSources enum, whose single value _NA is -1.
    ''' </summary>
    Public Class AftermarketParts
        Public Enum CrossSources
            _NA = -1
        End Enum
    End Class
End Namespace
