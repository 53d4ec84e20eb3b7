' Keeps the full set of export configurations as one XML string in the global XMLFeed
' configuration and exposes it as a SortedList keyed by ID. Every read parses that string afresh
' into new ExportTypeConfiguration objects. Edits to a returned item therefore persist only after
' the list is assigned back, which rebuilds the whole string from each item's XML.
Imports System.Xml
Imports Ixleza.ERP.Config
Imports System.Drawing.Design

Namespace Ecommerce.XMLFeed

    Public Class ExportTypeConfigurations

        Public Shared Property List As SortedList(Of Integer, ExportTypeConfiguration)
            Get

                Dim res As New SortedList(Of Integer, ExportTypeConfiguration)
                Dim xmlExportType As String = Configuration(Of Ixleza.ERP.Config.[Global].Ecommerce.XMLFeed).O.ExportType

                ' An empty stored string yields an empty list.
                If xmlExportType.Length > 0 Then

                    Dim doc As New XmlDocument()
                    doc.XmlResolver = Nothing
                    doc.InnerXml = xmlExportType
                    ' GetElementsByTagName finds matching elements at any depth, not only directly
                    ' under the root.
                    Dim nodes As XmlNodeList = doc.GetElementsByTagName("ExportTypeConfiguration")

                    For Each node As XmlElement In nodes

                        Dim cfg As New ExportTypeConfiguration()

                        ' Uses the same per-property restore as ExportTypeConfiguration.XML; a
                        ' missing or unreadable attribute leaves that property at its default.
                        For Each prop_inf In cfg.GetType.GetProperties

                            If prop_inf.Name.ToString <> "XML" Then

                                Try

                                    Dim type As Type = prop_inf.PropertyType
                                    Dim val As String = ""
                                    Dim propValue As Object = Nothing
                                    val = node.Attributes(prop_inf.Name.ToString).Value
                                    If type.IsEnum Then
                                        propValue = [Enum].Parse(type, val)
                                    Else
                                        propValue = Convert.ChangeType(val, type)
                                    End If
                                    prop_inf.SetValue(cfg, propValue)

                                Catch

                                End Try

                            End If
                        Next

                        ' Add is outside the Try, so two elements with the same ID throw and abort
                        ' the whole read. This includes two without an ID attribute, since both
                        ' keep -1.
                        res.Add(cfg.ID, cfg)

                    Next

                End If

                Return res
            End Get
            Set(value As SortedList(Of Integer, ExportTypeConfiguration))

                Dim doc As New XmlDocument()
                ' The saved string starts with this declaration, followed by a root that gathers
                ' one element per configuration.
                Dim decNode = doc.CreateXmlDeclaration("1.0", "WINDOWS-1250", Nothing)
                doc.AppendChild(decNode)
                Dim root As XmlElement = doc.CreateElement("ExportTypeConfigurations")

                ' SortedList values come out in ascending ID order, so the saved elements follow
                ' that order.
                For Each config As ExportTypeConfiguration In value.Values

                    Dim docf As XmlDocumentFragment = doc.CreateDocumentFragment()
                    docf.InnerXml = config.XML
                    root.AppendChild(docf)

                Next

                doc.AppendChild(root)
                Configuration(Of Ixleza.ERP.Config.[Global].Ecommerce.XMLFeed).O.ExportType = doc.InnerXml


            End Set
        End Property

    End Class

End Namespace
