' Event arguments with the same search type, sub-type and text shape as SearchArgs, plus a nested
' Targets enum. The class itself never reads or stores a Targets value.
Namespace Entities

    Public Class SmartSearchArgs

        Inherits EventArgs

#Region "Properties"

        Public Property SearchType As Integer

        Public Property SubSearchType As Integer

        Public Property Text As String

#End Region

#Region "Constructor"

        Public Sub New(searchType As Integer, subSearchType As Integer, text As String)

            Me.SearchType = searchType
            Me.SubSearchType = subSearchType
            Me.Text = text

        End Sub

#End Region

#Region "Types"

        ''' <summary>
        ''' Starts at 1, so a default Targets value of 0 matches no named member.
        ''' </summary>
        Public Enum Targets

            Search = 1

            ConstructionGroup = 2

        End Enum

#End Region

    End Class

End Namespace
