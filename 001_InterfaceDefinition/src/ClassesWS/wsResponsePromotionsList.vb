Namespace ClassesWS
    ''' <summary>
    ''' Empty public class in ClassesWS; it holds no data of its own.
    ''' </summary>
    Public Class wsResponsePromotionsList
    End Class
End Namespace
