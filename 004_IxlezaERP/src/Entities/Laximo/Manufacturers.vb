' Wraps a list of ManufacturerItem entries that starts out empty.
Namespace Entities.Laximo
Public Class Manufacturers
    Public Property Items As New List(Of ManufacturerItem)
End Class
End Namespace
