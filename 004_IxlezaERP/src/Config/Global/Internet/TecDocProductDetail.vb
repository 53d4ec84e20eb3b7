' Holds the product detail page's title, description and content heading as per-language strings
' and is exposed through TecDocPersonalVehicle.ProductDetail. Each property forwards get and set
' to the base Configuration's localized-string methods with 8110616, 8110617 or 8110618. These are
' the last numbers of the block that starts at 8110601 in TecDocManufacturer, and none of these
' classes is a reverse counterpart of this page.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

    ''' <summary>
    ''' Like the other page classes, this class passes itself as Configuration's type argument, so
    ''' Configuration(Of TecDocProductDetail).Inherit belongs to its own base.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class TecDocProductDetail
        Inherits Configuration(Of TecDocProductDetail)

        ''' <summary>
        ''' Title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Titulek stránky")>
        <Category("TecDoc product detail")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Title() As SortedList(Of Languages, String)
            Get
                ' The title carries the same Czech label as the other page titles but sits under
                ' its own category, "TecDoc product detail".
                Return GetValueLocalizedString(8110616)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110616, Value)
            End Set
        End Property

        ''' <summary>
        ''' Description of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Popis stránky")>
        <Category("TecDoc product detail")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property Description() As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110617)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                SetValueLocalizedString(8110617, Value)
            End Set
        End Property

        ''' <summary>
        ''' Content title of page
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nadpis stránky")>
        <Category("TecDoc product detail")>
        <Description("")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property ContentTitle() As SortedList(Of Languages, String)
            Get
                Return GetValueLocalizedString(8110618)
            End Get
            Set(ByVal Value As SortedList(Of Languages, String))
                ' The setter hands the list over unchanged, so a null or empty Value reaches the
                ' base as it is.
                SetValueLocalizedString(8110618, Value)
            End Set
        End Property
    End Class
End Namespace
