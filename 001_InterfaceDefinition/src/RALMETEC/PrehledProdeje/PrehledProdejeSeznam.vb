Namespace RALMETEC.PrehledProdeje
    ''' <summary>
    ''' Empty public class in RALMETEC.PrehledProdeje, with no members declared.
    ''' </summary>
    Public Class PrehledProdejeSeznam
    End Class
End Namespace
