Imports ws = Ixleza.ERP.Entities.WS

Namespace Entities

  ''' <summary>
  ''' Items starts empty, so callers can add to it without checking for Nothing.
  ''' </summary>
  Public Class SmartSearchHistory

    Public Property Items As List(Of SmartSearchHistoryItem)

    Public Sub New()

      Me.Items = New List(Of SmartSearchHistoryItem)

    End Sub

  End Class

  ''' <summary>
  ''' One past search. The vehicle fields are filled only when the search went through a vehicle.
  ''' </summary>
  Public Class SmartSearchHistoryItem

    ''' <summary>
    ''' Název položky (značka vozidla, název produktu, popis VINu)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Name As String

    ''' <summary>
    ''' Kód produktu nebo VIN
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Text As String

    ''' <summary>
    ''' Typ hledání (podle číslo zboží, fulltext, vozidla, VIN)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Type As Search.SearchTypes

    ''' <summary>
    ''' Typ podle vozidla
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VehicleType As VehicleItem.Types

    ''' <summary>
    ''' ID výrobce vozidla
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VehicleManufacturerID As Integer

    ''' <summary>
    ''' Jméno výrobce vozidla
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VehicleManufacturerName As String

    ''' <summary>
    ''' ID modelu vozidla
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VehicleModelID As Integer

    ''' <summary>
    ''' Jméno modelu vozidla
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VehicleModelName As String

    ''' <summary>
    ''' ID motoru vozidla
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VehicleEngineID As Integer

    ''' <summary>
    ''' Jméno motoru vozidla
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VehicleEngineName As String

    ''' <summary>
    ''' Datum a čas, kdy bylo hledáno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property [Date] As DateTime

    ''' <summary>
    ''' For searches without a vehicle. The vehicle fields keep their defaults: IDs are 0, names are
    ''' Nothing, and VehicleType is the enum value 0.
    ''' </summary>
    Public Sub New(name As String, text As String, type As Search.SearchTypes, [date] As DateTime)
      Me.Name = name
      Me.Text = text
      Me.Type = type
      ' Date is a Visual Basic keyword. The property and parameter are declared in brackets, and
      ' Me.Date reaches the property without them.
      Me.Date = [date]
    End Sub

    ''' <summary>
    ''' For vehicle searches. It sets every field, including the manufacturer, model and engine
    ''' pairs of ID and name.
    ''' </summary>
    Public Sub New(name As String, text As String, type As Search.SearchTypes, vehicleType As VehicleItem.Types, vehicleManufacturerID As Integer, vehicleManufacturerName As String, vehicleModelID As Integer, vehicleModelName As String, vehicleEngineID As Integer, vehicleEngineName As String, [date] As DateTime)
      Me.Name = name
      Me.Text = text
      Me.Type = type
      Me.VehicleType = vehicleType
      Me.VehicleManufacturerID = vehicleManufacturerID
      Me.VehicleManufacturerName = vehicleManufacturerName
      Me.VehicleModelID = vehicleModelID
      Me.VehicleModelName = vehicleModelName
      Me.VehicleEngineID = vehicleEngineID
      Me.VehicleEngineName = vehicleEngineName
      Me.Date = [date]
    End Sub

  End Class

End Namespace
