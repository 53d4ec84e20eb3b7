' Holds a list of code and brand-ID pairs; the list starts empty, so callers can add to it
' directly.
Namespace Entities.TecDoc
Public Class CodeBrandPairs

    Public Property Items As List(Of CodeBrandPairItem)

    Public Sub New()
        Items = New List(Of CodeBrandPairItem)
    End Sub

End Class

Public Class CodeBrandPairItem

    Public Property Code As String
    Public Property BrandID As Long


    Public Sub New(code As String, brandID As Long)
        Me.Code = code
        Me.BrandID = brandID
    End Sub

End Class
End Namespace
