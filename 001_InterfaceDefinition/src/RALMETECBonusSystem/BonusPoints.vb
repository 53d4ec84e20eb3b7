Namespace RALMETECBonusSystem
    ''' <summary>
    ''' Empty public class in RALMETECBonusSystem, with no members of its own.
    ''' </summary>
    Public Class BonusPoints
    End Class
End Namespace
