Namespace RALMETECSetting
    ''' <summary>
    ''' Serializable class in RALMETECSetting with no members of its own.
    ''' </summary>
    <Serializable>
    Public Class DenniSleva
    End Class
End Namespace
