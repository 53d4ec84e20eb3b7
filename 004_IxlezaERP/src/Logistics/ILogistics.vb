Namespace Logistics
    ''' <summary>
    ''' The logistics service that Logistics stands for; the class implements it. No member is
    ''' called on it yet.
    ''' </summary>
    Public Interface ILogistics
    End Interface
End Namespace
