' Holds aftermarket part data for one OE number: a list of AftermarketPartItem rows plus OE-group
' and part-group containers, and each item carries its own OE and OEGroup text.
Namespace Entities.Levam
    Public Class AftermarketParts
        Public Property OE As String
        Public Property Manufacturer As String
        Public Property Items As New List(Of AftermarketPartItem)
        Public Property OEGroups As OEGroups
        Public Property PartGroups As PartGroups

        ''' <summary>
        ''' The parameterless constructor creates OEGroups but leaves PartGroups as Nothing, so code
        ''' using this overload must check PartGroups or assign it before use.
        ''' </summary>
        Public Sub New()
            Me.OEGroups = New OEGroups
        End Sub

        Public Sub New(oe As String, manufacturer As String)
            Me.OE = oe
            Me.Manufacturer = manufacturer
            Me.OEGroups = New OEGroups
            Me.PartGroups = New PartGroups
        End Sub
    End Class

    Public Class AftermarketPartItem
        Public Property Code As String
        Public Property Manufacturer As String
        Public Property ManufacturerID As Long
        Public Property Name As String
        Public Property OE As String
        Public Property OEGroup As String
        ''' <summary>
        ''' Quality is a Double and is stored without any range check.
        ''' </summary>
        Public Property Quality As Double
        Public Sub New(code As String, manufacturer As String, manufacturerID As Long, name As String, oe As String, oeGroup As String, quality As Double)
            Me.Code = code
            Me.Manufacturer = manufacturer
            Me.ManufacturerID = manufacturerID
            Me.Name = name
            Me.OE = oe
            Me.OEGroup = oeGroup
            Me.Quality = quality
        End Sub
    End Class
End Namespace
