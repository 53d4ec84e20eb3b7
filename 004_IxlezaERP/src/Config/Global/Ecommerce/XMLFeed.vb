' Keeps three XML-feed settings (the e-shop, the export type and the groups type). Each is a raw
' XML string stored under its own setting code through the inherited GetValueXML and SetValueXML,
' and parsing that XML is left to the callers.
Namespace Config.Global.Ecommerce

    Public Class XMLFeed
        Inherits Config.Configuration(Of XMLFeed)

        Public Property Eshop() As String
            Get
                Return Me.GetValueXML(610000041)
            End Get
            Set(value As String)
                Me.SetValueXML(610000041, value)
            End Set
        End Property

        Public Property ExportType() As String
            Get
                Return Me.GetValueXML(610000040)
            End Get
            Set(value As String)
                Me.SetValueXML(610000040, value)
            End Set
        End Property

        Public Property GroupsType() As String
            Get
                Return Me.GetValueXML(610000043)
            End Get
            Set(value As String)
                Me.SetValueXML(610000043, value)
            End Set
        End Property


    End Class

End Namespace
