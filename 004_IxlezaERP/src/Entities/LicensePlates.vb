' Holds vehicle records, each with a plate number, VIN, vehicle name and type, manufacturer, model
' and engine references given both as ID and name, a description and a creation date.
' LicensePlates and LicensePlateProducts are plain wrappers whose Items lists start empty rather
' than Nothing. LicensePlateItem is filled only through its single constructor, which copies each
' argument into the property of the same name.
Namespace Entities
    Public Class LicensePlates
        Public Property Items As New List(Of LicensePlateItem)
    End Class

    Public Class LicensePlateItem
        Public Property ID As Integer
        Public Property Number As String
        Public Property VIN As String
        Public Property VehicleName As String
        Public Property VehicleType As VehicleTypes

        Public Property TecDocManufacturerID As Integer
        Public Property TecDocManufacturerName As String
        Public Property TecDocModelID As Integer
        Public Property TecDocModelName As String
        Public Property TecDocEngineID As Integer
        Public Property TecDocEngineName As String

        Public Property Description As String
        Public Property CreatedDate As Date

        ''' <summary>
        ''' With no parameterless constructor, every item is created with all thirteen values
        ''' supplied at once.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal number As String, ByVal vin As String, ByVal vehicleName As String, ByVal vehicleType As VehicleTypes, ByVal tecDocManufacturerID As Integer, ByVal tecDocManufacturerName As String, ByVal tecDocModelID As Integer, ByVal tecDocModelName As String, ByVal tecDocEngineID As Integer, ByVal tecDocEngineName As String, ByVal description As String, ByVal createdDate As Date)
            Me.ID = id
            Me.Number = number
            Me.VIN = vin
            Me.VehicleName = vehicleName
            Me.VehicleType = vehicleType
            Me.TecDocManufacturerID = tecDocManufacturerID
            Me.TecDocManufacturerName = tecDocManufacturerName
            Me.TecDocModelID = tecDocModelID
            Me.TecDocModelName = tecDocModelName
            Me.TecDocEngineID = tecDocEngineID
            Me.TecDocEngineName = tecDocEngineName
            Me.Description = description
            Me.CreatedDate = createdDate
        End Sub

        ''' <summary>
        ''' _NA is -1 and no member is 0, so a VehicleTypes value left at its default matches none
        ''' of them.
        ''' </summary>
        Public Enum VehicleTypes
            _NA = -1
            Personal = 1
            Trucks = 2
        End Enum
    End Class

    Public Class LicensePlateProducts
        Public Property Items As New List(Of LicensePlateProductItem)
    End Class
End Namespace
