Namespace Entities
    ''' <summary>
    ''' Declares nothing inside its body, so instances carry no state whatsoever.
    ''' </summary>
    Public Class InvoiceSearchWhispers
    End Class
End Namespace
