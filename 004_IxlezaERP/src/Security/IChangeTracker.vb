Namespace Security

    ''' <summary>
    ''' ShowLog needs both the record ID and its table in Type.
    ''' </summary>
    Public Interface IChangeTracker

        ''' <summary>
        ''' Zobrazení tabulky historie
        ''' </summary>
        ''' <param name="ID">ID</param>
        ''' <param name="Type">Typ</param>
        Sub ShowLog(ID As Integer, Type As Database.Tables)

    End Interface

End Namespace
