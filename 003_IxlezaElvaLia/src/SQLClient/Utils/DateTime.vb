' Converts values into quoted date literals for SQL text and into display strings, turning missing
' or unconvertible input into a null marker instead of an error. SQLPattern fixes the
' day.month.year layout used in the literals, and SQLPatterns lists the current culture's patterns
' first and then fixed day-month-year forms with and without time.
Imports System.Threading

Namespace SQLClient.Utils

Public Class DateTime

    Public Shared ReadOnly Property SQLPattern As String
        Get
            Return "dd.MM.yyyy HH:mm:ss"
        End Get
    End Property

    ''' <summary>
    ''' Pole možných datumových kódů NS. Používá se při kontrolách vstupních dat a při konverzi Import/Export 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property SQLPatterns As String()
        Get
            Return {
                Thread.CurrentThread.CurrentCulture.DateTimeFormat.LongDatePattern & " " & Thread.CurrentThread.CurrentCulture.DateTimeFormat.LongTimePattern,
                Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern & " " & Thread.CurrentThread.CurrentCulture.DateTimeFormat.LongTimePattern,
                Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern & " " & Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern,
                "dd.MM.yyyy HH:mm:ss",
                "d.M.yyyy H:mm:ss",
                "dd.MM.yyyy",
                "d.M.yyyy"
                }
        End Get
    End Property

    Public Shared Function ToSQLDate(d As Object) As String
        Try
            ' Nothing, DBNull, a date on 1 January of year 1 and anything CDate cannot convert all
            ' give the unquoted text Null.
            If d Is Nothing Then Return "Null"
            If d Is DBNull.Value Then Return "Null"
            Dim dt As Date = CDate(d)
            If dt.Year = 1 And dt.Month = 1 And dt.Day = 1 Then Return "Null"
            Return "'" & dt.ToString(SQLPattern) & "'"
        Catch
            Return "Null"
        End Try
    End Function

    Public Shared Function ToSQLDate(d As Object, BeginDay As Boolean) As String
        Return ToSQLDate(d, BeginDay, "Null")
    End Function

    Public Shared Function ToSQLDate(d As Object, BeginDay As Boolean, NullValue As String) As String
        Try
            If d Is Nothing Then Return NullValue
            If d Is DBNull.Value Then Return NullValue
            Dim dt As Date = CDate(d)
            ' Unlike the single-argument overload, any date in year 1 counts as empty here, not
            ' just its first day.
            If dt.Year = 1 Then Return NullValue
            ' The time part is discarded: BeginDay gives the day's 00:00:00 and otherwise
            ' 23:59:59, so a pair of calls can bound a whole-day range.
            If BeginDay Then
                Return "'" & dt.ToString("dd.MM.yyyy 00:00:00") & "'"
            Else
                Return "'" & dt.ToString("dd.MM.yyyy 23:59:59") & "'"
            End If
        Catch
            Return NullValue
        End Try
    End Function

    Public Shared Function ToStringDate(d As Object, NullText As String) As String
        Return ToStringDate(d, Culture.DateTime.LongDateTime, NullText)
    End Function

    Public Shared Function ToStringDate(d As Object, Format As String, NullText As String) As String
        Try
            ' Nothing, DBNull and values CDate rejects all return NullText; a Format the date
            ' cannot be written with also ends in the catch.
            If d IsNot Nothing Then
                If d IsNot DBNull.Value Then Return CDate(d).ToString(Format)
                Return NullText
            End If
            Return NullText
        Catch
            Return NullText
        End Try
    End Function

End Class

End Namespace
