' Wraps an authorization status that is fixed at construction and exposed read-only.
Namespace Security
Public Class AuthorizeResult
    Private _Status As AuthorizeStatuses
    Public ReadOnly Property Status As AuthorizeStatuses
        Get
            Return _Status
        End Get
    End Property

    Sub New(Status As AuthorizeStatuses)
        _Status = Status
    End Sub

End Class
End Namespace
