' Immutable currency description whose ID, name, format and symbol are set by the constructor; the
' short code is derived from the ID's enum name.
Option Strict On
Option Explicit On
Option Infer Off
Namespace Culture
<Serializable>
Public Class CurrencyInfo
    Public ReadOnly Property ID As Currencies = Currencies._notset
    Public ReadOnly Property Zkratka As String
        Get
            Return ID.ToString().Left(3)
        End Get
    End Property
    Public ReadOnly Property Nazev As String = ""
    Public ReadOnly Property Format As String = ""
    Public ReadOnly Property Symbol As String = ""
    Public Sub New(ID As Currencies, Name As String, Format As String, Symbol As String)
        Me._ID = ID
        Me._Nazev = Name
        Me._Format = Format
        ' An empty symbol falls back to the whole enum member name.
        If (Symbol.Length = 0) Then
            Me._Symbol = ID.ToString()
        Else
            Me._Symbol = Symbol
        End If
    End Sub
End Class
End Namespace
