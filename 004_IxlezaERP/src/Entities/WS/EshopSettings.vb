' Carries the e-shop name to service clients. The converting constructor reads the source
' directly, so it needs a non-null source.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="EshopSettings")>
  Public Class EshopSettings
    ''' <summary>
    ''' Nasken prodejce eshopu
    ''' </summary>
    <DataMember()>
    Public Property EshopName As String

    Sub New()
    End Sub

    Sub New(settings As Ixleza.ERP.Entities.EshopSettings)
      EshopName = settings.EshopName
    End Sub
  End Class

End Namespace
