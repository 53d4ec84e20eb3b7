Namespace Payments
''' <summary>
''' Platba
''' </summary>
Public Interface IPayment
    ''' <summary>
    ''' Open receives only the document ID. Which kind of document it is stays up to the
    ''' implementation.
    ''' </summary>
    Sub Open(ByVal IDDocument As Integer)
End Interface
End Namespace
