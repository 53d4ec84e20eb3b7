Namespace Documents

    ''' <summary>
    ''' Common base of the ERP documents (orders, delivery notes, invoices, internal documents).
    ''' Their members are all shared and live in the derived classes.
    ''' </summary>
    Public MustInherit Class DocumentBase

    End Class

End Namespace
