' Records which XmlFeedGroups value is chosen for each of the listed feeds, with one property per
' feed, all defaulting to Skupina1. The properties carry System.ComponentModel attributes for a
' property grid, where ID is hidden and read-only. The XML property uses reflection to write every
' public property except itself as an attribute of a GroupsTypeConfiguration element. It restores
' them the same way, dropping any attribute that is missing or cannot be parsed.
Imports System.Xml
Imports Ixleza.ERP.Config

Imports System.ComponentModel
Imports System.Drawing.Design

Namespace Ecommerce.XMLFeed

    Public Class GroupsTypeConfiguration
        Inherits ConfigurationBase

#Region "Závod"

        ''' <summary>
        ''' Starts at -1 and is both hidden and read-only in the grid, yet it is still written to
        ''' and read from XML like the other properties.
        ''' </summary>
        Private _ID As Integer = -1

        <[ReadOnly](True)>
        <Browsable(False)>
        <DisplayName("ID")>
        <Category("")>
        <Description()>
        Public Property ID As Integer
            Get
                Return _ID
            End Get
            Set(value As Integer)
                _ID = value
            End Set
        End Property

        ''' <summary>
        ''' Each feed property is an independent XmlFeedGroups value defaulting to Skupina1; nothing
        ''' ties them to each other or to the feed types.
        ''' </summary>
        Private _Zbozi As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Zbozi.cz")>
        <Category("")>
        <Description()>
        Public Property Zbozi As XmlFeedGroups
            Get
                Return _Zbozi
            End Get
            Set(value As XmlFeedGroups)
                _Zbozi = value
            End Set
        End Property

        Private _HeurekaCZ As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Heureka.cz")>
        <Category("")>
        <Description()>
        Public Property HeurekaCZ As XmlFeedGroups
            Get
                Return _HeurekaCZ
            End Get
            Set(value As XmlFeedGroups)
                _HeurekaCZ = value
            End Set
        End Property

        Private _HeurekaSK As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Heureka.sk")>
        <Category("")>
        <Description()>
        Public Property HeurekaSK As XmlFeedGroups
            Get
                Return _HeurekaSK
            End Get
            Set(value As XmlFeedGroups)
                _HeurekaSK = value
            End Set
        End Property

        Private _NajNakupSK As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Najnakup.sk")>
        <Category("")>
        <Description()>
        Public Property NajNakupSK As XmlFeedGroups
            Get
                Return _NajNakupSK
            End Get
            Set(value As XmlFeedGroups)
                _NajNakupSK = value
            End Set
        End Property

        Private _Laximo As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Laximo")>
        <Category("")>
        <Description()>
        Public Property Laximo As XmlFeedGroups
            Get
                Return _Laximo
            End Get
            Set(value As XmlFeedGroups)
                _Laximo = value
            End Set
        End Property

        Private _Google As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Google")>
        <Category("")>
        <Description()>
        Public Property Google As XmlFeedGroups
            Get
                Return _Google
            End Get
            Set(value As XmlFeedGroups)
                _Google = value
            End Set
        End Property

        Private _Facebook As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Facebook")>
        <Category("")>
        <Description()>
        Public Property Facebook As XmlFeedGroups
            Get
                Return _Facebook
            End Get
            Set(value As XmlFeedGroups)
                _Facebook = value
            End Set
        End Property

        Private _CeneoPL As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Ceneo.pl")>
        <Category("")>
        <Description()>
        Public Property CeneoPL As XmlFeedGroups
            Get
                Return _CeneoPL
            End Get
            Set(value As XmlFeedGroups)
                _CeneoPL = value
            End Set
        End Property

        Private _GoogleMerchant As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Google Merchant")>
        <Category("")>
        <Description()>
        Public Property GoogleMerchant As XmlFeedGroups
            Get
                Return _GoogleMerchant
            End Get
            Set(value As XmlFeedGroups)
                _GoogleMerchant = value
            End Set
        End Property

        ''' <summary>
        ''' Named BaseLinkerMagazyn, while ExportTypeConfiguration.ExportTypeName uses BaseLinker.
        ''' The saved attribute carries this property name, so renaming it would stop stored values
        ''' from loading.
        ''' </summary>
        Private _BaseLinkerMagazyn As XmlFeedGroups = XmlFeedGroups.Skupina1

        <DisplayName("Baselinker magazyn")>
        <Category("")>
        <Description()>
        Public Property BaseLinkerMagazyn As XmlFeedGroups
            Get
                Return _BaseLinkerMagazyn
            End Get
            Set(value As XmlFeedGroups)
                _BaseLinkerMagazyn = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Attribute names are the property names. Renaming or removing a property makes saved
        ''' values for it be ignored on load, and a newly added property starts at its field
        ''' default.
        ''' </summary>
        <Browsable(False)>
        Public Property XML As String
            Get
                Dim doc As New XmlDocument()
                Dim node As XmlAttribute
                Dim Property_Name As String = ""
                Dim root As XmlElement

                root = doc.CreateElement("GroupsTypeConfiguration")

                ' GetProperties includes inherited public properties, so anything exposed by
                ' ConfigurationBase is written here as well.
                For Each prop_inf In Me.GetType.GetProperties

                    If prop_inf.Name.ToString <> "XML" Then

                        Property_Name = prop_inf.Name.ToString
                        node = doc.CreateAttribute(Property_Name)
                        ' Each enum value is converted to text implicitly; on reload, Enum.Parse
                        ' accepts either a member name or its numeric text.
                        node.Value = prop_inf.GetValue(Me)
                        root.Attributes.Append(node)

                    End If

                Next

                doc.AppendChild(root)

                ' Returns just the element, without an XML declaration.
                Return doc.InnerXml

            End Get
            Set

                ' An empty string leaves the current values unchanged.
                If value.Length > 0 Then

                    Dim doc As New XmlDocument()
                    ' With no resolver, external DTDs or entities referenced in the text are not
                    ' loaded.
                    doc.XmlResolver = Nothing
                    doc.InnerXml = value

                    ' Each property is restored on its own. A failure in one, such as a name
                    ' Enum.Parse does not know, is swallowed and leaves that property as it was.
                    For Each prop_inf In Me.GetType.GetProperties

                        If prop_inf.Name.ToString <> "XML" Then

                            Try

                                Dim type As Type = prop_inf.PropertyType
                                Dim val As String = ""
                                Dim res As Object = Nothing

                                ' The root must be named GroupsTypeConfiguration; otherwise
                                ' SelectSingleNode returns Nothing and every property is skipped.
                                val = doc.SelectSingleNode("GroupsTypeConfiguration").Attributes(prop_inf.Name.ToString).Value
                                If type.IsEnum Then
                                    res = [Enum].Parse(type, val)
                                Else
                                    ' Among the properties shown, only ID is not an enum, so this
                                    ' branch turns text such as "7" into an Integer.
                                    res = Convert.ChangeType(val, type)
                                End If
                                prop_inf.SetValue(Me, res)

                            Catch

                            End Try

                        End If

                    Next

                End If

            End Set
        End Property

    End Class

End Namespace
