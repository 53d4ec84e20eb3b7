Namespace Entities.Articles
    ''' <summary>
    ''' An empty class with no fields, properties or methods to hold data.
    ''' </summary>
    Public Class Vehicles
    End Class
End Namespace
