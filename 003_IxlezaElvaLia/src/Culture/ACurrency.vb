' Attribute holding a currency format string and symbol, both fixed at construction.
Namespace Culture
Public Class ACurrency : Inherits Attribute
    Public ReadOnly Property Format As String = ""
    Public ReadOnly Property Symbol As String = ""
    Public Sub New(Format As String, Symbol As String)
        Me._Format = Format
        Me._Symbol = Symbol
    End Sub
End Class
End Namespace
