' Web-service data contract holding a list of orders. It is converted from
' Ixleza.ERP.Entities.Orders item by item through the OrderItem constructor, and it also carries
' the order and payment type enums.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="Orders")>
  Public Class Orders

#Region " Properties "

    <DataMember()>
    Public Property Items As List(Of OrderItem)

#End Region

#Region " Constructors "

    Public Sub New()
      MyBase.New()

      Items = New List(Of OrderItem)
    End Sub

    Public Sub New(order As Ixleza.ERP.Entities.Orders)
      MyBase.New()

      Items = New List(Of OrderItem)
      Items = order.Items.Select(Function(x) New OrderItem(x)).ToList()
    End Sub

#End Region

#Region " Enums "

    ''' <summary>
    ''' Members are not listed in numeric order: StockManufacturer is 6, Manufacturing is 500, and
    ''' _NA (-1) marks no type.
    ''' </summary>
    Public Enum Types
      _NA = -1
      Common = 0
      Stock = 1
      StockManufacturer = 6
      Intraday = 2
      Personal = 5
      Manufacturing = 500
    End Enum

    Public Enum PaymentTypes
      _NA = -1
      Cash = 1
      WireTransfer = 2
    End Enum

#End Region

  End Class

End Namespace
