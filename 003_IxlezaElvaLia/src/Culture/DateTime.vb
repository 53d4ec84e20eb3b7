Imports System.Globalization
Imports System.Threading

Namespace Culture
''' <summary>
''' Date and time patterns of the current thread culture, and the conversion of stored values to
''' dates.
''' </summary>
Public Class DateTime

    Public Shared ReadOnly Property LongDate As String
        Get
            Return Thread.CurrentThread.CurrentCulture.DateTimeFormat.LongDatePattern
        End Get
    End Property

    Public Shared ReadOnly Property ShortDate As String
        Get
            Return Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        End Get
    End Property

    Public Shared ReadOnly Property LongTime As String
        Get
            Return Thread.CurrentThread.CurrentCulture.DateTimeFormat.LongTimePattern
        End Get
    End Property

    Public Shared ReadOnly Property ShortTime As String
        Get
            Return Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern
        End Get
    End Property

    Public Shared ReadOnly Property LongDateTime As String
        Get
            Return ShortDate & " " & LongTime
        End Get
    End Property

    Public Shared ReadOnly Property ShortDateTime As String
        Get
            Return ShortDate & " " & ShortTime
        End Get
    End Property

    Public Shared Function Format(ByVal value As Date, ByVal f As DateTimeFormat) As String
        Select Case f
            Case DateTimeFormat.LongDate : Return value.ToString(LongDate)
            Case DateTimeFormat.ShortDate : Return value.ToString(ShortDate)
            Case DateTimeFormat.LongTime : Return value.ToString(LongTime)
            Case DateTimeFormat.ShortTime : Return value.ToString(ShortTime)
            Case DateTimeFormat.ShortDateTime : Return value.ToString(ShortDateTime)
            Case Else : Return value.ToString(LongDateTime)
        End Select
    End Function

    ''' <summary>
    ''' Dates stay as they are; other values are read as text in the current culture. Nothing,
    ''' DBNull and text that is no date give the default Date value.
    ''' </summary>
    Public Shared Function ToDate(ByVal d As Object) As Date
        If d Is Nothing OrElse d Is DBNull.Value Then Return Nothing
        If TypeOf d Is Date Then Return CDate(d)
        Dim buffer As Date
        If Date.TryParse(d.ToString, Thread.CurrentThread.CurrentCulture, DateTimeStyles.None, buffer) Then Return buffer
        Return Nothing
    End Function

    ''' <summary>
    ''' Text is read with the given patterns under the invariant culture; anything else that is not
    ''' a date gives DefaultValue.
    ''' </summary>
    Public Shared Function ToDate(ByVal d As Object, ByVal DefaultValue As Date, ByVal Patterns As String()) As Date
        If d Is Nothing OrElse d Is DBNull.Value Then Return DefaultValue
        If TypeOf d Is Date Then Return CDate(d)
        Dim buffer As Date
        If Date.TryParseExact(d.ToString, Patterns, DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None, buffer) Then Return buffer
        Return DefaultValue
    End Function

End Class
End Namespace
