' Holds search whisper items plus a TotalItemsCount left at zero by the constructor.
Namespace Entities

  Public Class SearchWhispers

    Public Property Items As List(Of SearchWhisperItem)
    Public Property TotalItemsCount As Integer

    Public Sub New()
      Me.Items = New List(Of SearchWhisperItem)
    End Sub

  End Class

End Namespace
