Namespace Ecommerce.XMLFeed
    ''' <summary>
    ''' One e-shop the feeds are exported for, stored as the attributes of an EshopConfiguration
    ''' element named after these properties.
    ''' </summary>
    Public Class EshopConfiguration
        Public Property ID As Integer = -1
        Public Property EshopURL As String = ""
        Public Property SecuredConnection As Boolean = False
        Public Property EshopVersion As Ecommerce.Version = Ecommerce.Version._NA
        Public Property WebBranch As Integer = -1
    End Class
End Namespace
