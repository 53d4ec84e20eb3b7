Namespace Entities.Laximo
    ''' <summary>
    ''' Declares no members, so it holds no data and does no work.
    ''' </summary>
    Public Class ManufacturerItem
    End Class
End Namespace
