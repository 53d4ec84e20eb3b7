Namespace Entities
    ''' <summary>
    ''' Holds only the nested Permissions enum, whose single value _NA is -1.
    ''' </summary>
    Public Class ProductReturns
        Public Enum Permissions
            _NA = -1
        End Enum
    End Class
End Namespace
