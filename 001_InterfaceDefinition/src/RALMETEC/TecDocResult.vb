Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC, with no fields or methods.
    ''' </summary>
    Public Class TecDocResult
    End Class
End Namespace
