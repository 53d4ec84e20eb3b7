' Configures the manufacturer page that ReverseTree exposes as Manufacturer with three
' per-language strings: title, description and content heading. All three properties read and
' write through the base Configuration's GetValueLocalizedString and SetValueLocalizedString,
' passing 8110928, 8110929 and 8110930. These numbers open a consecutive block that continues in
' ReverseTecDocModel, ReverseTecDocEngine, ReverseTecDocConstructionGroup and
' ReverseTecDocProducts, the same order in which ReverseTree declares them.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

    ''' <summary>
    ''' Manufacturers catalog page
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class ReverseTecDocManufacturer
        Inherits Configuration(Of ReverseTecDocManufacturer)

        ''' <summary>
        ''' Title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Titulek stránky")>
        <Category("TecDoc Manufacturer")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Title() As SortedList(Of Languages, String)
            Get
                ' The grid edits this list with the LocalizedStringEditor and converts it with the
                ' LocalizedStringConverter named in the attributes above.
                Return GetValueLocalizedString(8110928)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110928, Value)
            End Set
        End Property

        ''' <summary>
        ''' Description of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Popis stránky")>
        <Category("TecDoc Manufacturer")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Description() As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110929)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110929, Value)
            End Set
        End Property

        ''' <summary>
        ''' Content title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nadpis stránky")>
        <Category("TecDoc Manufacturer")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ContentTitle() As SortedList(Of Languages, String)
            Get
                ' ReverseTecDocModel.Title already passes 8110931, the next number after this
                ' block, so a fourth property here would share that number with it.
                Return GetValueLocalizedString(8110930)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110930, Value)
            End Set
        End Property

    End Class

End Namespace
