Imports System.Xml
Imports Ixleza.ERP.Config

Namespace Ecommerce.XMLFeed
    ''' <summary>
    ''' The e-shops of the XML feeds, kept as one XML string under the global Eshop setting.
    ''' </summary>
    Public Class EshopConfigurations
        ''' <summary>
        ''' Parsed afresh on every read and keyed by ID. A missing or unreadable attribute leaves
        ''' that property at its default; the version is read by name or number.
        ''' </summary>
        Public Shared ReadOnly Property List As SortedList(Of Integer, EshopConfiguration)
            Get
                Dim res As New SortedList(Of Integer, EshopConfiguration)
                Dim xmlEshop As String = Configuration(Of Ixleza.ERP.Config.[Global].Ecommerce.XMLFeed).O.Eshop
                If xmlEshop.Length > 0 Then
                    Dim doc As New XmlDocument()
                    doc.XmlResolver = Nothing
                    doc.InnerXml = xmlEshop
                    For Each node As XmlElement In doc.GetElementsByTagName("EshopConfiguration")
                        Dim cfg As New EshopConfiguration With {.ID = node.GetAttribute("ID").ToInt32(-1),
                                                                .EshopURL = node.GetAttribute("EshopURL"),
                                                                .SecuredConnection = node.GetAttribute("SecuredConnection").ToBoolean,
                                                                .WebBranch = node.GetAttribute("WebBranch").ToInt32(-1)}
                        Dim ver As Ecommerce.Version
                        If [Enum].TryParse(node.GetAttribute("EshopVersion"), ver) Then cfg.EshopVersion = ver
                        res(cfg.ID) = cfg
                    Next
                End If
                Return res
            End Get
        End Property
    End Class
End Namespace
