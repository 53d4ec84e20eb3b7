' Groups the enums that classify searches: which number kind a number search matches, which search
' mode is used and which VIN source is queried. Values start at 1, so the default 0 matches no
' named member.
Namespace Entities
Public Class Search
    Public Enum SearchByNumberTypes As Integer
        ''' <summary>
        ''' _NA holds -1, outside the positive range of the other members.
        ''' </summary>
        _NA = -1
        Any = 1
        TecDoc = 2
        OE = 3
        Commercial = 4
        System = 5
        ACIByBatch = 6
        ACI = 7
        EAN = 8
        AnyWithDorvonia = 9
    End Enum


    Public Enum SearchTypes As Integer
        _NA = -1
        Number = 1
        VIN = 2
        KBA = 3
        Vehicle = 4
        Fulltext = 5
        ActionID = 6
        GroupID = 7
        UniversalPartsCategoryID = 8
        Sale = 9
        Compare = 10
        Dorvonia = 11
        ServiceID = 12
        TransportServiceID = 13
        NumberAndFulltext = 14
    End Enum

    Public Enum VINSearchSources As Integer
        Laximo = 1
        Levam = 2
    End Enum
End Class
End Namespace
