' Web-service data contract reporting the outcome of a customer registration: validity, the new
' customer's IDs, name, currency and guid, plus a list of error codes. Constructors cover a bare
' result, a validity flag, a failure built from error codes, and a copy of
' Ixleza.ERP.Entities.RegisterCustomerResult.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="RegisterCustomerResult")>
  Public Class RegisterCustomerResult

#Region " Properties "

    <DataMember()>
    Public Property IsValid As Boolean
    <DataMember()>
    Public Property UserAllreadyExists As Boolean
    <DataMember()>
    Public Property CustomerID As Integer
    <DataMember()>
    Public Property HeadquatersID As Integer
    <DataMember()>
    Public Property CustomerName As String
    <DataMember()>
    Public Property CurrencyID As Integer
    <DataMember()>
    Public Property Guid As String

    ''' <summary>
    ''' The initializer applies to objects made in code; after deserialization the list stays
    ''' Nothing if the message lacks it.
    ''' </summary>
    <DataMember()>
    Public Property Errors As New List(Of [Error])

#End Region

#Region " Contructors "

    Public Sub New()
      MyBase.New()

    End Sub

    Public Sub New(isValid As Boolean)
      MyBase.New()

      Me.IsValid = isValid
    End Sub

    ''' <summary>
    ''' Always marks the result invalid. For example, New
    ''' RegisterCustomerResult(Error.DuplicateEmail) gives IsValid False and Errors holding
    ''' DuplicateEmail, while a call with no arguments leaves the list empty.
    ''' </summary>
    Public Sub New(ParamArray errorsParam As [Error]())
      MyBase.New()

      IsValid = False

      Errors = New List(Of [Error])

      If errorsParam IsNot Nothing Then
        For Each Err As [Error] In errorsParam
          Errors.Add(Err)
        Next
      End If

    End Sub

    Public Sub New(registerCustomerResult As Ixleza.ERP.Entities.RegisterCustomerResult)
      MyBase.New()

      IsValid = registerCustomerResult.IsValid
      UserAllreadyExists = registerCustomerResult.UserAllreadyExists
      CustomerID = registerCustomerResult.CustomerID
      HeadquatersID = registerCustomerResult.HeadquatersID
      CustomerName = registerCustomerResult.CustomerName
      CurrencyID = registerCustomerResult.CurrencyID
      Guid = registerCustomerResult.Guid

      ' Source codes become this class's Error by their integer value, so both enums must keep
      ' matching numbers; the source and its Errors list must not be Nothing.
      For Each Err As Ixleza.ERP.Entities.RegisterCustomerResult.Error In registerCustomerResult.Errors
        Errors.Add(Err)
      Next

    End Sub

#End Region

#Region " Enums "

    Public Enum [Error] As Integer
      [General] = 0
      [DuplicateEmail] = 1
      [DuplicateDIC] = 2
      [DuplicateICO] = 3
    End Enum

#End Region

  End Class

End Namespace
