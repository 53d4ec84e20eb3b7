' Carries an identifier, a store name and a flag; both strings start as Nothing and the flag as
' False.
Namespace Entities.Seo
    <Serializable()> Public Class GoogleAnalytics
        Public Property ID As String
        Public Property ConversionStoreName As String
        Public Property EnhancedEcommerce As Boolean

        Public Sub New()

        End Sub
    End Class
End Namespace
