' Holds the HTML fragments that describe one cross-referenced part: name, usage numbers, image,
' attributes and warnings, plus an optional GroupID. The two constructors differ only in whether
' GroupID is supplied. Both start the two replacement-number fields as empty strings, which
' callers can fill in later through their public setters.
Imports System.Text.Json.Serialization

Namespace Entities

    ''' <summary>
    ''' Инструкция: Харесваме възможно най-малко DTOs, така че отговори, които връщат само текст, нека се третират като Entities, например този:
    ''' </summary>
    <Serializable>
    Public Class GetTecDocCrossDataResponse

        ''' <summary>
        ''' Stays 0 when the five-argument constructor is used, because that constructor never
        ''' assigns it.
        ''' </summary>
        Public Property GroupID As Integer

        Public Property NameHTMLContent As String

        Public Property UsageNumbersHTMLContent As String

        ''' <summary>
        ''' Neither constructor has a parameter for the two replacement-number fields, and each sets
        ''' them to empty strings, so they are not Nothing unless a caller assigns Nothing later.
        ''' </summary>
        Public Property ReplacedByNumbersContent As String

        Public Property ReplacedNumbersContent As String

        Public Property ImageHTMLContent As String

        Public Property AttributesHTMLContent As String

        Public Property TecDocWarningsHTMLContent As String

        Public Sub New(nameHTMLContent As String, usageNumbersHTMLContent As String, imageHTMLContent As String, attributesHTMLContent As String, tecDocWarningsHTMLContent As String)
            Me.NameHTMLContent = nameHTMLContent
            Me.UsageNumbersHTMLContent = usageNumbersHTMLContent
            Me.ImageHTMLContent = imageHTMLContent
            Me.AttributesHTMLContent = attributesHTMLContent
            Me.TecDocWarningsHTMLContent = tecDocWarningsHTMLContent
            Me.ReplacedByNumbersContent = ""
            Me.ReplacedNumbersContent = ""
        End Sub

        ''' <summary>
        ''' Same as the five-argument constructor, except it also records the group identifier.
        ''' </summary>
        Public Sub New(groupID As Integer, nameHTMLContent As String, usageNumbersHTMLContent As String, imageHTMLContent As String, attributesHTMLContent As String, tecDocWarningsHTMLContent As String)
            Me.GroupID = groupID
            Me.NameHTMLContent = nameHTMLContent
            Me.UsageNumbersHTMLContent = usageNumbersHTMLContent
            Me.ImageHTMLContent = imageHTMLContent
            Me.AttributesHTMLContent = attributesHTMLContent
            Me.TecDocWarningsHTMLContent = tecDocWarningsHTMLContent
            Me.ReplacedByNumbersContent = ""
            Me.ReplacedNumbersContent = ""
        End Sub

    End Class

End Namespace
