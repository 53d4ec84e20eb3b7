Namespace Documents.Reclamations
    ''' <summary>
    ''' Type of reclamation
    ''' </summary>
    Public Enum IDType
        ''' <summary>
        ''' _Unknown is -1, so the members after it take 0, 1 and 2 in order.
        ''' </summary>
        _Unknown = -1
        Ours
        Customer
        Supplier
    End Enum
End Namespace
