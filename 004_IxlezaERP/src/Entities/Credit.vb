Namespace Entities
    ''' <summary>
    ''' Has no members, so creating one gives an object without any state.
    ''' </summary>
    Public Class Credit
    End Class
End Namespace
