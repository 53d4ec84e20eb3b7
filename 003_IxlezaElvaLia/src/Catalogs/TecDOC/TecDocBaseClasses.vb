Option Strict On
Imports System.ComponentModel

Namespace Catalogs.TecDOC
''' <summary>
''' The TargetType default P is never seen, because the only constructor takes a target type and
''' overwrites it.
''' </summary>
Public Class CarManuInfo
  ''' <summary>
  ''' Druhu automobilu
  ''' </summary>
  Public ReadOnly Property TargetType As TecDocTargetType = TecDocTargetType.P

  Public Property ManufacturerID As Integer = -1

  Public Property Manufacturer As String = ""

  ''' <summary>
  ''' Modely aut
  ''' </summary>
  ''' <remarks>Lazy načítání. Nutno, aby volal invokeru LoadModels()</remarks>
  Public Property Models As New List(Of CarModelInfo)

  Public Sub New(TargetType As TecDocTargetType)
    ' This writes the backing field of the read-only property, so the type cannot change after
    ' construction.
    _TargetType = TargetType
  End Sub
End Class

''' <summary>
''' An empty Engines list looks the same whether nothing was loaded yet or the model has no engines.
''' </summary>
Public Class CarModelInfo
  Public Property ModelID As Integer = -1
  Public Property ModelName As String = ""

  ''' <summary>
  ''' Motorizace
  ''' </summary>
  ''' <remarks>Lazy načítání. Nutno, aby volalá invoker .LoadEngines()</remarks>
  Public Property Engines As New List(Of CarEngineInfo)

  ''' <summary>
  ''' Years default to 0, so 0 marks a year not filled in.
  ''' </summary>
  Public Property ConsYearFrom As Integer = 0

  Public Property ConsYearTo As Integer = 0

  Public ReadOnly Property Manufacturer As CarManuInfo = Nothing

  ''' <summary>
  ''' Manu is stored without a Nothing check, and the model is not added to Manu.Models here.
  ''' </summary>
  Public Sub New(Manu As CarManuInfo)
    _Manufacturer = Manu
  End Sub
End Class

