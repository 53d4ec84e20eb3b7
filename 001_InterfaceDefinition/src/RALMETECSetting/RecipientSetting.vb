Namespace RALMETECSetting
    ''' <summary>
    ''' Empty public class in RALMETECSetting; it holds no data of its own.
    ''' </summary>
    Public Class RecipientSetting
    End Class
End Namespace
