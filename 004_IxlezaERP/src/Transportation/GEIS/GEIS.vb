' Gathers shared GEIS helpers. They look up a route by country and postal code, read per-transport
' and per-contact settings from the database, and format values into fixed-width text fields.
' GetRouten_Trasa reads the two route tables filled by the DeliveryRoutes importers. Every
' database helper here logs its exceptions and returns a fallback value instead of throwing.
Imports Ixleza.ERP.Transportation.GEIS
Imports System.Reflection
Imports Ixleza.ERP.Errors
Imports System.Globalization
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Newtonsoft
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web

Namespace Transportation.GEIS
Public Class GEIS

    ''' <summary>
    ''' UNION merges both route tables, so identical rows count once, and KodZeme is matched with
    ''' LIKE, where % or _ in the argument act as wildcards. Non-numeric PSC_OD becomes 0 and
    ''' non-numeric PSC_DO a very large bound, leaving that side of the range open. Only the first
    ''' row read is used, with no ORDER BY; no match or any error gives depot 000 and route 0000.
    ''' </summary>
    Public Shared Function GetRouten_Trasa(ByVal KodZeme As String, ByVal PSC As String) As RouteData
        Using sqlCom As New SQLCommand
            Dim ReturnDataTable As RouteData = New RouteData
            Try
                Dim sqlCommandText As String = "SELECT * FROM ( SELECT CisloDepa, DorucovaciTrasa, CASE WHEN ISNUMERIC(PSC_OD) = 1 THEN CAST(PSC_OD AS INT) ELSE 0 END as PSCOD, CASE WHEN ISNUMERIC(PSC_DO) = 1 THEN CAST(PSC_DO AS INT) ELSE 9999999999 END as PSCDO FROM ( SELECT * FROM DOPRAVA_Routen_Trasy_GEIS_Export WITH (NOLOCK) UNION SELECT * FROM DOPRAVA_Routen_Trasy_GEIS_Vnitro WITH (NOLOCK) ) VsechnyDATA WHERE KodZeme Like '" & KodZeme.ToUpper.Replace("'", "''") & "' ) ZEME "

                ' A PSC that is not an integer adds no postal filter, so any route of the country
                ' may be returned; with PSC 11000, a row with PSC_OD 10000 and PSC_DO 19999
                ' matches.
                If Integer.TryParse(PSC, 0) Then
                    sqlCommandText &= " WHERE PSCOD  <= " & PSC.ToInt32() & " AND PSCDO  >=  " & PSC.ToInt32()
                End If

                sqlCom.CommandText = sqlCommandText

                If sqlCom.Read Then
                    ' Left-pads with zeros: depot 12 becomes 012 and route 7 becomes 0007.
                    ReturnDataTable.CisloDepa = sqlCom.Reader("CisloDepa").ToString.Trim.PadLeft(3, "0")
                    ReturnDataTable.DorucovaciTrasa = sqlCom.Reader("DorucovaciTrasa").ToString.Trim.PadLeft(4, "0")
                Else
                    ReturnDataTable.CisloDepa = "000"
                    ReturnDataTable.DorucovaciTrasa = "0000"
                End If

                Return ReturnDataTable
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                ReturnDataTable.CisloDepa = "000"
                ReturnDataTable.DorucovaciTrasa = "0000"
                Return ReturnDataTable
            End Try
        End Using
    End Function

