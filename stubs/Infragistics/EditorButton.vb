' Stand-in for the Infragistics library (not the vendor's code): a button at the right edge of a
' text editor; its Key tells the EditorButtonClick handler which one was pressed.
Namespace Infragistics.Win.UltraWinEditors
    Public Class EditorButton
        Public Property Key As String
        Public Property Text As String
        Public Property ButtonStyle As UIElementButtonStyle

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class EditorButtonEventArgs
        Inherits EventArgs

        Public ReadOnly Property Button As EditorButton

        Public Sub New(ByVal button As EditorButton)
            Me.Button = button
        End Sub
    End Class

    Public Delegate Sub EditorButtonEventHandler(ByVal sender As Object, ByVal e As EditorButtonEventArgs)
End Namespace
