Namespace RALMETECSetting
    ''' <summary>
    ''' Public class in RALMETECSetting that declares no members at all.
    ''' </summary>
    Public Class OrderSendConfigurate
    End Class
End Namespace
