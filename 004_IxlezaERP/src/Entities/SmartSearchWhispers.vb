Imports ls = Ixleza.ERP.Entities.Laximo
Imports ll = Ixleza.ERP.Entities.Levam

Namespace Entities

  ''' <summary>
  ''' Search suggestions grouped by how they were found: by code, by fulltext, by vehicle, or by VIN
  ''' from two sources.
  ''' </summary>
  Public Class SmartSearchWhispers

    ''' <summary>
    ''' Typy hledaných objektů
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum Targets

      ''' <summary>
      ''' The enum skips 0, so an unassigned Targets value matches no member rather than Code.
      ''' </summary>
      _NA = -1

      Code = 1
      Text = 2

      Vehicle = 3

      VIN = 4

    End Enum

    ''' <summary>
    ''' Položky našeptávání podle kódu
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ProductsByCode As List(Of SearchWhisperItem)

    ''' <summary>
    ''' Položky našeptávání podle fulltextu
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ProductsByFulltext As List(Of SearchWhisperItem)

    ''' <summary>
    ''' Vozidla
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Vehicles As List(Of VehicleItem)

    ''' <summary>
    ''' Vozidla podle VINu z Laximo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VehiclesByLaximoVIN As List(Of ls.VehicleItem)

    ''' <summary>
    ''' Vozidla podle VINu z Levam
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VehiclesByLevamVIN As List(Of ll.VehicleItem)

    ''' <summary>
    ''' Celkový počet položeka v databázi
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TotalItemsCount As Integer

    ''' <summary>
    ''' All five lists start empty, so clients can read any group without checking for Nothing. The
    ''' two VIN lists hold the Laximo and Levam VehicleItem types, which are separate from this
    ''' namespace's VehicleItem.
    ''' </summary>
    Public Sub New()

      Me.ProductsByCode = New List(Of SearchWhisperItem)
      Me.ProductsByFulltext = New List(Of SearchWhisperItem)
      Me.Vehicles = New List(Of VehicleItem)
      Me.VehiclesByLaximoVIN = New List(Of ls.VehicleItem)
      Me.VehiclesByLevamVIN = New List(Of ll.VehicleItem)
      Me.TotalItemsCount = 0

    End Sub

  End Class

End Namespace
