' Defines the data-source and collation choices; Default is another name for Primary 0, Secondary
' is 1 and DMSRepository is 9.
Namespace SQLClient
    Public Enum DataSourceType
        Primary = 0
        Secondary
        DMSRepository = 9
        [Default] = Primary
    End Enum

    Public Enum Collations
        _notset = -1
        Czech_CI_AS
        Polish_CI_AS
    End Enum

End Namespace
