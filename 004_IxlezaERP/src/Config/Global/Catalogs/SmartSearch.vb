' Keeps the settings for the SmartSearch web service as typed properties over the Configuration(Of
' SmartSearch) store: its authorization token, its address and the default language of its
' interface.
Imports System.ComponentModel
Imports Ixleza.ERP.Config.Global.Localization
Imports Ixleza.ElvaLia

Namespace Config.Global.Catalogs
Public Class SmartSearch
    Inherits Configuration(Of SmartSearch)

    ''' <summary>
    ''' PasswordPropertyText only masks the token in a property grid; the getter and setter pass the
    ''' string through unchanged.
    ''' </summary>
    <PasswordPropertyText(True)>
    <DisplayName("Autorizační token")>
    <Category("")>
    <Description("")>
    Public Property AuthorizationToken() As String
        Get
            Return GetValueString(700101000, "")
        End Get
        Set(ByVal value As String)
            SetValueString(700101000, value)
        End Set
    End Property

    <DisplayName("Adresa WS")>
    <Category("")>
    <Description("Adresa webové služby, hostující slučbu Ixleza.SmartSearch")>
    Public Property WSAddress() As String
        Get
            Return GetValueString(700101001, "")
        End Get
        Set(ByVal value As String)
            SetValueString(700101001, value)
        End Set
    End Property

    <Browsable(True)>
    <CustomEditor(CustomEditors.LanguagePropertyEditorWithDefault)>
    <CustomConverter(CustomConverters.LanguagePropertyConverterWithDefault)>
    <DisplayName("Výchozí jazyk")>
    <Category("Uživatelské rozhraní")>
    <Description("Volba 'Výchozí jazyk' = použije se aktuální jazyk systému")>
    Public Property DefaultLanguage() As NSCore.Culture.Languages
        Get
            ' When nothing is stored, the getter returns -1 cast to Languages. Per the
            ' description, the default choice means the system's current language, so readers must
            ' map -1 to that.
            Return GetValueInteger(700101002, -1)
        End Get
        Set(ByVal value As NSCore.Culture.Languages)
            SetValueInteger(700101002, value)
        End Set
    End Property

End Class
End Namespace
