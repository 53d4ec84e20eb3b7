' Describes one commission share: its source, the beneficiary type and ID, a percentage, whether
' it is guaranteed and which price it is based on.
Namespace Commissions
Public Class CommissionItem

    Public Property Source As CommissionSource = CommissionSource._na
    Public Property IDBeneficiaryType As BeneficiaryTypes = BeneficiaryTypes.InternalDirect
    Public Property IDBeneficiary As Integer = -1
    Public Property ValuePercent As Double = 0.0
    Public Property Description As String = ""
    Public Property Guaranteed As Boolean = False
    Public Property PriceSource As CommissionPriceSource = CommissionPriceSource.Discounted

    ''' <summary>
    ''' Sets six of the seven properties straight into their backing fields. Description keeps its
    ''' empty default, and no value, ValuePercent included, is checked.
    ''' </summary>
    Public Sub New(ByVal Source As CommissionSource, ByVal IDBeneficiaryType As BeneficiaryTypes, ByVal IDBeneficiary As Integer, ByVal ValuePercent As Double, ByVal Guaranteed As Boolean, ByVal PriceSource As CommissionPriceSource)
        Me._Source = Source
        Me._IDBeneficiaryType = IDBeneficiaryType
        Me._IDBeneficiary = IDBeneficiary
        Me._ValuePercent = ValuePercent
        Me._Guaranteed = Guaranteed
        Me._PriceSource = PriceSource
    End Sub

End Class
End Namespace
