Imports Ixleza.ElvaLia.Culture

Namespace Entities.Seo

    ''' <summary>
    ''' No list is created here. Each stays Nothing until assigned, so readers must check it before
    ''' looking up a language.
    ''' </summary>
    <Serializable> _
    Public Class SeoInformationObject
        ''' <summary>
        ''' Obsahuje vykreslovaný title z cache pre Universal Parts BS
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Title As SortedList(Of Languages, String)

        ''' <summary>
        ''' Obsahuje vykreslovaný Description z cache pre Universal Parts BS
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Description As SortedList(Of Languages, String)

        Public Property ParametersTitle As SortedList(Of Languages, String)

        Public Property OENumbersTitle As SortedList(Of Languages, String)

        Public Property CarApplicationsTitle As SortedList(Of Languages, String)

    End Class

End Namespace
