Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC, declaring no fields or methods.
    ''' </summary>
    Public Class BonusContract
    End Class
End Namespace
