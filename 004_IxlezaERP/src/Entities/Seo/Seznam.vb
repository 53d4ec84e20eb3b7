' Stores two identifier strings, both Nothing until assigned.
Namespace Entities.Seo
    <Serializable()> Public Class Seznam
        Public Property RetargetingID As String
        Public Property ConversionID As String

        Public Sub New()

        End Sub
    End Class
End Namespace
