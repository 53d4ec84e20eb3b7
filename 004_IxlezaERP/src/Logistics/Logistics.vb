Namespace Logistics
    ''' <summary>
    ''' GetNew builds a new instance on every read. Nothing is cached.
    ''' </summary>
    Public Class Logistics
        Implements ILogistics

        Private Shared InterfaceClass As Object = Nothing
        Public Shared ReadOnly Property GetNew As Logistics
            Get
                Return New Logistics
            End Get
        End Property
        ''' <summary>
        ''' InterfaceClass is Shared, so this replaces the value for every caller in the process.
        ''' </summary>
        Public Shared Sub SetNew(InterfaceClass As Object)
            Logistics.InterfaceClass = InterfaceClass
        End Sub

        ''' <summary>
        ''' State of a drive order as held in the Status of its GLOBAL_Confirmation row.
        ''' </summary>
        Public Enum DriveState
            Unloaded = NSCore.General.Confirmation.ConfirmationState.Finished
        End Enum

    End Class
End Namespace
