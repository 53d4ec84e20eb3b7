' Keeps the products page's title, description and content heading for
' TecDocPersonalVehicle.Products, each as a SortedList of strings keyed by Languages. The class
' has no fields: its getters and setters call the base Configuration's GetValueLocalizedString and
' SetValueLocalizedString with 8110613, 8110614 and 8110615. These numbers sit between
' TecDocConstructionGroup's 8110610 to 8110612 and TecDocProductDetail's 8110616 to 8110618.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

    ''' <summary>
    ''' Products catalog page
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class TecDocProducts
        Inherits Configuration(Of TecDocProducts)

        ''' <summary>
        ''' Title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Titulek stránky")>
        <Category("TecDoc products")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Title() As SortedList(Of Languages, String)
            Get
                ' ReverseTecDocProducts has the same label and category but uses 8110940, so the
                ' grid tells the two apart only by their parent node.
                Return GetValueLocalizedString(8110613)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110613, Value)
            End Set
        End Property

        ''' <summary>
        ''' Description of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Popis stránky")>
        <Category("TecDoc products")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Description() As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110614)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                ' The getter and setter must keep passing the same 8110614.
                SetValueLocalizedString(8110614, Value)
            End Set
        End Property

        ''' <summary>
        ''' Content title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nadpis stránky")>
        <Category("TecDoc products")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ContentTitle() As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110615)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                ' The grid edits this list with LocalizedStringEditor and uses the converter named
                ' above.
                SetValueLocalizedString(8110615, Value)
            End Set
        End Property

    End Class

End Namespace
