Namespace Entities.Laximo
    ''' <summary>
    ''' An empty class with no fields, properties or methods declared inside.
    ''' </summary>
    Public Class VehicleItem
    End Class
End Namespace
