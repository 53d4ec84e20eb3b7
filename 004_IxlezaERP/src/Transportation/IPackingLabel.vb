' Contract for adding, opening and deleting packing labels by Integer ID, with information and
' exclamation message-box calls.
Namespace Transportation

    Public Interface IPackingLabel

        Function Add() As Integer

        Function Open(PackingLabelID As Integer) As Integer

        Function Delete(PackingLabelsIDs As List(Of Integer)) As List(Of Integer)

        Sub MsgBoxInformation(ByVal Text As String)

        Sub MsgBoxExclamation(ByVal text As String)

    End Interface

End Namespace