#Region "Service Methods"
    ''' <summary>
    ''' Gives an empty string on any error.
    ''' </summary>
    Public Shared ReadOnly Property GEIS_SvozPSC(ByVal IDDoprava As Integer) As String
        Get
            Using sqlCommand As New SQLCommand
                Try
                    sqlCommand.CommandText = "SELECT GEIS_PSC_Svoz FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                    Return sqlCommand.ScalarString()
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return ""
                End Try
            End Using
        End Get
    End Property

    Public Shared ReadOnly Property GEIS_SvozStat(ByVal IDDoprava As Integer) As String
        Get
            Using sqlCommand As New SQLCommand
                Try
                    sqlCommand.CommandText = "SELECT GEIS_Stat_Svoz FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                    Dim ReturnString As String = ""
                    ReturnString = sqlCommand.ScalarString
                    ' Blank or whitespace-only values fall back to CZ, the same value returned on
                    ' error.
                    If ReturnString.Trim.Length = 0 Then
                        ReturnString = "CZ"
                    End If
                    Return ReturnString
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return "CZ"
                End Try
            End Using
        End Get
    End Property
#End Region

#Region "Service Methods - Parcel"

    ''' <summary>
    ''' Blank input returns a single space rather than an empty string. Tabs and line breaks are
    ''' removed first. Then every character outside the code-point ranges A–Ž and a–ž, space, digits
    ''' and . , - / ! @ # $ % &amp; ( ) is dropped, so a plus sign, for example, disappears.
    ''' </summary>
    Public Shared Function GetNormalizedString(ByVal Input As String) As String
        If Input.Trim.Length = 0 Then Return " "
        Input = Input.Replace(vbTab, "").Replace(vbCr, "").Replace(vbLf, "")
        Return RegularExpressions.Regex.Replace(Input, "[^A-Ža-ž 0-9.,\-/!@#$%&()]", String.Empty).Trim
    End Function

    ''' <summary>
    ''' Pads on the right to MaxLenght and cuts longer text to it: Parcel with 8 gives Parcel plus
    ''' two spaces, and Delivery with 3 gives Del.
    ''' </summary>
    Public Shared Function GetStringFormated_Parcel_AN(ByVal input As String, ByVal MaxLenght As Integer) As String
        input = GetNormalizedString(input)
        input = input.PadRight(MaxLenght, " ")
        If MaxLenght < input.Trim.Length Then
            Return input.Substring(0, MaxLenght)
        Else
            Return input
        End If
    End Function

    ''' <summary>
    ''' Left-pads with zeros and keeps the rightmost MaxLenght characters: 7 with 4 gives 0007, and
    ''' 12345 with 3 gives 345. Blank input becomes all zeros, because the single space from
    ''' GetNormalizedString is trimmed.
    ''' </summary>
    Public Shared Function GetStringFormated_Parcel_CC(ByVal input As String, ByVal MaxLenght As Integer) As String
        input = GetNormalizedString(input).Trim
        input = input.PadLeft(MaxLenght, "0")
        If MaxLenght < input.Trim.Length Then
            Return input.Substring(input.Length - MaxLenght, MaxLenght)
        Else
            Return input
        End If
    End Function

    Public Shared Function GetStringFormated_Parcel_KD(ByVal input As DateTime) As String
        Return input.ToString("yyyyMMdd")
    End Function

    ''' <summary>
    ''' Treats both . and , as the decimal mark, formats two decimals and removes the mark, so 12,5
    ''' with 8 gives 00001250. Text that does not parse, including a value with both marks such as
    ''' 1.234,5, gives zero, and a result longer than MaxLenght is not cut.
    ''' </summary>
    Public Shared Function GetStringFormated_Parcel_FP(ByVal input As String, ByVal MaxLenght As Integer) As String
        input = GetNormalizedString(input)
        Dim currentSeparator = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim Price As Double
        Double.TryParse(input.Replace(".", currentSeparator).Replace(",", currentSeparator), Price)
        Return Price.ToString("#0.00").ToString.Replace(currentSeparator, "").PadLeft(MaxLenght, "0")
    End Function

    Public Shared Function GetEmptyStringFormated_Parcel(ByVal Lenght As Integer) As String
        Return "".PadRight(Lenght, " ")
    End Function

    ''' <summary>
    ''' Removes all spaces, then pads or cuts as GetStringFormated_Parcel_AN does: AB 12 C with 8
    ''' gives AB12C plus three spaces.
    ''' </summary>
    Public Shared Function GetStringFormated_Parcel_TC(ByVal input As String, ByVal MaxLenght As Integer) As String
        input = GetNormalizedString(input)
        If input.Contains(" ") Then input = input.Replace(" ", "")
        input = input.PadRight(MaxLenght, " ")
        If MaxLenght < input.Trim.Length Then
            Return input.Substring(0, MaxLenght)
        Else
            Return input
        End If
    End Function

    ''' <summary>
    ''' Needs exactly 11 characters after trimming and returns -1 otherwise, or when a conversion
    ''' throws. Positions 1, 3 … 11 weigh 3 and the rest weigh 1; 1 is added, and the result is 10
    ''' minus that sum modulo 10. For 12345678901: 26×3 + 20 + 1 = 99, 99 mod 10 = 9, so the check
    ''' digit is 1.
    ''' </summary>
    Public Shared Function GetTrackingNumberControlChar(ByVal TrackingNumber As String) As Integer
        Try
            If TrackingNumber.Trim.Length <> 11 Then Return -1
            TrackingNumber = TrackingNumber.Trim

            Dim Number1 As Integer = TrackingNumber.Substring(0, 1).ToInt32()
            Dim Number2 As Integer = TrackingNumber.Substring(1, 1).ToInt32()
            Dim Number3 As Integer = TrackingNumber.Substring(2, 1).ToInt32()
            Dim Number4 As Integer = TrackingNumber.Substring(3, 1).ToInt32()
            Dim Number5 As Integer = TrackingNumber.Substring(4, 1).ToInt32()
            Dim Number6 As Integer = TrackingNumber.Substring(5, 1).ToInt32()
            Dim Number7 As Integer = TrackingNumber.Substring(6, 1).ToInt32()
            Dim Number8 As Integer = TrackingNumber.Substring(7, 1).ToInt32()
            Dim Number9 As Integer = TrackingNumber.Substring(8, 1).ToInt32()
            Dim Number10 As Integer = TrackingNumber.Substring(9, 1).ToInt32()
            Dim Number11 As Integer = TrackingNumber.Substring(10, 1).ToInt32()

            Dim ControlChar As Integer = 10 - (((Number1 + Number3 + Number5 + Number7 + Number9 + Number11) * 3 + Number2 + Number4 + Number6 + Number8 + Number10 + 1) Mod 10)
            'ZACHYTA BUG PRI KTEROM NGPSS VRACEL CISLICKO ROVNE NULE => 10
            If ControlChar = 10 Then Return 0
            Return ControlChar
        Catch ex As Exception
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Months 1–12 map to the letters a–l; any other value, including 0, gives a, the same as
    ''' January.
    ''' </summary>
    Public Shared Function GetMonthMark(ByVal Month As Integer) As String
        Select Case Month
            Case 1
                Return "a"
            Case 2
                Return "b"
            Case 3
                Return "c"
            Case 4
                Return "d"
            Case 5
                Return "e"
            Case 6
                Return "f"
            Case 7
                Return "g"
            Case 8
                Return "h"
            Case 9
                Return "i"
            Case 10
                Return "j"
            Case 11
                Return "k"
            Case 12
                Return "l"
            Case Else
                Return "a"
        End Select
    End Function
