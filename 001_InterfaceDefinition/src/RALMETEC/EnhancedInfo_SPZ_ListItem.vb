Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC, declaring no fields or methods.
    ''' </summary>
    Public Class EnhancedInfo_SPZ_ListItem
    End Class
End Namespace
