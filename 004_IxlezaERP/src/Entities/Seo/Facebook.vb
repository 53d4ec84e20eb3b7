' Holds a single identifier string, left Nothing until assigned.
Namespace Entities.Seo
    <Serializable()> Public Class Facebook
        Public Property ID As String

        Public Sub New()

        End Sub
    End Class
End Namespace
