' Holds the four text parts of a query: preselection, declarations, selection and ordering. Each
' part defaults to an empty string.
Namespace Database
Public Class SQLQuery
    ''' <summary>
    ''' Leaves every part at its empty default, to be filled through the properties.
    ''' </summary>
    Sub New()

    End Sub

    Public Sub New(preselectionPart As String, declarePart As String, selectionPart As String, orderByPart As String)
        Me.PreselectionPart = preselectionPart
        Me.DeclarePart = declarePart
        Me.SelectionPart = selectionPart
        Me.OrderByPart = orderByPart
    End Sub

    Public Property PreselectionPart As String = ""
    Public Property DeclarePart As String = ""
    Public Property SelectionPart As String = ""
    Public Property OrderByPart As String = ""

End Class
End Namespace
