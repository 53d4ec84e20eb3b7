Namespace Security
''' <summary>
''' Reprezentuje jednu konkrtn polo zznamu sledovnho systmem verzovn.
''' </summary>
''' <remarks></remarks>
Public Class ChangeTrackerItem

    Public Sub New()
        Me.FieldName = ""
        Me.FieldOriginalValue = Nothing
        Me.FieldNewValue = Nothing
        Me.ControlName = ""
    End Sub

    Public Sub New(ByVal FieldName As String, ByVal FieldOriginalValue As Object, ByVal FieldNewValue As Object, ByVal ControlName As String)
        Me.FieldName = ""
        Me.FieldOriginalValue = Nothing
        Me.FieldNewValue = Nothing
        Me.ControlName = ""
        Me.FieldName = FieldName
        Me.FieldOriginalValue = FieldOriginalValue
        Me.FieldNewValue = FieldNewValue
        Me.ControlName = ControlName
    End Sub

    Private _FieldName As String

    ''' <summary>
    ''' Nzev globln promnn (polon databzov pole). 
    ''' </summary>
    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal value As String)
            _FieldName = value
        End Set
    End Property

    Private _FieldOriginalValue As Object

    ''' <summary>
    ''' Pvodn hodnota polon.
    ''' </summary>
    Public Property FieldOriginalValue() As Object
        Get
            Return _FieldOriginalValue
        End Get
        Set(ByVal value As Object)
            _FieldOriginalValue = value
        End Set
    End Property

    Private _FieldNewValue As Object

    ''' <summary>
    ''' Nov hodnota polon.
    ''' </summary>
    Public Property FieldNewValue() As Object
        Get
            Return _FieldNewValue
        End Get
        Set(ByVal value As Object)
            _FieldNewValue = value
        End Set
    End Property

    Private _ControlName As String

    ''' <summary>
    ''' Nzev konrolu, ve kterm je polon zobrazena, pokud existuje.
    ''' </summary>
    Public Property ControlName() As String
        Get
            Return _ControlName
        End Get
        Set(ByVal value As String)
            _ControlName = value
        End Set
    End Property
End Class
End Namespace
