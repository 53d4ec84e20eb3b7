' Lists payment options together with the default payment type; each item is built either from a
' type and name or from an ID with price and visibility flags.
Namespace Entities
    <Serializable>
    Public Class PaymentMethods
        Public Property Items As New List(Of PaymentMethodItem)
        Public Property DefaultPayment As Payments.PaymentMethods
    End Class
    Public Class PaymentMethodItem
        Public Property ID As Integer
        Public Property Type As Payments.PaymentMethods
        Public Property Name As String
        Public Property Price As Double
        Public Property IsVisible As Boolean
        Public Property IsRemovable As Boolean
        ''' <summary>
        ''' Leaves ID and Price at 0 and both flags False.
        ''' </summary>
        Public Sub New(ByVal type As Payments.PaymentMethods, ByVal name As String)
            Me.Type = type
            Me.Name = name
        End Sub
        ''' <summary>
        ''' Does not set Type, which keeps its default value.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal price As Double, ByVal isVisible As Boolean, ByVal isRemovable As Boolean)
            Me.ID = id
            Me.Name = name
            Me.Price = price
            Me.IsVisible = isVisible
            Me.IsRemovable = isRemovable
        End Sub
    End Class
End Namespace
