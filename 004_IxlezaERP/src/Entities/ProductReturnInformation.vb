' Attaches a text string to a product ID, and both are set through the constructor.
Namespace Entities
<Serializable>
Public Class ProductReturnInformation
    Public Property ProductID As Integer
    Public Property Text As String

    Sub New(productID As Integer, text As String)
        Me.ProductID = productID
        Me.Text = text
    End Sub
End Class
End Namespace
