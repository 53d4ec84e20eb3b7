Imports Ixleza.ElvaLia.Culture

Namespace Entities.Seo

    ''' <summary>
    ''' Per-language values for the [[Name]] placeholders given in each summary. CurrentLanguageTags
    ''' holds the same set as plain strings for one language. SortedList keeps its entries ordered
    ''' by Languages value, not by insertion order.
    ''' </summary>
    <Serializable> _
    Public Class Tags

        ''' <summary>
        ''' [[Eshop]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Eshop As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Company]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Company As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Sep]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Sep As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Sep2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Sep2 As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Email]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Email As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Email2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Email2 As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Phone]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Phone As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Phone2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Phone2 As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Street]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Street As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Street2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Street2 As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Address]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Address As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Address2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Address2 As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[City]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property City As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[City2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property City2 As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[ZipCode]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property ZipCode As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Region]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Region As SortedList(Of Languages, String)

        ''' <summary>
        ''' [[Region2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Region2 As SortedList(Of Languages, String)

        ''' <summary>
        ''' This is the only member created with the instance. The language lists above stay Nothing
        ''' until assigned.
        ''' </summary>
        Public Property CustomVariable As New CustomVariable

    End Class

End Namespace
