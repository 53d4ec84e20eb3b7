' Holds the full-text search settings as typed properties over the Configuration(Of FullText)
' store: which engine is used, change tracking, which languages and product codes the index
' generator covers, and how many e-shop results are returned. Each getter reads by a numeric
' identifier with a fallback, and enum properties are stored as their integer values. The
' supported-language list is tied to the default language, which in turn falls back to the country
' options' default language.
Imports System.ComponentModel
Imports System.Security
Imports Ixleza.ERP.Config.Global.Localization
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Encryption

Namespace Config.Global.Catalogs
Public Class FullText
    Inherits Configuration(Of FullText)

    <DisplayName("Full text mode")> 'name shown in configuration table
    <Description("Used fulltext engine.")> 'description shown in configuration table
    <System.ComponentModel.ReadOnly(False)>
    Public Property Mode As FullTextMode
        Get
            ' The mode is kept as the integer enum value, so the gap between 0 and 14 matters: any
            ' other stored number yields an unnamed FullTextMode value. Microsoft_Engine is
            ' returned when nothing is stored.
            Return GetValueInteger(109129, FullTextMode.Microsoft_Engine)
        End Get
        Set(value As FullTextMode)
            SetValueInteger(109129, value)
        End Set
    End Property

    Public Property ChangeTrackerEnabled() As Boolean
        Get
            Return GetValueBoolean(109130, False)
        End Get
        Set(ByVal value As Boolean)
            SetValueBoolean(109130, value)
        End Set
    End Property

    <Browsable(True)>
    <CustomEditor(CustomEditors.MultiLanguagePropertyEditor)>
    <CustomConverter(CustomConverters.MultiLanguagePropertyConverter)>
    <DisplayName("Podporované jazyky")>
    <Category("Generátor indexu")>
    <Description("(při změně hodnoty je potřeba zahrnutí změn generovat index znovu)")>
    Public Property SupportedLanguages As List(Of NSCore.Culture.Languages)
        Get
            ' The returned list always contains the default language: if the stored list lacks it,
            ' it is appended, so a stored list holding one other language comes back with two
            ' entries. Only the returned list changes; the store is updated only when the setter
            ' runs.
            Dim languageList As List(Of NSCore.Culture.Languages) = GetValueLanguageList(109139)
            If Not languageList.Contains(Configuration(Of FullText).O.DefaultLanguage) Then languageList.Add(FullText.O.DefaultLanguage)
            Return languageList
        End Get
        Set(ByVal value As List(Of NSCore.Culture.Languages))
            SetValueLanguageList(109139, value)
        End Set
    End Property

    <Browsable(True)>
    <CustomEditor(CustomEditors.LanguagePropertyEditor)>
    <CustomConverter(CustomConverters.LanguagePropertyConverter)>
    <DisplayName("Výchozí jazyk")>
    <Category("Generátor indexu")>
    <Description("(při změně hodnoty je potřeba zahrnutí změn generovat index znovu)")>
    Public Property DefaultLanguage As NSCore.Culture.Languages
        Get
            ' With nothing stored here, the default comes from CountryOptions, so changing the
            ' country setting moves the full-text default until a value is saved under this
            ' identifier.
            Return GetValueInteger(109140, Configuration(Of CountryOptions).O.DefaultLanguage)
        End Get
        Set(ByVal value As NSCore.Culture.Languages)
            SetValueInteger(109140, value)
        End Set
    End Property

    <DisplayName("Zahrnout katalogové číslo")>
    <Category("Generátor indexu")>
    <Description("(při změně hodnoty je potřeba zahrnutí změn generovat index znovu)")>
    Public Property IncludeProductCode() As Boolean
        Get
            Return GetValueBoolean(109151, False)
        End Get
        Set(ByVal value As Boolean)
            SetValueBoolean(109151, value)
        End Set
    End Property

    <DisplayName("Zahrnout číslo TecDOC")>
    <Category("Generátor indexu")>
    <Description("(při změně hodnoty je potřeba zahrnutí změn generovat index znovu)")>
    Public Property IncludeTecDocCode() As Boolean
        Get
            Return GetValueBoolean(109152, False)
        End Get
        Set(ByVal value As Boolean)
            SetValueBoolean(109152, value)
        End Set
    End Property

    <DisplayName("Omezit výsledky hledání fulltextem v eshopu")>
    <Category("Uživatelské prostředí")>
    <Description("Omezit výsledky hledání fulltextm v eshopu na zadaný počet řádků (0=neomezovat)")>
    Public Property LimitFulltextResults() As Integer
        Get
            ' 500 applies only when nothing is stored; any stored value, including 0 or a negative
            ' number, is returned unchanged, so readers must apply the 0 = unlimited rule
            ' themselves.
            Return GetValueInteger(8110518, 500)
        End Get
        Set(ByVal value As Integer)
            SetValueInteger(8110518, value)
        End Set
    End Property

    Public Enum FullTextMode
        Microsoft_Engine = 0
        Ixleza_Engine = 14
    End Enum

End Class
End Namespace
