' Keeps the feed's group-type configurations as one XML string in the global XMLFeed
' configuration. Reading parses that string anew on each access and fills each group's properties
' by reflection from attributes of the same name. Writing joins each group's own XML under one
' root and stores it back, so edits to a returned list persist only when the whole list is
' assigned again.
Namespace Ecommerce.XMLFeed
    Public Class GroupsTypeConfigurations
        Public Shared Property list As SortedList(Of Integer, GroupsTypeConfiguration)
            Get
                Dim grps As New SortedList(Of Integer, GroupsTypeConfiguration)
                Dim xml As String = Config.Configuration(Of Config.Global.Ecommerce.XMLFeed).O.GroupsType
                ' An empty stored string yields an empty list instead of a parse error.
                If xml.Length > 0 Then
                    Dim doc As New Xml.XmlDocument With {.InnerXml = xml}

                    Dim grpElms As Xml.XmlNodeList = doc.GetElementsByTagName("GroupsTypeConfiguration")
                    For Each grpElm As Xml.XmlElement In grpElms
                        Dim grp As New GroupsTypeConfiguration
                        ' Every public property except XML is filled from the attribute of the
                        ' same name; the setter reads XML to build each group's markup.
                        For Each pi As Reflection.PropertyInfo In grp.GetType.GetProperties
                            If pi.Name.ToString <> "XML" Then
                                ' A missing attribute or a value that will not convert throws here
                                ' and is swallowed, so that property keeps its default and the
                                ' other properties still load.
                                Try
                                    Dim pt As Type = pi.PropertyType
                                    Dim pv As String = grpElm.Attributes(pi.Name.ToString).Value
                                    Dim v = Nothing
                                    ' Enum properties accept a member name or a numeric string;
                                    ' other types go through Convert.ChangeType, so an attribute
                                    ' value "3" on an Integer property becomes 3.
                                    If pt.IsEnum Then
                                        v = [Enum].Parse(pt, pv)
                                    Else
                                        v = Convert.ChangeType(pv, pt)
                                    End If
                                    pi.SetValue(grp, v, Nothing)
                                Catch : End Try
                            End If
                        Next
                        ' A second element with the same ID makes Add throw, and that exception is
                        ' not caught.
                        grps.Add(grp.ID, grp)
                    Next
                End If
                Return grps
            End Get
            Set(value As SortedList(Of Integer, GroupsTypeConfiguration))
                Dim xmlDoc As New Xml.XmlDocument
                Dim xmlRoot As Xml.XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "WINDOWS-1250", Nothing)
                xmlDoc.AppendChild(xmlRoot)
                Dim xmlFragRoot = xmlDoc.CreateElement("GroupsTypeConfigurations")

                For Each grp As GroupsTypeConfiguration In value.Values
                    Dim xmlFrag As Xml.XmlDocumentFragment = xmlDoc.CreateDocumentFragment()
                    xmlFrag.InnerXml = grp.XML
                    xmlFragRoot.AppendChild(xmlFrag)
                Next
                xmlDoc.AppendChild(xmlFragRoot)
                Config.Configuration(Of Config.Global.Ecommerce.XMLFeed).O.GroupsType = xmlDoc.InnerXml
            End Set
        End Property
    End Class
End Namespace
