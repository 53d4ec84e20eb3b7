Namespace Commissions
    ''' <summary>
    ''' Declares no members, so any class can implement it without adding code.
    ''' </summary>
    Public Interface IDocumentCommission
    End Interface
End Namespace
