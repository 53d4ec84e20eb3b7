Namespace Marketing.CenoveAkce
    ''' <summary>
    ''' Empty public class in Marketing.CenoveAkce, with no members of its own.
    ''' </summary>
    Public Class Action
    End Class
End Namespace
