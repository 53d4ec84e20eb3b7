Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC; it holds no data of its own.
    ''' </summary>
    Public Class EnhancedInfo_SPZ_HistoryList
    End Class
End Namespace
