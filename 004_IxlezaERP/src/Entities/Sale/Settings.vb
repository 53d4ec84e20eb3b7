Namespace Entities.Sale
    ''' <summary>
    ''' Serializable writes the private fields by name, so renaming either backing field breaks
    ''' reading settings saved earlier.
    ''' </summary>
    <Serializable()> _
    Public Class Settings

        ''' <summary>
        ''' No constructor sets these fields, so an unset setting keeps the type's default value.
        ''' </summary>
        Private _AvailabilityB2C As Catalog.Availabilities
        ''' <summary>
        ''' Disponibilité par défaut affectée à un client grand public
        ''' </summary>
        Public Property AvailabilityB2C() As Catalog.Availabilities
            Get
                Return Me._AvailabilityB2C
            End Get
            Set(ByVal value As Catalog.Availabilities)
                Me._AvailabilityB2C = value
            End Set
        End Property

        Private _AvailabilityB2B As Catalog.Availabilities
        ''' <summary>
        ''' Disponibilité par défaut affectée à un client professionnel
        ''' </summary>
        Public Property AvailabilityB2B() As Catalog.Availabilities
            Get
                Return Me._AvailabilityB2B
            End Get
            Set(ByVal value As Catalog.Availabilities)
                Me._AvailabilityB2B = value
            End Set
        End Property

    End Class
End Namespace
