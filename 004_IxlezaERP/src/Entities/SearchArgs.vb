' Event arguments carrying a search type, a sub-type and the search text. The two type values are
' plain integers with no range checks here.
Namespace Entities
    Public Class SearchArgs
        Inherits System.EventArgs

#Region "Properties"
        Public Property SearchType As Integer
        Public Property SubSearchType As Integer
        Public Property Text As String

#End Region

        Public Sub New(searchType As Integer, subSearchType As Integer, text As String)
            Me.SearchType = searchType
            Me.SubSearchType = subSearchType
            Me.Text = text
        End Sub
    End Class
End Namespace
