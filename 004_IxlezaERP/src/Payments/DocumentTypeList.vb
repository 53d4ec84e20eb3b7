Namespace Payments

    ''' <summary>
    ''' Kind of document an EET sales record (CS_EET_Trzby.TypDokladu) belongs to. Uhrada is a cash
    ''' document in DOKLADY_PrijmoveDoklady, which CashDesk.CashDocument.TisknutoEET reads as 1.
    ''' </summary>
    Public Enum DocumentTypeList As Integer
        Uhrada = 1
    End Enum

End Namespace
