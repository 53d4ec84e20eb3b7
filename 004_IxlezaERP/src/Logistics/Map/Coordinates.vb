' Holds an optional latitude and longitude. IsNothing is True when either one lacks a value.
Namespace Logistics.Map
    Public Class Coordinates
        Public Property Lat As Double? = Nothing
        Public Property Lng As Double? = Nothing

        Public Function IsNothing() As Boolean
            Return Not Lat.HasValue Or Not Lng.HasValue
        End Function
    End Class
End Namespace
