' Web-service data contract with no data members; it only scopes the enums that name how a search
' is run and which kind of number a number search matches.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="Search")>
  Public Class Search

    Public Enum SearchTypes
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

    Public Enum SearchByNumberTypes
      Any = 1
      TecDoc = 2
      OE = 3
      Commercial = 4
      System = 5
      ACIByBatch = 6
      ACI = 7
      EAN = 8
    End Enum

  End Class

End Namespace
