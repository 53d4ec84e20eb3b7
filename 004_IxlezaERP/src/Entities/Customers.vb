' Holds customer items in a list created empty, plus a two-value ViewModes enum.
Namespace Entities

  Public Class Customers

    Public Enum ViewModes

      Informations
      Discounts

    End Enum

    Public Property Items As List(Of CustomerItem)

    Public Sub New()

      Me.Items = New List(Of CustomerItem)

    End Sub

  End Class

End Namespace
