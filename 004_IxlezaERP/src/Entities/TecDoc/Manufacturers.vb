' A data-contract wrapper for a list of ManufacturerItem entries. Each entry carries an ID, a name
' and a State of None, Favorite or Priorized.
Imports System.Runtime.Serialization

Namespace Entities.TecDoc

<DataContract>
Public Class Manufacturers

    <DataMember> Public Property Items As List(Of ManufacturerItem)

    ''' <summary>
    ''' DataContractSerializer skips constructors, so after deserialization Items is Nothing if the
    ''' data lacks it.
    ''' </summary>
    Public Sub New()
        Me.Items = New List(Of ManufacturerItem)
    End Sub

End Class

<DataContract>
Public Class ManufacturerItem

    <DataMember> Public Property ID As Long
    <DataMember> Public Property Name As String
    <DataMember> Public Property State As States

    Public Enum States
        None
        Favorite
        Priorized
    End Enum

    Public Sub New(ByVal id As Long, ByVal name As String, state As States)
        Me.ID = id
        Me.Name = name
        Me.State = state
    End Sub

End Class

End Namespace
