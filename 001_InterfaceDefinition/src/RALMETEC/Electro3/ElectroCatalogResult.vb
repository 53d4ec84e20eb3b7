Namespace RALMETEC.Electro3
    ''' <summary>
    ''' Empty public class in RALMETEC.Electro3, declaring no fields or methods.
    ''' </summary>
    Public Class ElectroCatalogResult
    End Class
End Namespace
