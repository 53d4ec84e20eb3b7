' Models units for a manufacturer, family and model: Units holds that context and a list of
' UnitItem, a UnitItem may carry UnitItemDetail rows and UnitItemImagePointer entries, and each
' pointer ties a Code to X and Y bounds. Units starts its list empty. UnitItem leaves Details and
' ImagePointers as Nothing unless one of its two longest constructors supplies them, so code that
' reads those lists must handle Nothing. No constructor sets the context fields on UnitItem
' itself, ManufacturerID through Model, so only property assignment fills them.
Namespace Entities.Levam

    Public Class Units

#Region "Members"

        Public Property ManufacturerID As Integer
        Public Property Manufacturer As String
        Public Property Family As String
        Public Property Model As String
        Public Property Items As List(Of UnitItem)

#End Region

#Region "Constructors"

        Public Sub New()

            Items = New List(Of UnitItem)

        End Sub

#End Region

    End Class

    Public Class UnitItem

#Region "Members"

        Public Property ID As Integer
        Public Property Code As String
        Public Property Name As String
        Public Property Note As String
        Public Property ImageURL As String
        Public Property SSD As String
        Public Property ChildrenCount As Integer
        ''' <summary>
        ''' These four repeat the Units context on each item; they stay 0 or Nothing until assigned.
        ''' </summary>
        Public Property ManufacturerID As Integer
        Public Property Manufacturer As String
        Public Property Family As String
        Public Property Model As String

        Public Property Details As List(Of UnitItemDetail)
        Public Property ImagePointers As List(Of UnitItemImagePointer)

#End Region

#Region "Read-Only"

        ''' <summary>
        ''' True only for a positive count: a ChildrenCount of 3 gives True, and 0 or any negative
        ''' value gives False.
        ''' </summary>
        Public ReadOnly Property HasChildren As Boolean
            Get
                Return (Me.ChildrenCount > 0)
            End Get
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves every property at its default, including Details and ImagePointers as Nothing.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal id As Integer, ByVal code As String, ByVal name As String, ByVal imageUrl As String, ByVal ssd As String)

            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.ImageURL = imageUrl
            Me.SSD = ssd

        End Sub

        ''' <summary>
        ''' Same as the five-argument overload plus ChildrenCount, which comes between imageUrl and
        ''' ssd in the argument order.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal code As String, ByVal name As String, ByVal imageUrl As String, ByVal childrenCount As Integer, ByVal ssd As String)

            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.ImageURL = imageUrl
            Me.ChildrenCount = childrenCount
            Me.SSD = ssd

        End Sub

        ''' <summary>
        ''' Keeps the caller's details list by reference, so later changes to that list show through
        ''' Details. ChildrenCount stays 0 here, so HasChildren is False.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal code As String, ByVal name As String, ByVal note As String, ByVal imageUrl As String, ByVal ssd As String, ByVal details As List(Of UnitItemDetail))

            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.Note = note
            Me.ImageURL = imageUrl
            Me.SSD = ssd
            Me.Details = details

        End Sub

        Public Sub New(ByVal id As Integer, ByVal code As String, ByVal name As String, ByVal note As String, ByVal imageUrl As String, ByVal ssd As String, ByVal details As List(Of UnitItemDetail), ByVal imagePointers As List(Of UnitItemImagePointer))

            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.Note = note
            Me.ImageURL = imageUrl
            Me.SSD = ssd
            Me.Details = details
            Me.ImagePointers = imagePointers

        End Sub

#End Region

    End Class

    Public Class UnitItemDetail

#Region "Members"

        Public Property ID As Integer
        Public Property CategoryID As String
        Public Property Name As String
        Public Property Quantity As Integer
        Public Property Note As String
        Public Property OE As String
        Public Property ImageCode As String
        Public Property SSD As String
        Public Property IsCategory As Boolean

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Lets callers set properties one by one; every field keeps its default until then.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal id As Integer, ByVal categoryID As String, ByVal name As String, ByVal quantity As Integer,
                       ByVal note As String, ByVal oe As String, ByVal imageCode As String, ByVal ssd As String,
                       ByVal isCategory As Boolean)

            Me.ID = id
            Me.CategoryID = categoryID
            Me.Name = name
            Me.Quantity = quantity
            Me.Note = note
            Me.OE = oe
            Me.ImageCode = imageCode
            Me.SSD = ssd
            Me.IsCategory = isCategory

        End Sub

#End Region

    End Class

    Public Class UnitItemImagePointer

#Region "Members"

        Public Property Code As String
        Public Property FromX As Integer
        Public Property ToX As Integer
        Public Property FromY As Integer
        Public Property ToY As Integer

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Arguments come in the order fromX, toX, fromY, toY, not as x-then-y pairs, and nothing
        ''' checks that a From value is at most its To value.
        ''' </summary>
        Public Sub New(ByVal code As String, ByVal fromX As Integer, ByVal toX As Integer, ByVal fromY As Integer, ByVal toY As Integer)

            Me.Code = code
            Me.FromX = fromX
            Me.ToX = toX
            Me.FromY = fromY
            Me.ToY = toY

        End Sub

#End Region

    End Class

End Namespace
