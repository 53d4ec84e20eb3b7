' Web-service data contract carrying one language's ID, name and codes, filled either field by
' field or copied from an Ixleza.ERP.Entities.Language.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="Language")>
  Public Class Language

#Region " Properties "

    ''' <summary>
    ''' The -1 and empty-string defaults apply only to objects made in code; DataContractSerializer
    ''' does not run initializers when it deserializes.
    ''' </summary>
    <DataMember()>
    Public Property ID As Integer = -1
    <DataMember()>
    Public Property Name As String = String.Empty
    <DataMember()>
    Public Property Code As String = String.Empty
    <DataMember()>
    Public Property ISOCode As String = String.Empty
    <DataMember()>
    Public Property LocaleCode As String = String.Empty

#End Region

#Region " Constructors "

    Public Sub New()
      MyBase.New()

    End Sub

    Public Sub New(id As Integer, name As String, code As String, isoCode As String, localeCode As String)
      MyBase.New()

      Me.ID = id
      Me.Name = name
      Me.Code = code
      Me.ISOCode = isoCode
      Me.LocaleCode = localeCode

    End Sub

    Public Sub New(language As Ixleza.ERP.Entities.Language)
      MyBase.New()

      ' A Nothing source leaves those defaults in place instead of throwing.
      If (language Is Nothing) Then Exit Sub

      ID = language.ID
      Name = language.Name
      Code = language.Code
      ISOCode = language.ISOCode
      LocaleCode = language.LocaleCode
    End Sub

#End Region


  End Class

End Namespace