#End Region

#Region "SMS Avizo"
    ''' <summary>
    ''' A NULL GEIS_D12 reads as False, while the SMS and telephone flags below treat NULL as 1,
    ''' that is True; all three return False on error.
    ''' </summary>
    Public Shared ReadOnly Property GEIS_UseD12(ByVal IDKontakt As Integer) As Boolean
        Get
            Using sqlCommand As New SQLCommand
                Try
                    sqlCommand.CommandText = "SELECT ISNULL(GEIS_D12,0) as UseD12" & vbTab & " FROM SYSTEM_Kontakty WITH (NOLOCK) WHERE ID=" & IDKontakt
                    Return sqlCommand.ScalarBoolean
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Using
        End Get
    End Property

    Public Shared ReadOnly Property GEIS_UseSMSAvizo(ByVal IDKontakt As Integer) As Boolean
        Get
            Using sqlCommand As New SQLCommand
                Try
                    sqlCommand.CommandText = "SELECT ISNULL(GEIS_SMSAvizo,1) as UseSMS" & vbTab & " FROM SYSTEM_Kontakty WITH (NOLOCK) WHERE ID=" & IDKontakt
                    Return sqlCommand.ScalarBoolean
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Using
        End Get
    End Property

    Public Shared ReadOnly Property GEIS_UseTelAvizo(ByVal IDKontakt As Integer) As Boolean
        Get
            Using sqlCommand As New SQLCommand
                Try
                    sqlCommand.CommandText = "SELECT ISNULL(GEIS_TelAvizo,1) as UseTel" & vbTab & " FROM SYSTEM_Kontakty WITH (NOLOCK) WHERE ID=" & IDKontakt
                    Return sqlCommand.ScalarBoolean
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Using
        End Get
    End Property
#End Region
End Class
End Namespace
