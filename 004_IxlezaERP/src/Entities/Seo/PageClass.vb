' Gathers per-page settings objects under one serializable root. Unlike the sibling classes that
' use As New initializers, it declares plain properties and creates them in the constructor. All
' fourteen properties are therefore non-Nothing after New.
Namespace Entities.Seo
    <Serializable()> Public Class PageClass
        Public Property ProductDetail() As ProductDetail
        Public Property ProductDetailInformations() As ProductDetailInformations
        Public Property Registration() As Registration
        Public Property Login() As Login
        Public Property Contact() As Contact
        Public Property Basket() As Basket
        Public Property Home() As Home
        Public Property ErrorPage() As ErrorPage
        Public Property Order() As Order
        Public Property Dashboard() As Dashboard
        Public Property OrderRecapitulation() As OrderRecapitulation
        Public Property OrderSend() As OrderSend
        Public Property Information() As InformationPage
        Public Property Article() As ArticlePage

        ''' <summary>
        ''' Each property is created here rather than at its declaration, so a newly added property
        ''' stays Nothing unless a matching line is added to this constructor.
        ''' </summary>
        Public Sub New()
            Me.ProductDetail = New ProductDetail
            Me.Registration = New Registration
            Me.Login = New Login
            Me.Contact = New Contact
            Me.Basket = New Basket
            Me.Order = New Order
            Me.OrderRecapitulation = New OrderRecapitulation
            Me.OrderSend = New OrderSend
            Me.Home = New Home
            Me.ErrorPage = New ErrorPage
            Me.Dashboard = New Dashboard
            ' Written without the Me. qualifier, but it still assigns the Information property.
            Information = New InformationPage()
            Me.Article = New ArticlePage
            Me.ProductDetailInformations = New ProductDetailInformations
        End Sub

    End Class
End Namespace
