' Holds the marker constants of one order line; it loads nothing by ID and has no construct
' elements, so its values are pushed in from outside, as SubjectOrder.FillOrderItems does.
Imports Ixleza.ERP.Errors

Namespace Notifier.Designer

Public Class SubjectOrderItem
  Inherits SubjectBase

  Public Sub New()
    MyBase.New(SubjectTypes.OrderItem, GetType(MarkerIDsForOrderItem))
  End Sub

  Public Overrides Sub LoadConstructElements()
  End Sub

  Public Overrides Sub FillConstantsBySubjectIDs(SubjectID As Integer, SubSubjectID As Integer)
  End Sub

  Public Overrides Function CompleteTextConstructElements(Text As String) As String
    Return Text
  End Function

End Class

End Namespace
