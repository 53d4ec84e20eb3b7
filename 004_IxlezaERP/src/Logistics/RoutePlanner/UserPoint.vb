' Holds a user-defined route point: a name, an address, a country (NotDefined until set), map
' coordinates and a DelayDuration.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.Culture

Namespace Logistics.RoutePlanner
Public Class UserPoint

  Public Property ID As Integer = -1
  Public Property Name As String = ""
  Public Property Street As String = ""
  Public Property City As String = ""
  Public Property Country As New CountryInfo(Countries.NotDefined)
  Public Property Coordinates As Map.Coordinates

  Public Property DelayDuration As Integer = 0  'Prodleva trvání na bodu

End Class
End Namespace
