' Holds a named attribute value with its unit as plain strings, and can optionally carry a format
' mask for that unit.
Namespace Entities
<Serializable>
Public Class ProductAttribute
    Public Property Name As String
    Public Property Value As String
    Public Property Unit As String
    Public Property UnitFormatMask As String

    ''' <summary>
    ''' Leaves UnitFormatMask as Nothing.
    ''' </summary>
    Sub New(name As String, value As String, unit As String)
        Me.Name = name
        Me.Value = value
        Me.Unit = unit
    End Sub

    Sub New(name As String, value As String, unit As String, unitFormatMask As String)
        Me.Name = name
        Me.Value = value
        Me.Unit = unit
        Me.UnitFormatMask = unitFormatMask
    End Sub

    ''' <summary>
    ''' Groups the codes in blocks of ten: 1 is a piece, 10 to 12 are time, 20 to 24 are length, 30
    ''' and 31 are mass, 40 and 41 are electrical, and 100 to 109 are custom slots. The Unit
    ''' property itself is a string and is not typed by this enum.
    ''' </summary>
    Enum UnitMeasure
        DefaultValue = -1
        Piece = 1
        Second = 10
        Minute = 11
        Hour = 12
        Milimeter = 20
        Centimeter = 21
        Decimeter = 22
        Meter = 23
        Kilometer = 24
        Gram = 30
        Kilogram = 31
        Amper = 40
        Volt = 41
        CustomValue0 = 100
        CustomValue1 = 101
        CustomValue2 = 102
        CustomValue3 = 103
        CustomValue4 = 104
        CustomValue5 = 105
        CustomValue6 = 106
        CustomValue7 = 107
        CustomValue8 = 108
        CustomValue9 = 109
    End Enum
End Class
End Namespace
