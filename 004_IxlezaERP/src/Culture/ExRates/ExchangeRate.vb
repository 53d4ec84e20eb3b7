Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.Culture.ExRates
Imports Ixleza.ElvaLia.SQLClient
Imports System.Runtime.CompilerServices
Imports Ixleza.ElvaLia

Namespace Culture.ExRates
    ''' <summary>
    ''' Poskytuje nástroje pro operaci s devizovými kurzy.
    ''' </summary>
    Public Class ExchangeRate
        Inherits NSCore.Culture.ExRates.ExchangeRate
        ''' <summary>
        ''' Shared, so one value applies to the whole process.
        ''' </summary>
        Public Shared Property DynamicLoad As Boolean = False

        ''' <summary>
        ''' Initializes a new instance of the ExchangeRate class.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(ByVal Divide As Boolean, ByVal Permanent As Boolean)
            MyBase.New(Divide, Permanent)
        End Sub

        ''' <summary>
        ''' Vrací informace o měně k danému dnešnímu dni.
        ''' </summary>
        ''' <param name="Purpose">Účel, pro který je kurz stahován.</param>
        ''' <param name="IDCurrency">Identifikátor měny.</param>
        ''' <param name="IDCustomer">Identifikátor zákazníka, jehož výchozí měna je uvažována pro účely převodu</param>
        ''' <returns>Informace uložené v měně.</returns>
        Public Shared Function GetExRate(ByVal Purpose As ExRatePurposes, ByVal IDCurrency As Integer, ByVal IDCustomer As Integer) As ExchangeRate
            ' Today's rate: delegates with Date.Now as the rate date.
            Return GetExRate(Purpose, IDCurrency, Date.Now, IDCustomer)
        End Function
        ''' <summary>
        ''' Vrací informace o měně k danému datu.
        ''' </summary>
        ''' <param name="Purpose">Účel, pro který je kurz stahován.</param>
        ''' <param name="IDCurrency">Identifikátor měny.</param>
        ''' <param name="Datum">Datum, ke kterému je kurz požadován.</param>
        ''' <param name="IDCustomer">Identifikátor zákazníka, jehož výchozí měna je uvažována pro účely převodu</param>
        ''' <returns>Informace uložené v měně.</returns>
        Public Shared Function GetExRate(ByVal Purpose As ExRatePurposes, ByVal IDCurrency As Integer, ByVal Datum As Date, ByVal IDCustomer As Integer) As ExchangeRate
            ' Only the first row returned by fn_ExchangeRate is used. When there is no row, or on
            ' any error (which is logged), a default ExchangeRate is returned, so callers cannot
            ' tell a missing rate from a failure.
            Try
                Using ComQ As New SQLCommand
                    Dim DR As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                    ComQ.CommandText = _
                        "SELECT     IDCurrency, " & _
                        "           IDCurrencyDefault, " & _
                        "           ExRate, " & _
                        "           ExRateBuy, " & _
                        "           ExRateSell, " & _
                        "           KoefBuy, " & _
                        "           KoefSell, " & _
                        "           Divide, " & _
                        "           Permanent, " & _
                        "           Valid" & _
                        " " & _
                        "FROM       dbo.fn_ExchangeRate (" & CInt(Purpose) & "," & IDCurrency & "," & IDCustomer & "," & Utils.DateTime.ToSQLDate(Datum) & ") "

                    DR = ComQ.ExecuteReader


                    If DR.Read Then
                        ' Valid is true only when the Valid column converts to exactly 1.
                        Return New ExchangeRate(DR.Item("Divide"), DR.Item("Permanent")) With {.exRate = DR.Item("ExRate"), .exRateBuy = DR.Item("ExRateBuy"), .exRateSell = DR.Item("ExRateSell"), .Valid = (DR.Item("Valid").ToString.ToInt32 = 1)}
                    Else
                        Return New ExchangeRate
                    End If
                End Using
            Catch ex As Exception
                ERP.Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Return New ExchangeRate
            End Try
        End Function

        Private Shared Function GetExchnageRateAlternative_(ByVal IDAlternative As Integer, ByVal IDCurrency As Integer, ByVal DatumKurzu As Date, ByVal IDCustomer As Integer, ByVal AttemptDays As Integer) As ExchangeRate
            Return Nothing
        End Function

        ''' <summary>
        ''' Načte kurz z databáze Ixleza Bankovní modul.
        ''' </summary>
        ''' <param name="IDCurrency">Identifikátor kurzu.</param>
        ''' <param name="Datum">Datum valuty kurzu.</param>
        ''' <returns>Kurz platný </returns>
        Public Shared Function _GetExchnageRateCNB(ByVal IDCurrency As Integer, ByVal Datum As Date) As ExchangeRate
            Dim Ex As New ExchangeRate
            Using CMD As New SQLCommand
                ' The date is compared by day, month and year, so the time of day in Datum has no
                ' effect.
                CMD.CommandText = "" & _
                    "SELECT     *   " & _
                    "FROM" & vbTab & vbTab & "     GLOBAL_KurzyMen" & _
                    " WHERE" & _
                    "          Day(Datum)=" & Datum.Day.ToString & " AND " & _
                    "               Month(Datum)=" & Datum.Month.ToString & " AND " & _
                    "               Year(Datum)=" & Datum.Year.ToString & _
                    "                AND ID_Mena=" & IDCurrency.ToString

                Dim DR As Microsoft.Data.SqlClient.SqlDataReader = CMD.ExecuteReader
                If DR.Read Then
                    ' Kurz is quoted per Kurz_Mnozstvi units, so dividing gives the rate for one
                    ' unit, e.g. 25.5 per 100 gives 0.255. Buy and sell are set to this same
                    ' value.
                    Ex.exRate = DR.Item("Kurz").ToString.ToDouble / DR.Item("Kurz_Mnozstvi").ToString.ToDouble
                    Ex.exRateBuy = Ex.exRate
                    Ex.exRateSell = Ex.exRate
                    Ex.Valid = True
                Else
                    ' With no row for that date the rate falls back to 1.0 with Valid False;
                    ' callers must check Valid before using the number.
                    Ex.exRate = 1.0
                    Ex.exRateBuy = Ex.exRate
                    Ex.exRateSell = Ex.exRate
                    Ex.Valid = False
                End If
                DR.Close()
            End Using
            Return Ex
        End Function

        Private Shared Function GetKoefProdej(ByVal IDCurrency As Integer) As Double
            Using CMD As New SQLCommand("SELECT Koef_Prodej from GLOBAL_KurzyMen_Koeficienty where ID_Mena=" & IDCurrency)
                ' An empty scalar makes Double.Parse throw, and nothing here catches it.
                Dim d As Double = Double.Parse(CMD.ScalarString.Trim)
                ' A stored coefficient of 0 becomes 1, so multiplying by it never zeroes an
                ' amount.
                If d = 0.0 Then d = 1.0
                Return d
            End Using
        End Function

        Private Shared Function GetKoefNakup(ByVal IDCurrency As Integer) As Double
            Using CMD As New SQLCommand("SELECT Koef_Nakup from GLOBAL_KurzyMen_Koeficienty where ID_Mena=" & IDCurrency)
                Dim d As Double = Double.Parse(CMD.ScalarString.Trim)
                If d = 0.0 Then d = 1.0
                Return d
            End Using
        End Function
    End Class
End Namespace
