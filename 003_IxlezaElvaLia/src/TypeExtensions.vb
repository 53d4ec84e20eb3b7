' Provides lenient conversions from text to numbers, booleans and dates, in which null or
' unparsable input yields a default instead of an exception. It also has substring and
' character-filter helpers, spelling of numbers in Czech words, ISO 7064 check characters,
' byte-size and SQL literal formatting, and text watermarking of images. NumberToWord peels off
' magnitude groups and hands each group count to a Get* helper. Counts of ten or more send those
' helpers back into NumberToWord. Option Strict Off allows the implicit narrowing used throughout,
' for example assigning a rounded Double to Integer or a String to Long.
Option Strict Off
Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.CompilerServices

Public Module TypeExtensions

    ''' <summary>
    ''' Reverse String
    ''' </summary>
    <Extension()> _
    Public Function Reverse(ByVal value As String) As String
        ' Reverses UTF-16 code units one by one. A null value throws at ToCharArray.
        Dim arr As Char() = value.ToCharArray()
        Array.Reverse(arr)
        Return New [String](arr)
    End Function

    <Extension()> _
    Public Function IsNumeric(ByVal Value As String) As Boolean
        If Value Is Nothing Then Return False
        If Value Is DBNull.Value Then Return False

        Dim NumericValue = CType(0, Object)

        ' Spaces, dots and commas are removed before parsing, so "1 234,56" is tested as "123456"
        ' and counts as numeric.
        Dim NumericString = Value.Replace(" ", "").Replace(".", "").Replace(",", "")

        ' Hex parsing runs first with the current culture, so letter-only text such as "ff" or
        ' "ABC" also returns True. The later parses admit signs and exponents, for example "-5" or
        ' "1e5". Only the Boolean result matters; the parsed value is discarded.
        If Int32.TryParse(NumericString, Globalization.NumberStyles.HexNumber, Nothing, NumericValue) Then Return True
        If Int64.TryParse(NumericString, NumericValue) Then Return True
        If Int32.TryParse(NumericString, NumericValue) Then Return True
        If Decimal.TryParse(NumericString, NumericValue) Then Return True
        If Double.TryParse(NumericString, NumericValue) Then Return True

        Return False

    End Function

    <Extension()> _
    Public Function NxSplit(ByVal Value As String, ByVal Separator As String) As String()
        ' For Nothing this returns a one-element array holding "", the same shape that "".Split
        ' gives, so callers can read index 0 without a null check.
        If Value Is Nothing Then Return New String() {""}
        If Value Is DBNull.Value Then Return New String() {""}
        Return Value.Split(New String() {Separator}, StringSplitOptions.None)
    End Function

    <Extension()> _
    Public Function NxSplit(ByVal Value As String, ByVal Separator As String, ByVal Options As StringSplitOptions) As String()
        If Value Is Nothing Then Return New String() {""}
        If Value Is DBNull.Value Then Return New String() {""}
        Return Value.Split(New String() {Separator}, Options)
    End Function

    <Extension()> _
    Public Function [ToString](ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        If Value Is DBNull.Value Then Return ""
        Return Value
    End Function

    <Extension()> _
    Public Function Left(ByVal Value As String, ByVal Len As Integer) As String
        If Value.Length = 0 Then Return ""
        If Value.Length >= Len Then Return Value.Substring(0, Len)
        Return Value
    End Function

    <Extension()> _
    Public Function Right(ByVal Value As String, ByVal Len As Integer) As String
        If Value.Length = 0 Then Return ""
        If Value.Length >= Len Then Return Value.Substring(Value.Length - Len, Len)
        Return Value
    End Function

    ''' <summary>
    ''' Returns True/False
    ''' </summary>
    <Extension()> _
    Public Function ToBoolean(ByVal value As String) As Boolean
        If value Is Nothing Then Return False
        If value Is DBNull.Value Then Return False
        If value = "True" Then Return True
        If value = "False" Then Return False
        Dim b = 0
        If Integer.TryParse(value, b) Then
            Return b = 1
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' value.ToInt32()
    ''' </summary>
    <Extension()> _
    Public Function ToInt32(ByVal value As String) As Integer
        If value Is Nothing Then Return 0
        If value Is DBNull.Value Then Return 0
        Dim dbl = 0.0
        If Double.TryParse(value, dbl) Then
            Dim inte = 0
            If Integer.TryParse(value, inte) Then
                Return inte
            Else
                Return Math.Round(dbl, 0)
            End If
        Else
            Return 0
        End If
    End Function

    <Extension()> _
    Public Function ToInt32(ByVal value As String, ByVal DefaultValue As Integer) As Integer
        If value Is Nothing Then Return DefaultValue
        If value Is DBNull.Value Then Return DefaultValue
        Dim dbl = 0.0
        If Double.TryParse(value, dbl) Then
            Dim inte = 0
            If Integer.TryParse(value, inte) Then
                Return inte
            Else
                Return Math.Round(dbl, 0)
            End If
        Else
            Return DefaultValue
        End If
    End Function

    <Extension()> _
    Public Function ToInt32WithTruncating(ByVal value As String) As Integer
        If value Is Nothing Then Return 0
        If value Is DBNull.Value Then Return 0
        Dim dbl = 0.0
        If Double.TryParse(value, dbl) Then
            Dim inte = 0
            If Integer.TryParse(value, inte) Then
                Return inte
            Else
                Return CInt(Fix(dbl))
            End If
        Else
            Return 0
        End If
    End Function

    <Extension()> _
    Public Function ToInt32WithoutRounding(ByVal value As String) As Integer
        If value Is Nothing Then Return 0
        If value Is DBNull.Value Then Return 0
        Dim inte = 0
        If Integer.TryParse(value, inte) Then
            Return inte
        Else
            Return 0
        End If
    End Function

    <Extension()> _
    Public Function ToInt64WithRounding(ByVal value As String) As Long
        If value Is Nothing Then Return 0
        If value Is DBNull.Value Then Return 0
        Dim dbl = 0.0
        If Double.TryParse(value, dbl) Then
            Dim lng = 0L
            If Long.TryParse(value, lng) Then
                Return lng
            Else
                Return Math.Round(dbl, 0)
            End If
        Else
            Return 0
        End If
    End Function

    <Extension()> _
    Public Function ToInt64WithTruncating(ByVal value As String) As Long
        If value Is Nothing Then Return 0
        If value Is DBNull.Value Then Return 0
        Dim dbl = 0.0
        If Double.TryParse(value, dbl) Then
            Dim lng = 0L
            If Long.TryParse(value, lng) Then
                Return lng
            Else
                Return CLng(Fix(dbl))
            End If
        Else
            Return 0
        End If
    End Function

    <Extension()> _
    Public Function ToInt64WithoutRounding(ByVal value As String) As Long
        If value Is Nothing Then Return 0
        If value Is DBNull.Value Then Return 0
        Dim lng = 0L
        If Long.TryParse(value, lng) Then
            Return lng
        Else
            Return 0L
        End If
    End Function


    <Extension()> _
    Public Function ToDouble(ByVal value As String) As Double
        If value Is Nothing Then Return 0
        If value Is DBNull.Value Then Return 0
        Dim dbl = 0.0
        If Double.TryParse(value, dbl) Then
            Return dbl
        Else
            Return 0
        End If
    End Function

    <Extension()> _
    Public Function ToDouble(ByVal value As String, ByVal DefaultValue As Double) As Double
        If value Is Nothing Then Return DefaultValue
        If value Is DBNull.Value Then Return DefaultValue
        Dim dbl = 0.0
        If Double.TryParse(value, dbl) Then
            Return dbl
        Else
            Return DefaultValue
        End If
    End Function

    ''' <summary>
    ''' Vyextrahuje z <paramref name="SourceString"/> číslice a znak "+" pokud nalezne; jinak ""
    ''' </summary>
    <Extension> _
    Public Function ExtractPhoneNumber(ByVal SourceString As String) As String
        Try
            SourceString = SourceString.Trim()
            If SourceString.Length > 0 Then
                Dim i As Int32 = 0
                Dim ur As String = ""
                For i = 0 To SourceString.Length - 1
                    If SourceString(i).ToString = "+" Or Int32.TryParse(SourceString(i).ToString, 0) Then
                        ur = ur & SourceString(i).ToString
                    End If
                Next i
                Return ur
            End If
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Vyextrahuje z <paramref name="SourceString"/> čísla, "." a ","; jinak ""
    ''' </summary>
    <Extension> _
    Public Function ExtractNumbers(ByVal SourceString As String, Optional ByVal CharToAscii As Boolean = False) As String
        Try
            Dim ur As String = ""
            If SourceString.Trim = "" Then
                Return ""
            End If
            Dim i As Int32
            For i = 0 To SourceString.Length - 1
                Dim k As Double = 0
                If Double.TryParse(SourceString.Substring(i, 1), k) Or SourceString.Substring(i, 1) = "." Or SourceString.Substring(i, 1) = "," Then
                    ur = ur & SourceString.Substring(i, 1)
                Else
                    Try
                        If CharToAscii = True Then
                            Dim Bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(SourceString.Substring(i, 1))
                            ur = ur & Bytes(0)
                        End If
                    Catch
                    End Try
                End If
            Next i
            Return ur
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Vyextrahuje z <paramref name="Value"/> pouze [a..z][A..Z][0..9]
    ''' </summary>
    <Extension> _
    Public Function NxNormalize(ByVal Value As String) As String
        Return If(Value.Trim.Length > 0, NxNormalize(Value, False, 0), "")
    End Function

    ''' <summary>
    ''' Vyextrahuje z <paramref name="Value"/> pouze [a..z][A..Z][0..9][" "]
    ''' </summary>
    <Extension> _
    Public Function NxNormalize(ByVal Value As String, ByVal LeaveSpace As Boolean) As String
        Return If(Value.Trim.Length > 0, NxNormalize(Value, LeaveSpace, 0), "")
    End Function

    ''' <summary>
    ''' Vyextrahuje z <paramref name="Value"/> pouze [a..z][A..Z][0..9][" "]; ořízne <paramref name="Value"/> na <paramref name="MaxLen"/>
    ''' </summary>
    <Extension> _
    Public Function NxNormalize(ByVal Value As String, ByVal LeaveSpace As Boolean, ByVal MaxLen As Integer) As String
        If Value.Trim.Length > 0 Then
            If LeaveSpace = False Then
                Value = Value.Replace(" ", "")
            End If
            Dim ReturnString As String = System.Text.RegularExpressions.Regex.Replace(Value.ToString().Normalize(System.Text.NormalizationForm.FormD), "[^A-Za-z 0-9]*", String.Empty).Trim()
            If MaxLen > 0 Then
                Return Left(ReturnString, MaxLen)
            Else
                Return ReturnString
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Převede číslo na slovo
    ''' </summary>
    <Extension> _
    Public Function NumberToWord(ByVal Number As String) As String
        Return NumberToWord(Number, " ")
    End Function

    <Extension> _
    Public Function NumberToWord(ByVal Number As String, ByVal Desetiny_Separator As String) As String
        If Number.Contains(".") Then
            Number = Number.Replace(".", ",")
        End If

        ' cislo_destin_numeric is a String. It holds the CLng result as text and is compared
        ' numerically with 0 later, through the Option Strict Off conversions.
        Dim ucisla As Long = 0, cislo_destin As String = "0", cislo_destin_numeric As String = 0.ToString
        If Number.Contains(",") Then
            Dim el() As String = Number.Split(",")
            ' Non-numeric text in the integer part throws during this implicit String-to-Long
            ' conversion.
            ucisla = el(0)
            cislo_destin = el(1).PadRight(2, "0").Substring(0, 2)
            cislo_destin_numeric = CLng(el(1).PadRight(2, "0").Substring(0, 2))
        Else
            ucisla = Number
        End If

        Dim cislo_out As String = ""
        If ucisla >= 1000000000000 Then
            cislo_out &= " " & GetBiliony(ucisla \ 1000000000000)
            ucisla = ucisla - ((ucisla \ 1000000000000) * 1000000000000)
        End If
        If ucisla >= 1000000000 Then
            cislo_out &= " " & GetMiliardy(ucisla \ 1000000000)
            ucisla = ucisla - ((ucisla \ 1000000000) * 1000000000)
        End If
        If ucisla >= 1000000 Then
            cislo_out &= " " & GetMiliony(ucisla \ 1000000)
            ucisla = ucisla - ((ucisla \ 1000000) * 1000000)
        End If
        If ucisla >= 1000 Then
            cislo_out &= " " & GetTisice(ucisla \ 1000)
            ucisla = ucisla - ((ucisla \ 1000) * 1000)
        End If
        If ucisla >= 100 Then
            cislo_out &= " " & GetSta(ucisla \ 100)
            ucisla = ucisla - ((ucisla \ 100) * 100)
        End If
        If ucisla >= 20 Then
            cislo_out &= " " & GetDesitky(ucisla \ 10)
            ucisla = ucisla - ((ucisla \ 10) * 10)
        End If
        If ucisla > 0 Then
            cislo_out &= " " & GetJednotky(ucisla)
            ucisla = 0
        End If

        ' Each group is prefixed with a space, and the helpers for counts of ten or more add their
        ' own space, so doubled spaces are collapsed here.
        Dim ReturnValue = cislo_out.Replace("  ", " ").Trim
        If cislo_destin_numeric > 0 Then
            ReturnValue &= Desetiny_Separator & cislo_destin & "/100"
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Counts 1 to 9 use fixed phrases whose noun form agrees with the count. A count of 10 or more
    ''' is spelled recursively and followed by the genitive plural, so 25 gives "Dvacet Pět
    ''' Biliónů". The caller never passes 0.
    ''' </summary>
    Private Function GetBiliony(ByVal Pocet As Long) As String
        Dim out As String = ""
        If Pocet >= 10 Then
            out = out & NumberToWord(Pocet) & " "
        End If
        Select Case Pocet
            Case 1 : out = out & "Jeden Bilión"
            Case 2 : out = out & "Dva Bilióny"
            Case 3 : out = out & "Tři Bilióny"
            Case 4 : out = out & "Čtyři Bilióny"
            Case 5 : out = out & "Pět Biliónů"
            Case 6 : out = out & "Šest Biliónů"
            Case 7 : out = out & "Sedm Biliónů"
            Case 8 : out = out & "Osm Biliónů"
            Case 9 : out = out & "Devět Biliónů"
            Case Else : out = out & "Biliónů"
        End Select
        Return out
    End Function

    ''' <summary>
    ''' Works the same way as GetBiliony for the billions group. For example, 12 gives "Dvanáct
    ''' Miliard".
    ''' </summary>
    Private Function GetMiliardy(ByVal Pocet As Long) As String
        Dim out As String = ""
        If Pocet >= 10 Then
            out = out & NumberToWord(Pocet) & " "
        End If
        Select Case Pocet
            Case 1 : out = out & "Jedna Miliarda"
            Case 2 : out = out & "Dvě Miliardy"
            Case 3 : out = out & "Tři Miliardy"
            Case 4 : out = out & "Čtyři Miliardy"
            Case 5 : out = out & "Pět Miliard"
            Case 6 : out = out & "Šest Miliard"
            Case 7 : out = out & "Sedm Miliard"
            Case 8 : out = out & "Osm Miliard"
            Case 9 : out = out & "Devět Miliard"
            Case Else : out = out & "Miliard"
        End Select
        Return out
    End Function

    ''' <summary>
    ''' Works the same way as GetBiliony for the millions group, with counts up to 999 spelled
    ''' recursively.
    ''' </summary>
    Private Function GetMiliony(ByVal Pocet As Long) As String
        Dim out As String = ""
        If Pocet >= 10 Then
            out = out & NumberToWord(Pocet) & " "
        End If
        Select Case Pocet
            Case 1 : out = out & "Jeden Milión"
            Case 2 : out = out & "Dva Milióny"
            Case 3 : out = out & "Tři Milióny"
            Case 4 : out = out & "Čtyři Milióny"
            Case 5 : out = out & "Pět Miliónů"
            Case 6 : out = out & "Šest Miliónů"
            Case 7 : out = out & "Sedm Miliónů"
            Case 8 : out = out & "Osm Miliónů"
            Case 9 : out = out & "Devět Miliónů"
            Case Else : out = out & "Miliónů"
        End Select
        Return out
    End Function

    ''' <summary>
    ''' Works the same way as GetBiliony for the thousands group. For example, 999 gives "Devět Set
    ''' Devadesát Devět Tisíc".
    ''' </summary>
    Private Function GetTisice(ByVal Pocet As Long) As String
        Dim out As String = ""
        If Pocet >= 10 Then
            out = out & NumberToWord(Pocet) & " "
        End If
        Select Case Pocet
            Case 1 : out = out & "Jeden Tisíc"
            Case 2 : out = out & "Dva Tisíce"
            Case 3 : out = out & "Tři Tisíce"
            Case 4 : out = out & "Čtyři Tisíce"
            Case 5 : out = out & "Pět Tisíc"
            Case 6 : out = out & "Šest Tisíc"
            Case 7 : out = out & "Sedm Tisíc"
            Case 8 : out = out & "Osm Tisíc"
            Case 9 : out = out & "Devět Tisíc"
            Case Else : out = out & "Tisíc"
        End Select
        Return out
    End Function

    ''' <summary>
    ''' Called only with 1 to 9, because NumberToWord passes a remainder below 1000 divided by 100.
    ''' </summary>
    Private Function GetSta(ByVal Pocet As Long) As String
        Select Case Pocet
            Case 1 : Return "Jedno Sto"
            Case 2 : Return "Dvě Sta"
            Case 3 : Return "Tři Sta"
            Case 4 : Return "Čtyři Sta"
            Case 5 : Return "Pět Set"
            Case 6 : Return "Šest Set"
            Case 7 : Return "Sedm Set"
            Case 8 : Return "Osm Set"
            Case 9 : Return "Devět Set"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' NumberToWord calls this only for values of 20 or more, so Pocet is 2 to 9. Values from 10 to
    ''' 19 are handled by GetJednotky.
    ''' </summary>
    Private Function GetDesitky(ByVal Pocet As Long) As String
        Select Case Pocet
            Case 1 : Return "Deset"
            Case 2 : Return "Dvacet"
            Case 3 : Return "Třicet"
            Case 4 : Return "Čtyřicet"
            Case 5 : Return "Padesát"
            Case 6 : Return "Šedesát"
            Case 7 : Return "Sedmdesát"
            Case 8 : Return "Osmdesát"
            Case 9 : Return "Devadesát"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Covers 1 to 19, so the teens have their own single words.
    ''' </summary>
    Private Function GetJednotky(ByVal Pocet As Long) As String
        Select Case Pocet
            Case 1 : Return "Jedna"
            Case 2 : Return "Dva"
            Case 3 : Return "Tři"
            Case 4 : Return "Čtyři"
            Case 5 : Return "Pět"
            Case 6 : Return "Šest"
            Case 7 : Return "Sedm"
            Case 8 : Return "Osm"
            Case 9 : Return "Devět"
            Case 10 : Return "Deset"
            Case 11 : Return "Jedenáct"
            Case 12 : Return "Dvanáct"
            Case 13 : Return "Třináct"
            Case 14 : Return "Čtrnáct"
            Case 15 : Return "Patnáct"
            Case 16 : Return "Šestnáct"
            Case 17 : Return "Sedmnáct"
            Case 18 : Return "Osmnáct"
            Case 19 : Return "Devatenáct"
        End Select
        Return ""
    End Function

    Public Enum ControlCharType
        Modulo36 = 1
        Modulo10 = 2
    End Enum

    <Extension()> _
    Public Function GetControlChar(ByVal InputString As String, ByVal Type As ControlCharType) As String
        Dim ControlChar As String = ""

        Select Case Type
            Case ControlCharType.Modulo36, ControlCharType.Modulo10
                ' Modulo10 runs the same steps with 10 in place of 36 (ISO 7064 MOD 11,10) and
                ' gives one digit.
                Dim kontr As Integer
                Dim lMODUL As Integer = If(Type = ControlCharType.Modulo10, 10, 36)
                Dim lValue As Integer = lMODUL

                For kontr = 1 To InputString.Length
                    Dim x As Integer = ToInt32(InputString.Substring(kontr - 1, 1))
                    lValue = lValue + x

                    If (lValue > lMODUL) Then
                        lValue = lValue - lMODUL
                    End If

                    lValue = lValue * 2

                    If (lValue > lMODUL) Then
                        lValue = lValue - lMODUL - 1
                    End If

                Next kontr

                ' The loop leaves a value between 1 and M, so this gives 1..M, and M is then
                ' written as 0.
                lValue = lMODUL + 1 - lValue

                If (lValue = lMODUL) Then
                    lValue = 0
                End If

                ' The result is a single number from 0 to 35, so at most one Replace matches: 10
                ' to 35 become A to Z, and for example 12 becomes "C".
                ControlChar = lValue.ToString.Replace("10", "A").Replace("11", "B").Replace("12", "C").Replace("13", "D").Replace("14", "E").Replace("15", "F").Replace("16", "G").Replace("17", "H").Replace("18", "I").Replace("19", "J").Replace("20", "K").Replace("21", "L").Replace("22", "M").Replace("23", "N").Replace("24", "O").Replace("25", "P").Replace("26", "Q").Replace("27", "R").Replace("28", "S").Replace("29", "T").Replace("30", "U").Replace("31", "V").Replace("32", "W").Replace("33", "X").Replace("34", "Y").Replace("35", "Z")
        End Select

        Return ControlChar
    End Function

    <Extension()> _
    Public Function RemoveHTML(text As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(text, "<.*?>", String.Empty)
    End Function

    <Extension()> _
    Public Function AddSpacesAroundCharacter(value As String, ch As Char) As String
        Dim result As String = ""
        For index As Integer = 0 To value.Length - 1
            If value(index) = ch Then
                If index > 0 AndAlso value(index - 1) <> " " Then
                    result &= " "
                End If
                result &= value(index)
                If index < value.Length - 1 AndAlso value(index + 1) <> " " Then
                    result &= " "
                End If
            Else
                result &= value(index)
            End If
        Next
        Return result
    End Function

    <Extension()> _
    Public Function FormatBytes(value As Long) As String
        ' The decimal separator follows the current culture.
        Dim _KB As Double = value / 1024
        If _KB <= 1000 Then
            Return _KB.ToString("#0.00") & " KB"
        ElseIf (_KB > 1000) And (_KB <= 1000000) Then
            Return (_KB / 1024).ToString("#0.00") & " MB"
        ElseIf (_KB > 1000000) Then
            Return (_KB / 1024 / 1024).ToString("#0.00") & " GB"
        End If
        Return value.ToString
    End Function

    <Extension()> _
    Public Function SQLDouble(value As Double) As String
        If (Double.IsNaN(value) Or Double.IsPositiveInfinity(value) Or Double.IsNegativeInfinity(value) Or Double.IsInfinity(value)) Then
            Return "0"
        Else
            Dim ret = value.ToString.Replace(" ", "")
            If (ret.Contains(".") Or ret.Contains(",")) = True Then
                Return ret.Replace(",", ".")
            Else
                Return ret.Replace(",", ".")
            End If
        End If
    End Function

    <Extension()> _
    Public Function SQLDouble(value As Double?) As String
        If (Double.IsNaN(value.Value) Or Double.IsPositiveInfinity(value.Value) Or Double.IsNegativeInfinity(value.Value) Or Double.IsInfinity(value.Value)) Then
            Return "0"
        Else
            Dim ret = value.ToString.Replace(" ", "")
            If (ret.Contains(".") Or ret.Contains(",")) = True Then
                Return ret.Replace(",", ".")
            Else
                Return ret.Replace(",", ".")
            End If
        End If
    End Function

    <Extension()> _
    Public Function ToDate(ByVal d As Object) As Date
        Return ToDate(d, CType(Nothing, Date))
    End Function

    <Extension()> _
    Public Function ToDate(ByVal d As Object, ByVal DefaultValue As DateTime) As Date
        'Neumím zjistít datum co není v daném jazyce, v razor šablonách se ukládají do SQL jako culture-independent
        If d Is Nothing Then Return DefaultValue
        If d Is DBNull.Value Then Return DefaultValue

        ' A boxed DateTime is returned as is. Strings must exactly match one of the SQLPatterns
        ' under the invariant culture. Every other type, and any string that does not match, gives
        ' DefaultValue.
        If TypeOf d Is DateTime Then
            Return d
        ElseIf TypeOf d Is String Then
            Dim buffer As Date
            If Date.TryParseExact(d, SQLClient.Utils.DateTime.SQLPatterns, DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None, buffer) Then
                Return buffer
            Else
                Return DefaultValue
            End If
        Else
            Return DefaultValue
        End If
    End Function

    <Extension> _
    Public Function FormatDate(ByVal value As DateTime, Optional ByVal f As Culture.DateTimeFormat = Culture.DateTimeFormat.LongDateTime) As String
        Return Culture.DateTime.Format(value, f)
    End Function

    ''' <summary>
    ''' Přidá na Zadanou Bitmap vodoznak textem
    ''' </summary>
    <Extension> _
    Public Function AddWatermark(ByVal Value As System.Drawing.Image, ByVal Text As String) As System.Drawing.Image
        Return AddWatermark(Value, Text, 128)
    End Function

    ''' <summary>
    ''' Draws onto the image object that was passed in and returns that same reference, so the
    ''' caller's image is changed in place. A Nothing image or whitespace-only text returns the
    ''' input untouched. Errors from Graphics.FromImage or Color.FromArgb, for example an indexed
    ''' pixel format or an opacity outside 0 to 255, are rethrown to the caller.
    ''' </summary>
    Public Function AddWatermark(ByVal Value As System.Drawing.Image, ByVal Text As String, ByVal Opacity As Integer) As System.Drawing.Image

        Dim rtnImg As System.Drawing.Image = Value

        Try
            ' Concatenating with "" turns a Nothing text into "" before the Trim.
            Text = (Text & "").ToString.Trim()

            If Text.Length > 0 Then

                If Value IsNot Nothing Then

                    Using objGr As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(rtnImg)

                    objGr.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
                    objGr.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

                    Using objSF As New Drawing.StringFormat()
                    objSF.Alignment = Drawing.StringAlignment.Center
                    objSF.LineAlignment = Drawing.StringAlignment.Center
                    objSF.FormatFlags = Drawing.StringFormatFlags.NoWrap

                    ' The text is centred in this rectangle and NoWrap keeps it on one line, so
                    ' text wider than the image is clipped at the edges.
                    Dim ImgRect As New Drawing.Rectangle(0, 0, rtnImg.Width - 1, rtnImg.Height - 1)

                    Using objFont As New System.Drawing.Font("Arial", 24, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point), _
                    objBrush As New Drawing.SolidBrush(Drawing.Color.FromArgb(Opacity, Drawing.Color.White))
                    objGr.DrawString(Text, objFont, objBrush, ImgRect, objSF)
                    End Using
                    End Using
                    End Using

                End If

            End If

            Return rtnImg

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The number as an SQL literal; see SQLClient.Utils.Numeric.ToSQLFormat.
    ''' </summary>
    <Extension()> _
    Public Function ToSQLFormat(ByVal num As Double) As String
        Return SQLClient.Utils.Numeric.ToSQLFormat(num)
    End Function

    <Extension()> _
    Public Function ToSQLFormat(ByVal num As Integer) As String
        Return SQLClient.Utils.Numeric.ToSQLFormat(num)
    End Function

    <Extension()> _
    Public Function ToSQLFormat(ByVal num As Single) As String
        Return SQLClient.Utils.Numeric.ToSQLFormat(num)
    End Function

    <Extension()> _
    Public Function ToSQLFormat(ByVal num As Double, ByVal RoundDigits As Integer) As String
        Return SQLClient.Utils.Numeric.ToSQLFormat(num, RoundDigits)
    End Function

    ''' <summary>
    ''' The date as an SQL literal; see SQLClient.Utils.DateTime.ToSQLDate.
    ''' </summary>
    <Extension()> _
    Public Function ToSQLDate(ByVal d As Date) As String
        Return SQLClient.Utils.DateTime.ToSQLDate(d)
    End Function

End Module
