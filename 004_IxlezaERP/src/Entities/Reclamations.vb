Namespace Entities
    ''' <summary>
    ''' Holds just a Permissions enum with one value, _NA, equal to -1.
    ''' </summary>
    Public Class Reclamations
        Public Enum Permissions
            _NA = -1
        End Enum
    End Class
End Namespace
