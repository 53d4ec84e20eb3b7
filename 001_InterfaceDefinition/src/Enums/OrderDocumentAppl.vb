Namespace Enums
    ''' <summary>
    ''' Enum with a single member, Invoice, which has the value 1.
    ''' </summary>
    Public Enum OrderDocumentAppl
        Invoice = 1
    End Enum
End Namespace
