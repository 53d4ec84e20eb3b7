' Describes one node of a product classification tree, tagged with its Types level, with Count
' deciding whether the node reports children.
Namespace Entities
Public Class ProductGroupItem

    Public Property ID As Integer
    Public Property Type As Types
    Public Property Name As String
    Public Property Count As Integer
    ''' <summary>
    ''' HasChildren is worked out on each read, so changing Count later changes it too; Count 3
    ''' gives True, while 0 or any negative value gives False.
    ''' </summary>
    Public ReadOnly Property HasChildren As Boolean
        Get
            If Count > 0 Then Return True Else Return False
        End Get
    End Property

    Public Sub New(ByVal id As Integer, ByVal type As Types, ByVal name As String, ByVal count As Integer)

        Me.ID = id
        Me.Type = type
        Me.Name = name
        Me.Count = count
    End Sub
    ''' <summary>
    ''' Each member has an explicit integer value, with _NA at -1, so no member has the value 0.
    ''' </summary>
    Public Enum Types As Integer

        _NA = -1                ' Nedefinováno nebo nevybráno
        ProductGroup = 1        ' Výrobková skupina
        ProductSubgroup = 2     ' Podskupina výrobků
        Assortment = 3          ' Sortiment
        Name = 4                ' Název
        Manufacturer = 5        ' Výrobce zboží
    End Enum
End Class
End Namespace
