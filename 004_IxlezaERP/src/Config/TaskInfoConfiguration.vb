' Lets a configuration subclass be saved to and restored from a single XML string, built by
' reflection over its public properties. The getter writes one attribute per property on a
' Configuration root element and joins integer and string lists with "|" separators. The setter
' reads the same attributes back, converts each string to the property's type and skips any value
' that fails. Construction also marks every property editable through SetReadOnlyProperty, which
' changes attribute metadata shared by all instances of the type.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml
Imports Ixleza.ElvaLia

Namespace Config
    Public MustInherit Class TaskInfoConfiguration
        Inherits ConfigurationBase

#Region "Constructors"
        Sub New()
            ' Runs after the base constructor. Because the ReadOnly attribute change applies per
            ' type, each new instance resets all properties of its type to editable.
            SetAllPropertiesReadOnly(False)
        End Sub
#End Region

#Region "Methods"
        Friend Sub SetAllPropertiesReadOnly(ByVal [ReadOnly] As Boolean)
            Dim pInfos() As PropertyInfo = Me.GetType.GetProperties
            For Each propInfo As PropertyInfo In pInfos
                ' XML is skipped here and in both of its accessors so that it never processes
                ' itself. Inherited public properties such as EditMode are still included.
                If propInfo.Name.ToString <> "XML" Then SetReadOnlyProperty(propInfo.Name, [ReadOnly])
            Next
        End Sub
#End Region

#Region "Properties"
        <Browsable(False)> _
        Public Property XML() As String
            Get
                ' Creating the XML document from TaskInfo configuration: '
                Dim XMLDoc As New XmlDocument
                Dim XMLAttr As XmlAttribute
                Dim XMLAttrName As String = ""
                ' The declaration names WINDOWS-1250, but InnerXml returns a string, so that
                ' encoding matters only where the text is later written out as bytes.
                Dim XMLDeclaration As XmlDeclaration = XMLDoc.CreateXmlDeclaration("1.0", "WINDOWS-1250", Nothing)

                XMLDoc.AppendChild(XMLDeclaration)

                Dim XMLEle As XmlElement = XMLDoc.CreateElement("Configuration")

                Dim pInfos() As PropertyInfo = Me.GetType.GetProperties
                For Each propInfo As PropertyInfo In pInfos
                    ' A list property becomes one attribute in which each item is followed by "|",
                    ' so a List(Of Integer) holding 3 and 7 gives "3|7|".
                    If propInfo.PropertyType Is GetType(List(Of Integer)) Then
                        Dim strBuild As String = ""
                        For Each intVal As Integer In DirectCast(propInfo.GetValue(Me, Nothing), List(Of Integer))
                            strBuild &= intVal & "|"
                        Next
                        XMLAttrName = propInfo.Name.ToString
                        XMLAttr = XMLDoc.CreateAttribute(XMLAttrName)
                        XMLAttr.Value = strBuild
                        XMLEle.Attributes.Append(XMLAttr)
                    ElseIf propInfo.PropertyType Is GetType(List(Of String)) Then
                        Dim strBuild As String = ""
                        For Each strVal As String In DirectCast(propInfo.GetValue(Me, Nothing), List(Of String))
                            strBuild &= strVal & "|"
                        Next
                        XMLAttrName = propInfo.Name.ToString
                        XMLAttr = XMLDoc.CreateAttribute(XMLAttrName)
                        XMLAttr.Value = strBuild
                        XMLEle.Attributes.Append(XMLAttr)
                    ElseIf propInfo.Name.ToString <> "XML" Then
                        XMLAttrName = propInfo.Name.ToString
                        XMLAttr = XMLDoc.CreateAttribute(XMLAttrName)
                        ' Any other property is turned into text by late-bound conversion, so a
                        ' Boolean is stored as "True" or "False".
                        XMLAttr.Value = propInfo.GetValue(Me, Nothing)
                        XMLEle.Attributes.Append(XMLAttr)
                    End If
                Next
                XMLDoc.AppendChild(XMLEle)
                ' InnerXml contains the declaration followed by the Configuration element.
                Return XMLDoc.InnerXml
            End Get
            Set(ByVal value As String)
                ' Reading values from XML: '
                If value.Length > 0 Then
                    Dim XMLDoc As New XmlDocument : XMLDoc.InnerXml = value
                    Dim pInfos() As PropertyInfo = Me.GetType.GetProperties
                    For Each propInfo As PropertyInfo In pInfos
                        If propInfo.Name.ToString <> "XML" And propInfo.CanWrite Then
                            Try
                                Dim ptype As Type = propInfo.PropertyType
                                ' A property with no matching attribute gives Nothing here and
                                ' throws. The empty Catch below swallows that error, so the
                                ' property keeps its current value, and the same happens for any
                                ' value that fails to convert.
                                Dim strValue As String = XMLDoc.SelectSingleNode("Configuration").Attributes(propInfo.Name.ToString).Value
                                Dim objValue As Object = Nothing
                                If (ptype Is GetType(List(Of Integer))) Then
                                    ' Empty pieces are dropped, so the trailing separator adds no
                                    ' item. "3|7|" reads back as a list of 3 and 7, and an empty
                                    ' attribute gives an empty list.
                                    Dim lstVals As Array = strValue.NxSplit("|")
                                    Dim intLstVals As New List(Of Integer)
                                    For Each _strVal As String In lstVals
                                        If _strVal.Length > 0 Then intLstVals.Add(CInt(_strVal))
                                    Next
                                    propInfo.SetValue(Me, intLstVals, Nothing)
                                ElseIf (ptype Is GetType(List(Of String))) Then
                                    Dim lstVals As Array = strValue.NxSplit("|")
                                    Dim strLstVals As New List(Of String)
                                    For Each _strVal As String In lstVals
                                        If _strVal.Length > 0 Then strLstVals.Add(_strVal)
                                    Next
                                    propInfo.SetValue(Me, strLstVals, Nothing)
                                Else
                                    If ptype.IsEnum Then
                                        ' Enum.Parse accepts a member name or a number. "True" and
                                        ' "False" are mapped to 1 and 0 first, so a value written
                                        ' from a Boolean still parses into the enum type.
                                        objValue = System.Enum.Parse(ptype, If(strValue = "True", 1, If(strValue = "False", 0, strValue)))
                                    Else
                                        ' Convert.ChangeType uses the current culture, so numbers
                                        ' and dates read back as written only when that culture
                                        ' matches the one in effect when the getter ran.
                                        objValue = Convert.ChangeType(strValue, ptype)
                                    End If
                                    propInfo.SetValue(Me, objValue, Nothing)
                                End If
                            Catch
                            End Try
                        End If
                    Next
                End If
            End Set
        End Property

#End Region

    End Class
End Namespace
