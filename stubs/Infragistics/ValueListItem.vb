' Stand-in for the Infragistics library (not the vendor's code): one entry of a combo editor, a
' value with the text that the list shows.
Namespace Infragistics.Win
    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String

        Public Sub New(ByVal dataValue As Object, ByVal displayText As String)
            Me.DataValue = dataValue
            Me.DisplayText = displayText
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class
End Namespace
