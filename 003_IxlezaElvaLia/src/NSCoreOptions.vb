Namespace NSCoreOptions
    ''' <summary>
    ''' The part of the database a command works on; SQLCommand takes the value as its number of
    ''' attempts, so Configuration runs once.
    ''' </summary>
    Public Enum DatabaseScope
        Configuration = 1
    End Enum
End Namespace
