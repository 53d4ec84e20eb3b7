' Holds a list of OENumberItem entries, each pairing a manufacturer name with a number string; the
' list starts empty.
Namespace Entities.TecDoc
<Serializable()> Public Class OENumbers
    Public Property Items As New List(Of OENumberItem)
End Class

<Serializable()> Public Class OENumberItem
    Public Property ManufacturerName As String
    Public Property Number As String

    ''' <summary>
    ''' The brandName argument is stored in ManufacturerName.
    ''' </summary>
    Public Sub New(brandName As String, number As String)
        Me.ManufacturerName = brandName
        Me.Number = number
    End Sub
End Class
End Namespace
