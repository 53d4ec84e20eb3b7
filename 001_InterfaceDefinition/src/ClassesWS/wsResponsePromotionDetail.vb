Namespace ClassesWS
    ''' <summary>
    ''' Public class with no members, declared in the ClassesWS namespace.
    ''' </summary>
    Public Class wsResponsePromotionDetail
    End Class
End Namespace
