' Pairs a bonus line's ID with the Promotion that owns it; both are set once in the constructor
' and exposed only through read-only properties.
Imports Ixleza.ElvaLia.SQLClient

Namespace Marketing.Promotions
Public Class ItemBonus

    Private _ID As Integer
    Public ReadOnly Property ID As Integer
        Get
            Return _ID
        End Get
    End Property

    Private _Promotion As Promotion
    Public ReadOnly Property Promotion As Promotion
        Get
            Return _Promotion
        End Get
    End Property

    Public Sub New(ID As Integer, Promotion As Promotion)
        _ID = ID
        _Promotion = Promotion
    End Sub
End Class
End Namespace
