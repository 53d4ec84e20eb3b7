Namespace Logistics
    ''' <summary>
    ''' Drive order values as they are written into SQL text.
    ''' </summary>
    Public Class SQLDriveOrder
        ''' <summary>
        ''' Status of a drive order, held in its GLOBAL_Confirmation row.
        ''' </summary>
        Public Enum Status
            PLANNED = NSCore.General.Confirmation.ConfirmationState.Ready
        End Enum
    End Class
End Namespace
