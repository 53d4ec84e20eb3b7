' Holds transport options and finds the default one by ID, giving Nothing when no item matches
' DefaultTransportID.
Namespace Entities
    Public Class TransportMethods
        Public Property Items As New List(Of TransportMethodItem)
        Public Property DefaultTransportID As Integer
        Public ReadOnly Property DefaultTransport As TransportMethodItem
            Get
                Return Items.Find(Function(x) x.ID = DefaultTransportID)
            End Get
        End Property
    End Class
End Namespace
