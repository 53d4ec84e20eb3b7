' Holds one geographic point with a timestamp. Latitude and longitude default to 0. ToString
' formats both with the invariant culture, so the decimal separator is always a dot whatever the
' thread culture. For example, 49.5 and 17.25 give "49.5,17.25". The timestamp is not part of that
' text.
Namespace Logistics.Map
    Public Class LogisticLocation

        Sub New(latitude As Double, longitude As Double, dateTime As DateTime)
            Me.iLatitude = latitude
            Me.iLongitude = longitude
            Me.iDateTime = dateTime
        End Sub

        Sub New(latitude As Double, longitude As Double)
            Me.iLatitude = latitude
            Me.iLongitude = longitude
            ' Assigning Nothing to a DateTime yields DateTime.MinValue, because DateTime is a
            ' value type. This overload therefore stores MinValue, not an empty value.
            Me.iDateTime = Nothing
        End Sub


        Public Sub New()

        End Sub

        Private iLatitude As Double = 0
        Public Property Latitude As Double
            Get
                Return iLatitude
            End Get
            Set(value As Double)
                iLatitude = value
            End Set
        End Property

        Private iLongitude As Double = 0
        Public Property Longitude As Double
            Get
                Return iLongitude
            End Get
            Set(value As Double)
                iLongitude = value
            End Set
        End Property

        Private iDateTime As DateTime
        Public Property DateTime As DateTime
            Get
                Return iDateTime
            End Get
            Set(value As DateTime)
                iDateTime = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return iLatitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & iLongitude.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End Function

    End Class

End Namespace
