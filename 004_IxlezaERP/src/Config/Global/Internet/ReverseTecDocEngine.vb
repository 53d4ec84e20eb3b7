' Holds the title, description and content heading of the engine page that ReverseTree exposes as
' Engine, each as a SortedList with one string per Languages key. The class stores no values
' itself: every accessor goes through the base Configuration's localized-string getter or setter
' with a number from 8110934 to 8110936. Those numbers sit between the reverse model block and the
' reverse construction group block.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

    ''' <summary>
    ''' Reverse Engine catalog page
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class ReverseTecDocEngine
        Inherits Configuration(Of ReverseTecDocEngine)

        ''' <summary>
        ''' Title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Titulek stránky")>
        <Category("TecDoc Engine")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Title() As SortedList(Of Languages, String)
            Get
                ' The category "TecDoc Engine" is the same as TecDocEngine's, so the grid tells
                ' the two sets apart only by the parent node they appear under.
                Return GetValueLocalizedString(8110934)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                ' Keep this number the same as the getter's, as every property pair in these
                ' classes does.
                SetValueLocalizedString(8110934, Value)
            End Set
        End Property

        ''' <summary>
        ''' Description of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Popis stránky")>
        <Category("TecDoc Engine")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Description() As SortedList(Of Languages, String)
            Get
                ' SortedList allows one entry per key, so each language holds at most one
                ' description.
                Return GetValueLocalizedString(8110935)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110935, Value)
            End Set
        End Property

        ''' <summary>
        ''' Content title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nadpis stránky")>
        <Category("TecDoc Engine")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ContentTitle() As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110936)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110936, Value)
            End Set
        End Property
    End Class
End Namespace
