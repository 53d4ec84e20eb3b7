Namespace Entities.Laximo
    ''' <summary>
    ''' Holds only the nested ViewModes enum, whose single value _NA is -1.
    ''' </summary>
    Public Class VehicleDetail
        Public Enum ViewModes
            _NA = -1
        End Enum
    End Class
End Namespace
