' A data-contract wrapper around a serializable list of EngineItem entries, which starts empty.
Imports System.Runtime.Serialization

Namespace Entities.TecDoc

<DataContract>
Public Class Engines

    <DataMember> Public Property Items As List(Of EngineItem)

    Public Sub New()
        Me.Items = New List(Of EngineItem)
    End Sub

End Class

End Namespace
