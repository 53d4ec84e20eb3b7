Namespace Entities.Seo

    ''' <summary>
    ''' Single-language form of Tags. The date placeholders are computed on read rather than stored.
    ''' </summary>
    <Serializable> _
    Public Class CurrentLanguageTags

        ''' <summary>
        ''' [[Eshop]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Eshop As String

        ''' <summary>
        ''' [[Company]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Company As String

        ''' <summary>
        ''' [[Sep]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Sep As String

        ''' <summary>
        ''' [[Sep2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Sep2 As String

        ''' <summary>
        ''' [[Email]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Email As String

        ''' <summary>
        ''' [[Email2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Email2 As String

        ''' <summary>
        ''' [[Phone]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Phone As String

        ''' <summary>
        ''' [[Phone2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Phone2 As String

        ''' <summary>
        ''' [[Street]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Street As String

        ''' <summary>
        ''' [[Street2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Street2 As String

        ''' <summary>
        ''' [[Address]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Address As String

        ''' <summary>
        ''' [[Address2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Address2 As String

        ''' <summary>
        ''' [[City]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property City As String

        ''' <summary>
        ''' [[City2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property City2 As String

        ''' <summary>
        ''' [[ZipCode]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property ZipCode As String

        ''' <summary>
        ''' [[Region]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Region As String

        ''' <summary>
        ''' [[Region2]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Region2 As String

        ''' <summary>
        ''' [[CurrentYear]]
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property CurrentYear As String
            Get
                ' Read from Date.Now, in local time, on every access. With no backing field it is
                ' not serialized, so a deserialized copy shows the date it is read on.
                Return Date.Now.Year.ToString
            End Get
        End Property

        ''' <summary>
        ''' [[CurrentDay]]
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property CurrentDay As String
            Get
                ' Not zero-padded, so the 5th gives "5", not "05". Each property reads the clock
                ' separately, so values read across midnight can come from different days.
                Return Date.Now.Day.ToString
            End Get
        End Property

        ''' <summary>
        ''' [[CurrentMonth]]
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property CurrentMonth As String
            Get
                ' Also unpadded, so March gives "3". CurrentMonthName is set separately and is not
                ' kept in step with this value.
                Return Date.Now.Month.ToString
            End Get
        End Property

        ''' <summary>
        ''' [[CurrentMonthName]]
        ''' </summary>
        ''' <remarks></remarks>
        Public Property CurrentMonthName As String

        ''' <summary>
        ''' Created with the instance, so it is never Nothing unless replaced.
        ''' </summary>
        Public Property CustomVariable As New CurrentLanguageCustomVariable

    End Class

End Namespace
