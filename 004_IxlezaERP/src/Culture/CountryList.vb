' Builds the ERP's filtered list of countries on top of the library country list. It also offers
' lookups, phone-number formatting and a rewrite of the country tables. The constructors pass the
' headquarters country, the configured supported countries, a filter and a language to the base
' list. InitializeCountry overrides the base hook so that an entry's display name comes from the
' ERP enum translator in the given language. The shared GetInfo lookups by ISO code or integer ID
' build a fresh ISO 3166 list on every call and search it. Synchronize writes out the entries of
' the instance it is called on, so the filter and language chosen at construction decide what
' reaches the database.
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Config.Global
Imports Ixleza.ERP.Config.Global.Localization
Imports Ixleza.ERP.Company

Namespace Culture
    Public Class CountryList
        Inherits Ixleza.ElvaLia.Culture.CountryList

        ''' <summary>
        ''' Info is passed by reference and only its Name is replaced; the enum value in
        ''' Info.Country is the translation key, so the name follows Lang.
        ''' </summary>
        Public Overrides Sub InitializeCountry(ByRef Info As Ixleza.ElvaLia.Culture.CountryInfo, Lang As Ixleza.ElvaLia.Culture.Languages)
            Info.Name = Ixleza.ERP.Culture.Translation.Translator.EnumItem(Info.Country, Lang)
        End Sub

        Public Sub New()
            ' Joins the core countries with those lacking a flag by summing the two option values
            ' into one filter, and uses the configured default language.
            Me.New(CountryListOptions.CoreCountries + CountryListOptions.CountriesWithoutFlag)
        End Sub

        Public Sub New(ByVal Filter As CountryListOptions)
            ' Only the filter varies here; the headquarters country, supported countries and
            ' language all come from shared configuration.
            MyBase.New(Headquarters.IDCountry, Configuration(Of CountryOptions).O.SupportedCountries, Filter, Configuration(Of CountryOptions).O.DefaultLanguage)
        End Sub

        Public Sub New(ByVal Filter As CountryListOptions, ByVal Lang As Languages)
            ' Same as the filter-only constructor, except that entries are named in Lang instead
            ' of the configured default language.
            MyBase.New(Headquarters.IDCountry, Configuration(Of CountryOptions).O.SupportedCountries, Filter, Lang)
        End Sub

        Public Sub AppendCountry(ByVal Country As Countries)
            ' The entry is created straight from the enum value and added without going through
            ' the filter given to the constructor, so a country the filter excluded can still be
            ' added this way.
            Me.Add(CountryList.GetInfo(Country))
        End Sub

        Public Shared Function GetInfo(ByVal Country As Countries) As CountryInfo
            Return New CountryInfo(Country)
        End Function

        Public Shared Function GetInfo(ByVal ISOCode As String) As CountryInfo
            ' A whole list filtered by ISOCodes_ISO3166 is built on each call just to look up one
            ' code, so repeated lookups pay that construction cost every time.
            Dim _CountryList As New CountryList(CountryListOptions.ISOCodes_ISO3166)
            Return _CountryList.FromISOCode(ISOCode)
        End Function

        Public Shared Function GetInfo(ByVal IDCountry As Integer) As CountryInfo
            Dim _CountryList As New CountryList(CountryListOptions.ISOCodes_ISO3166)
            ' Builds the same per-call list as the ISO-code lookup, searched by the country's
            ' integer ID instead.
            Return _CountryList.FromInt32(IDCountry)
        End Function

        ''' <summary>
        ''' Naformatuje telefonní číslo do dané podoby
        ''' </summary>
        Public Shared Function FormatPhoneNumber(ByVal Number As String, ByVal CountryForPhoneNumber As Integer) As String
            ' A Nothing number makes Trim throw, and the Catch turns that into an empty string, as
            ' it does for any other failure.
            Try
                ' The length test is on the trimmed raw input, before non-digits are stripped, so
                ' "ab-1" passes it and comes back as "1".
                If Number.Trim.Length > 2 Then
                    Number = Number.Trim
                    ' Keeps only digits and plus signs, so "(601) 234-567" becomes "601234567".
                    Number = System.Text.RegularExpressions.Regex.Replace(Number, "[^+0-9]*", String.Empty).Trim
                    ' An 8- or 9-digit number gets the headquarters phone prefix in front only
                    ' when it belongs to the headquarters country; the same digits for another
                    ' country are left alone.
                    If (Number.Length = 8 Or Number.Length = 9) AndAlso Headquarters.IDCountry = CountryForPhoneNumber Then
                        Number = Headquarters.Country.PhonePrefix & Number
                    End If
                    ' A 10-digit number with a leading zero, such as "0601234567", loses the zero
                    ' and gets the headquarters prefix under the same country rule. This runs
                    ' after the 8/9-digit step and tests the value that step may already have
                    ' prefixed.
                    If Number.Length = 10 And Number.StartsWith("0") AndAlso Headquarters.IDCountry = CountryForPhoneNumber Then
                        Number = Headquarters.Country.PhonePrefix & Number.Substring(1, Number.Length - 1)
                    End If
                    ' A leading "00" becomes "+" for any country, e.g. "00420601234567" turns into
                    ' "+420601234567"; at least twelve characters are required, so a short "00…"
                    ' string stays as it is.
                    If Number.StartsWith("00") And Number.Length > 11 Then
                        Number = "+" & Number.Substring(2, Number.Length - 2)
                    End If
                    Return Number
                Else
                    Return ""
                End If
            Catch
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Replaces the contents of the country and country-translation tables with this list's
        ''' countries and their names in every supported language.
        ''' </summary>
        Public Sub Synchronize()
            Try
                Dim _QueryText As String

                Using Cmd As New SQLCommand
                    Cmd.CommandText = ""
                    ' Both tables are emptied in one batch before any insert, so afterwards they
                    ' hold only the entries of this list.
                    Cmd.CommandText &= "DELETE GLOBAL_CIS_Countries "
                    Cmd.CommandText &= "DELETE GLOBAL_CIS_Countries_Translations "
                    Cmd.ExecuteNonQuery()
                    For Each Country As CountryInfo In Me
                        Try
                            ' Parameters are cleared before each statement because the same
                            ' command object is reused for every insert.
                            Cmd.Parameters.Clear()
                            _QueryText = ""
                            _QueryText = _QueryText & vbNewLine & "INSERT INTO [GLOBAL_CIS_Countries] "
                            _QueryText = _QueryText & vbNewLine & "           ([ID] "
                            _QueryText = _QueryText & vbNewLine & "           ,[NAME] "
                            _QueryText = _QueryText & vbNewLine & "           ,[SHNUMERIC] "
                            _QueryText = _QueryText & vbNewLine & "           ,[SHALPHA3] "
                            _QueryText = _QueryText & vbNewLine & "           ,[SHALPHA2] "
                            _QueryText = _QueryText & vbNewLine & "           ,[TELPREFIX] "
                            _QueryText = _QueryText & vbNewLine & "           ,[Supported]"
                            _QueryText = _QueryText & vbNewLine & "           ) "
                            _QueryText = _QueryText & vbNewLine & "     VALUES "
                            ' AddParameter registers the value on Cmd, and its returned text is
                            ' placed in the VALUES list, so the value order here must match the
                            ' column list above.
                            _QueryText = _QueryText & vbNewLine & "           (" & Cmd.AddParameter("ID", SqlDbType.Int, Country.Country)
                            _QueryText = _QueryText & vbNewLine & "           ," & Cmd.AddParameter("NAME", SqlDbType.NVarChar, Country.Name, 150)
                            _QueryText = _QueryText & vbNewLine & "           ," & Cmd.AddParameter("SHNUMERIC", SqlDbType.NVarChar, Country.ISONumeric)
                            _QueryText = _QueryText & vbNewLine & "           ," & Cmd.AddParameter("SHALPHA3", SqlDbType.NVarChar, Country.ISOAlpha3)
                            _QueryText = _QueryText & vbNewLine & "           ," & Cmd.AddParameter("SHALPHA2", SqlDbType.NVarChar, Country.ISOAlpha2)
                            _QueryText = _QueryText & vbNewLine & "           ," & Cmd.AddParameter("TELPREFIX", SqlDbType.NVarChar, Country.PhonePrefix)
                            ' Every country is written with Supported set to 0, whatever the
                            ' configured supported-country set says.
                            _QueryText = _QueryText & vbNewLine & "           ," & Cmd.AddParameter("Supported", SqlDbType.Int, 0)
                            _QueryText = _QueryText & vbNewLine & "           ) "

                            Cmd.CommandText = _QueryText
                            Cmd.ExecuteNonQuery()

                            ' Writes one translation row per supported language, named by the same
                            ' translator InitializeCountry uses, regardless of the list's own
                            ' language.
                            For Each Lang As Ixleza.ElvaLia.Culture.Languages In Language.SupportedLanguages
                                Cmd.Parameters.Clear()
                                _QueryText = ""
                                _QueryText = _QueryText & vbNewLine & "INSERT INTO GLOBAL_CIS_Countries_Translations "
                                _QueryText = _QueryText & vbNewLine & "           ([IDCountry] "
                                _QueryText = _QueryText & vbNewLine & "           ,[IDLanguage] "
                                _QueryText = _QueryText & vbNewLine & "           ,[Name] "
                                _QueryText = _QueryText & vbNewLine & "           ) "
                                _QueryText = _QueryText & vbNewLine & "     VALUES "
                                _QueryText = _QueryText & vbNewLine & "           (" & Cmd.AddParameter("IDCountry", SqlDbType.Int, Country.Country)
                                _QueryText = _QueryText & vbNewLine & "           ," & Cmd.AddParameter("IDLanguage", SqlDbType.Int, Lang)
                                _QueryText = _QueryText & vbNewLine & "           ," & Cmd.AddParameter("Name", SqlDbType.NVarChar, Ixleza.ERP.Culture.Translation.Translator.EnumItem(Country.Country, Lang), 150)
                                _QueryText = _QueryText & vbNewLine & "           ) "

                                Cmd.CommandText = _QueryText
                                Cmd.ExecuteNonQuery()
                            Next
                        Catch ex As Exception
                            ' A failure for one country is logged and the loop moves on. If it
                            ' happens in the language loop, that country's main row stays and its
                            ' remaining languages are skipped.
                            Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                        End Try
                    Next
                End Using
            Catch ex As Exception
                ' Failures outside the per-country loop, such as in the deletes, are logged and
                ' end the whole run.
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub
    End Class
End Namespace
