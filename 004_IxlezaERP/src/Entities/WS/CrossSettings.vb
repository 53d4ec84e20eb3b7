' Holds three flags choosing preferred cross-referenced product images, information and
' attributes. With no DataMember marks, the data contract serializer omits them.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="CrossSettings")>
  Public Class CrossSettings
    Public Property AreCrossImagesPreffered As Boolean
    Public Property AreCrossInformationsPreffered As Boolean
    Public Property AreCrossAttributesPreffered As Boolean

    Sub New()
    End Sub

  End Class
End Namespace
