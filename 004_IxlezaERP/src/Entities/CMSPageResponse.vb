' Carries pairs of HTML fragments in three response types: basket items with their controls, and
' two node responses that each pair an item list with a big-item variant. Each type has only a
' two-argument constructor, so both fragments are set together at creation.
Namespace Entities
<Serializable>
Public Class GetBasketResponse

#Region "Properties"

    Public Property ItemsHTMLContent() As String
    Public Property ControlsHTMLContent() As String

#End Region

#Region "Constructors"

    Public Sub New(ByVal itemsHTMLContent As String, ByVal controlsHTMLContent As String)
        Me.ItemsHTMLContent = itemsHTMLContent
        Me.ControlsHTMLContent = controlsHTMLContent
    End Sub

#End Region

End Class

<Serializable>
Public Class GetUniversalPartsCategoryNodeResponse

#Region "Properties"

    Public Property ItemsHTMLContent() As String
    Public Property BigItemsHTMLContent() As String

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Same shape as GetTecDocConstructionGroupNode below; the two types differ only by name.
    ''' </summary>
    Public Sub New(ByVal itemsHTMLContent As String, ByVal bigItemsHTMLContent As String)
        Me.ItemsHTMLContent = itemsHTMLContent
        Me.BigItemsHTMLContent = bigItemsHTMLContent
    End Sub

#End Region

End Class

<Serializable>
Public Class GetTecDocConstructionGroupNode

#Region "Properties"

    Public Property ItemsHTMLContent() As String
    Public Property BigItemsHTMLContent() As String

#End Region

#Region "Constructors"

    Public Sub New(ByVal itemsHTMLContent As String, ByVal bigItemsHTMLContent As String)
        Me.ItemsHTMLContent = itemsHTMLContent
        Me.BigItemsHTMLContent = bigItemsHTMLContent
    End Sub

#End Region

End Class
End Namespace