Public Class CarEngineInfo
  ''' <summary>
  ''' Model aut
  ''' </summary>
  ''' <remarks></remarks>
  Public ReadOnly Property Model As CarModelInfo = Nothing

  ''' <summary>
  ''' ID motorizace
  ''' </summary>
  ''' <remarks></remarks>
  Public Property EngineID As Long = -1

  ''' <summary>
  ''' Název motoru
  ''' </summary>
  ''' <remarks></remarks>
  Public Property EngineName As String = ""

  ''' <summary>
  ''' Číslo motoru
  ''' </summary>
  ''' <remarks></remarks>
  Public Property EngineNumber As Integer = 0

  ''' <summary>
  ''' Počet válců
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Cylinder As Integer = 0

  ''' <summary>
  ''' Počet ventilůa
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Valves As Integer = 0

  ''' <summary>
  ''' První země
  ''' </summary>
  ''' <remarks></remarks>
  Public Property FirstCountry As String = ""

  ''' <summary>
  ''' Výrobce motorizace
  ''' </summary>
  ''' <remarks></remarks>
  Public Property ManufacturerName As String = ""

  ''' <summary>
  ''' Název modelu
  ''' </summary>
  ''' <remarks></remarks>
  Public Property ModelName As String = ""

  ''' <summary>
  ''' Dodaný výkon v kW
  ''' </summary>
  ''' <remarks></remarks>
  Public Property PowerKW As Integer = 0

  ''' <summary>
  ''' Výkon v Horsepower (HP)
  ''' </summary>
  ''' <remarks></remarks>
  Public Property PowerHP As Integer = 0

  ''' <summary>
  ''' Typ paliva 
  ''' </summary>
  ''' <remarks></remarks>
  Public Property FuelType As String = ""

  ''' <summary>
  ''' Typ paliva - proces
  ''' </summary>
  ''' <remarks></remarks>
  Public Property FuelTypeProcess As String = ""

  ''' <summary>
  ''' Vyrobeno od
  ''' </summary>
  ''' <remarks></remarks>
  Public Property ManufacturedFrom As Integer = 0

  ''' <summary>
  ''' Vyrobno do
  ''' </summary>
  ''' <remarks></remarks>
  Public Property ManufacturedTo As Integer = 0

  ''' <summary>
  ''' Typ konstrukce
  ''' </summary>
  ''' <remarks></remarks>
  Public Property ConstructionType As String = ""

  ''' <summary>
  ''' Typ zapalování
  ''' </summary>
  ''' <remarks></remarks>
  Public Property ImpulsionType As String = ""

  ''' <summary>
  ''' Typ brzd
  ''' </summary>
  ''' <remarks></remarks>
  Public Property BreakeSystem As String = ""

  ''' <summary>
  ''' Zdvihový objem v ccm
  ''' </summary>
  ''' <remarks></remarks>
  Public Property CapacityCcm As Integer = 0

  ''' <summary>
  ''' Zdvihový objem v litrech
  ''' </summary>
  ''' <remarks></remarks>
  Public Property CapacityLiters As Integer = 0

  ''' <summary>
  ''' KBA čísla
  ''' </summary>
  ''' <remarks></remarks>
  Public Property KBANumbers As New List(Of String)

  ''' <summary>
  ''' Motor kódy
  ''' </summary>
  ''' <remarks></remarks>
  Public Property MotorCodes As New List(Of String)

  ''' <summary>
  ''' Kódy motorů oddělené znakem " | ".
  ''' </summary>
  ''' <remarks></remarks>
  Public ReadOnly Property MotorCodesToString() As String
    Get
      Dim vystup As String = ""
      ' If MotorCodes has been set to Nothing, this throws NullReferenceException.
      For Each kod As String In MotorCodes
        ' This tests the text built so far, not the position. Codes "", "B" give "B", and "A", "",
        ' "B" give "A |  | B".
        If vystup.Length = 0 Then
          vystup = kod
        Else
          vystup &= " | " & kod
        End If
      Next

      ' Codes "AB1", "CD2" give "AB1 | CD2", and an empty list gives "".
      Return vystup
    End Get
  End Property

  ''' <summary>
  ''' ID Obrázku
  ''' </summary>
  ''' <remarks></remarks>
  Public Property PictureID As String = ""

  ''' <summary>
  ''' URL na obrázek
  ''' </summary>
  ''' <remarks></remarks>
  Public Property PictureURL As String = ""

  ''' <summary>
  ''' Model is kept as given, Nothing included, and the engine is not added to Model.Engines.
  ''' </summary>
  Public Sub New(Model As CarModelInfo)
    _Model = Model
  End Sub
End Class

''' <summary>
''' Informace o automobilové aplikaci
''' </summary>
''' <remarks></remarks>
Public Class CarApplicationInfo
  ''' <summary>
  ''' ID
  ''' </summary>
  Public Property TypeID As Integer = -1
  Public Property ManuID As Integer = -1
  Public Property ModelID As Integer = -1
  ''' <summary>
  ''' EngineID is Integer here but Long in CarEngineInfo. Under Option Strict, copying it needs
  ''' CInt, which throws OverflowException above 2147483647.
  ''' </summary>
  Public Property EngineID As Integer = -1
  Public Property TypeName As String = ""
  Public Property ManuName As String = ""
  Public Property ModelName As String = ""
  Public Property EngineName As String = ""
  Public Property EngineCode As String = ""
  ''' <summary>
  ''' Years are text here but Integer in CarModelInfo and CarEngineInfo, and no format is enforced.
  ''' </summary>
  Public Property YearFrom As String = ""
  Public Property YearTo As String = ""
  Public Property PowerKw As Integer = 0
  Public Property PowerHP As Integer = 0

  ''' <summary>
  ''' Targetský druh vozidla
  ''' </summary>
  ''' <remarks></remarks>
  Public Property TargetType As TecDocTargetType = TecDocTargetType.NA
End Class

Public Class OEMNumberInfo
  Public Property Number As String = ""
  Public Property ManuName As String = ""
  Public Property BlockNumber As String = ""
  Public Property SortNumber As Integer = 0
End Class
End Namespace
