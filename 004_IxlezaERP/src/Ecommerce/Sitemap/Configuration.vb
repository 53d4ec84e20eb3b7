' Holds settings grouped under "Ostatní" and "FTP" as properties decorated for display and editing
' in a property grid: a site URL and version, a per-file product count, export switches and
' minimum dates, a URL language, a branch, extra user files and FTP connection details. The XML
' property uses reflection to write every other public property as an attribute of one
' SitemapConfiguration element, and to restore them the same way. Any newly added public property
' therefore joins the stored XML automatically. Two properties sit on backing fields and carry
' custom editor and converter attributes; the rest are auto-properties with initial defaults.
Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia.Culture

Namespace Ecommerce.Sitemap

    Public Class Configuration
        Inherits ConfigurationBase

        ''' <summary>
        ''' Backing fields for the two custom-edited properties. The branch starts at -1, the same
        ''' default as ID, until something assigns it.
        ''' </summary>
        Dim iURLLanguage As Ixleza.ElvaLia.Culture.Languages = Ixleza.ElvaLia.Culture.Languages.cs
        Dim iWebBranch As Integer = -1

        ''' <summary>
        ''' ReadOnly(True) affects only the property grid. The auto-property still has a public
        ''' setter, so the XML setter restores ID like any other value.
        ''' </summary>
        <System.ComponentModel.ReadOnly(True),
         System.ComponentModel.DisplayName("ID"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property ID As Integer = -1

        <System.ComponentModel.DisplayName("URL e-shopu"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property EshopURL As String = ""

        <System.ComponentModel.DisplayName("Verze e-shopu"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property EshopVersion As Ixleza.ERP.Ecommerce.Version = Ixleza.ERP.Ecommerce.Version._NA

        ''' <summary>
        ''' Default number of products per file. Nothing in this class checks that the value is
        ''' positive.
        ''' </summary>
        <System.ComponentModel.DisplayName("Počet produktů na soubor"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property AmountOfProductsPerFile As Integer = 50000

        <System.ComponentModel.DisplayName("Exportovat jen produkty se stavem na pobočce nebo u dodavatele"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property ExportOnlyWithStock As Boolean = True

        <System.ComponentModel.DisplayName("Exportovat strom TecDoc"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property ExportTecDocTree As Boolean = False

        <System.ComponentModel.DisplayName("Exportovat uni díly"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property ExportUniDily As Boolean = False

        <System.ComponentModel.DisplayName("Minimální datum aktualizace (produkty)"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property DateOfProducts As Date = New Date(2000, 1, 1)

        <System.ComponentModel.DisplayName("Minimální datum aktualizace (články)"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property DateOfPosts As Date = New Date(2000, 1, 1)

        <System.ComponentModel.DisplayName("Jazyk exportované URL adresy"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description(""),
         Config.CustomEditor(CustomEditors.LanguagePropertyEditor),
         Config.CustomConverter(CustomConverters.LanguagePropertyConverter)>
        Public Property URLLanguage As Ixleza.ElvaLia.Culture.Languages
            Get
                Return iURLLanguage
            End Get
            Set(ByVal value As Ixleza.ElvaLia.Culture.Languages)
                iURLLanguage = value
            End Set
        End Property

        <System.ComponentModel.DisplayName("Středisko pro eshop"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description(""),
         Config.CustomEditor(CustomEditors.BranchSelectorEditor),
         Config.CustomConverter(CustomConverters.BranchSelectorConverter)>
        Public Property WebBranch As Integer
            Get
                Return iWebBranch
            End Get
            Set(ByVal value As Integer)
                iWebBranch = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as one semicolon-separated string, so it travels through the XML as a single
        ''' attribute and is not split here.
        ''' </summary>
        <System.ComponentModel.DisplayName("Uživatelské soubory sitemapy (oddělené středníkem)"),
         System.ComponentModel.Category("Ostatní"),
         System.ComponentModel.Description("")>
        Public Property UserFiles As String = ""

        <System.ComponentModel.DisplayName("Server"),
         System.ComponentModel.Category("FTP"),
         System.ComponentModel.Description("")>
        Public Property FTPServer As String = ""

        <System.ComponentModel.DisplayName("Port"),
         System.ComponentModel.Category("FTP"),
         System.ComponentModel.Description("")>
        Public Property FTPPort As Integer = 21

        <System.ComponentModel.DisplayName("Přihlašovací jméno"),
         System.ComponentModel.Category("FTP"),
         System.ComponentModel.Description("")>
        Public Property FTPLogin As String = ""

        <System.ComponentModel.DisplayName("Heslo"),
         System.ComponentModel.Category("FTP"),
         System.ComponentModel.Description("")>
        Public Property FTPPassword As String = ""

        <System.ComponentModel.DisplayName("Vzdálená složka"),
         System.ComponentModel.Category("FTP"),
         System.ComponentModel.Description("")>
        Public Property FTPRemoteDir As String = ""

        <System.ComponentModel.DisplayName("Pasivní režim"),
         System.ComponentModel.Category("FTP"),
         System.ComponentModel.Description("")>
        Public Property FTPPassive As Boolean = False

        <System.ComponentModel.DisplayName("SSL Režim"),
         System.ComponentModel.Category("FTP"),
         System.ComponentModel.Description("")>
        Public Property FTPSSL As Boolean = False

        ''' <summary>
        ''' Browsable(False) keeps the serialized form out of the property grid. Both accessors skip
        ''' this property by name, so it never serializes itself.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Property XML As String
            Get
                Dim lDocument As New System.Xml.XmlDocument
                Dim lAttribute As System.Xml.XmlAttribute
                Dim lAttributeValue As String = ""

                Dim lElement As System.Xml.XmlElement = lDocument.CreateElement("SitemapConfiguration")

                ' GetProperties returns every public property, including any inherited from
                ' ConfigurationBase, so those become attributes too. The reader looks attributes
                ' up by name, so attribute order does not matter.
                For Each lPropertyInfo As System.Reflection.PropertyInfo In Me.GetType.GetProperties
                    If lPropertyInfo.Name.ToString <> "XML" Then
                        lAttributeValue = lPropertyInfo.Name.ToString
                        lAttribute = lDocument.CreateAttribute(lAttributeValue)
                        ' Dates are written in the current culture's format, and ChangeType later
                        ' parses them with the current culture. Date values are restored only when
                        ' reading happens under a culture that accepts that format.
                        lAttribute.Value = CStr(lPropertyInfo.GetValue(Me, Nothing))
                        lElement.Attributes.Append(lAttribute)
                    End If
                Next

                lDocument.AppendChild(lElement)
                ' InnerXml yields just the element with no declaration, for example
                ' <SitemapConfiguration ID="-1" EshopURL="" FTPPort="21" ... />.
                Return lDocument.InnerXml
            End Get
            Set(ByVal value As String)
                Dim lType As Type 'Datový typ vlastnosti
                Dim lValue As String 'Hodnota zjištěná ze XML
                Dim lConvertedValue As Object 'Hodnota převedená na práslušný datový typ

                ' An empty string leaves every property at its current value. Length is read
                ' directly, so value must not be Nothing.
                If value.Length > 0 Then
                    Dim lDocument As New System.Xml.XmlDocument
                    ' Clearing XmlResolver stops the document from resolving external resources,
                    ' such as DTD references, while the string is loaded.
                    lDocument.XmlResolver = Nothing
                    lDocument.InnerXml = value
                    For Each lPropertyInfo As System.Reflection.PropertyInfo In Me.GetType.GetProperties
                        If lPropertyInfo.Name.ToString <> "XML" Then
                            ' Each property is restored on its own. A missing attribute
                            ' (Attributes returns Nothing, so .Value throws) or a failed
                            ' conversion lands in the empty Catch and leaves only that property
                            ' unchanged. This lets XML saved before a property existed still load.
                            Try
                                lType = lPropertyInfo.PropertyType
                                lValue = lDocument.SelectSingleNode("SitemapConfiguration").Attributes(lPropertyInfo.Name.ToString).Value
                                lConvertedValue = Nothing
                                ' Enums go through Enum.Parse because Convert.ChangeType cannot
                                ' turn a string into an enum. Enum.Parse accepts either a member
                                ' name or a numeric string.
                                If lType.IsEnum Then
                                    lConvertedValue = [Enum].Parse(lType, lValue)
                                Else
                                    ' ChangeType handles the remaining String, Integer, Boolean
                                    ' and Date properties. For example, attribute "True" becomes
                                    ' Boolean True and "21" becomes Integer 21 for FTPPort.
                                    lConvertedValue = Convert.ChangeType(lValue, lType)
                                End If
                                lPropertyInfo.SetValue(Me, lConvertedValue, Nothing)
                            Catch
                            End Try
                        End If
                    Next
                End If
            End Set
        End Property

    End Class

End Namespace
