Namespace Core.Settings
''' <summary>
''' The connection profiles, keyed by their upper-case GUID.
''' </summary>
Public Class IxlezaConnections
    Inherits List(Of IxlezaConnection)

    ''' <summary>
    ''' Nothing when no profile has this key.
    ''' </summary>
    Public Function IxlezaConnectionByKey(ByVal GUID As String) As IxlezaConnection
        Return Me.FirstOrDefault(Function(c) c.GUID = GUID)
    End Function

    Public Overloads Sub Remove(ByVal GUID As String)
        Me.RemoveAll(Function(c) c.GUID = GUID)
    End Sub
End Class
End Namespace
