' Carries search responses made of rendered whisperer HTML, a total item count and flags telling
' which search modes are active. GetSmartSearchWhispersResponse adds a search-history flag.
' GetSmartSearchTargetResponse holds only the four mode flags, with no HTML or count.
' GetSearchWhispersResponse keeps only the HTML and the count.
Namespace Entities
<Serializable>
Public Class GetSmartSearchWhispersResponse

#Region "Properties"

    Public Property WhispererHTMLContent() As String
    Public Property TotalItemsCount() As Integer
    Public Property IsSearchByCodeActive() As Boolean
    Public Property IsSearchByTextActive() As Boolean
    Public Property IsSearchByVehicleActive() As Boolean
    Public Property IsSearchByVinActive() As Boolean
    Public Property IsSearchHistoryActive() As Boolean

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The Booleans are positional in the order code, text, vehicle, VIN, history; swapping two
    ''' still compiles, so call sites must match this order.
    ''' </summary>
    Public Sub New(ByVal whispererHTMLContent As String, ByVal totalItemsCount As Integer, isSearchByCodeActive As Boolean, ByVal isSearchByTextActive As Boolean, ByVal isSearchByVehicleActive As Boolean, ByVal isSearchByVinActive As Boolean, ByVal isSearchHistoryActive As Boolean)
        Me.WhispererHTMLContent = whispererHTMLContent
        Me.TotalItemsCount = totalItemsCount
        Me.IsSearchByCodeActive = isSearchByCodeActive
        Me.IsSearchByTextActive = isSearchByTextActive
        Me.IsSearchByVehicleActive = isSearchByVehicleActive
        Me.IsSearchByVinActive = isSearchByVinActive
        Me.IsSearchHistoryActive = isSearchHistoryActive
    End Sub

#End Region

End Class

''' <summary>
''' Unlike the other two types in this namespace block, it lacks the Serializable attribute.
''' </summary>
Public Class GetSmartSearchTargetResponse

#Region "Properties"

    Public Property IsSearchByCodeActive() As Boolean
    Public Property IsSearchByTextActive() As Boolean
    Public Property IsSearchByVehicleActive() As Boolean
    Public Property IsSearchByVinActive() As Boolean

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Takes the four flags in the order code, text, vehicle, VIN; there is no history flag here.
    ''' </summary>
    Public Sub New(ByVal isSearchByCodeActive As Boolean, ByVal isSearchByTextActive As Boolean, ByVal isSearchByVehicleActive As Boolean, ByVal isSearchByVinActive As Boolean)
        Me.IsSearchByCodeActive = isSearchByCodeActive
        Me.IsSearchByCodeActive = isSearchByCodeActive
        Me.IsSearchByTextActive = isSearchByTextActive
        Me.IsSearchByVehicleActive = isSearchByVehicleActive
        Me.IsSearchByVinActive = isSearchByVinActive
    End Sub

#End Region

End Class

<Serializable>
Public Class GetSearchWhispersResponse

#Region "Properties"

    Public Property WhispererHTMLContent() As String
    Public Property TotalItemsCount() As Integer

#End Region

#Region "Constructors"

    Public Sub New(ByVal whispererHTMLContent As String, ByVal totalItemsCount As Integer)
        Me.WhispererHTMLContent = whispererHTMLContent
        Me.TotalItemsCount = totalItemsCount
    End Sub

#End Region

End Class
End Namespace
