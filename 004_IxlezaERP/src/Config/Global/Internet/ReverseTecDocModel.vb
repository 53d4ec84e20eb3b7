' Provides the model page's title, description and content heading to ReverseTree through its
' read-only Model property, with one string per Languages value. The class declares no fields:
' each getter and setter hands a fixed number, 8110931 to 8110933, to the base Configuration's
' localized-string helpers. The grid presents the three properties with Czech labels under the
' "TecDoc Model" category, which TecDocModel uses as well.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

    ''' <summary>
    ''' Model catalog page
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class ReverseTecDocModel
        Inherits Configuration(Of ReverseTecDocModel)

        ''' <summary>
        ''' Title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Titulek stránky")>
        <Category("TecDoc Model")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Title() As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110931)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                ' The setter takes the whole list and hands it on as a single value, and this
                ' class offers no way to set one language on its own.
                SetValueLocalizedString(8110931, Value)
            End Set
        End Property

        ''' <summary>
        ''' Description of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Popis stránky")>
        <Category("TecDoc Model")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Description() As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110932)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110932, Value)
            End Set
        End Property

        ''' <summary>
        ''' Content title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nadpis stránky")>
        <Category("TecDoc Model")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ContentTitle() As SortedList(Of Languages, String)
            Get
                ' ContentTitle takes the third number of this class, one past Description's
                ' 8110932.
                Return GetValueLocalizedString(8110933)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110933, Value)
            End Set
        End Property

    End Class

End Namespace
