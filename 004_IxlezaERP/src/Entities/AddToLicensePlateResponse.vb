' Reports an attempt to add to a license plate, where IsValid is derived rather than stored and is
' true only when IsNumberValid and IsAdded are both true.
Namespace Entities

    <Serializable>
    Public Class AddToLicensePlateResponse

        Public ReadOnly Property IsValid As Boolean
            Get
                Return IsNumberValid AndAlso IsAdded
            End Get
        End Property

        Public Property ErrorText As String

        Public Property SuccessText As String

        Public Property IsNumberValid As Boolean

        Public Property IsAdded As Boolean

        ''' <summary>
        ''' IsNumberValid starts True so a failed check only has to clear it, while IsAdded stays
        ''' False until the caller sets it.
        ''' </summary>
        Public Sub New()
            Me.IsNumberValid = True
        End Sub
    End Class

End Namespace
