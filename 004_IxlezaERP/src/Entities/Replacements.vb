' Holds replacement items in a list created empty.
Namespace Entities

  Public Class Replacements

    Public Property Items As List(Of ReplacementItem)

    Public Sub New()

      Me.Items = New List(Of ReplacementItem)

    End Sub

  End Class

End Namespace
