' Holds three per-language texts, the title, description and content heading, for the engine page
' that TecDocPersonalVehicle exposes as Engine. Each accessor goes straight to the base
' Configuration's GetValueLocalizedString or SetValueLocalizedString with its fixed number,
' 8110607 to 8110609, so the class itself keeps no data. These numbers fall between TecDocModel's
' 8110604 to 8110606 and TecDocConstructionGroup's 8110610 to 8110612.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

    ''' <summary>
    ''' Engine catalog page
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class TecDocEngine
        Inherits Configuration(Of TecDocEngine)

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
                ' The grid shows this as "Titulek stránky" under "TecDoc Engine", the same label
                ' and category that ReverseTecDocEngine uses.
                Return GetValueLocalizedString(8110607)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110607, Value)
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
                Return GetValueLocalizedString(8110608)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                ' The setter and getter both pass 8110608 and must stay paired.
                SetValueLocalizedString(8110608, Value)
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
                Return GetValueLocalizedString(8110609)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                ' ContentTitle uses the same localized-string editor and converter as the other
                ' two properties, so the grid edits all three alike.
                SetValueLocalizedString(8110609, Value)
            End Set
        End Property

    End Class

End Namespace
