Namespace General

    ''' <summary>
    ''' Outcome of a delete: whether the record was removed and, if not, why.
    ''' </summary>
    Public Class DeleteRecordResult

        Public ReadOnly Property Success As Boolean
        Public ReadOnly Property Message As String

        Public Sub New(Success As Boolean, Optional Message As String = "")
            Me.Success = Success
            Me.Message = Message
        End Sub

    End Class

End Namespace
