' Manages transport number series, each a row of DOPRAVA_CiselneRady keyed by ID. GetCiselnaRadaID
' picks a series for a transport and a destination country. TestCiselnaRada checks how much of the
' series is left, and GetEANDynamic reserves and formats the next number. Every method logs
' database errors instead of throwing, and the getters then return a fallback value.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Transportation
Public Class CiselneRady

	''' <summary>warning hodnota kdy vypinat pro kazdy zvlast</summary>
	Public Shared Property CiselnaRadaWarningValue(IDRada As Integer) As Integer
		Get
			' A NULL KonecWarning, a missing row and any error all give 0. With 0,
			' TestCiselnaRada's warning band is empty.
			Using w As New SQLCommand
				Try
					w.CommandText = "SELECT ISNULL(KonecWarning,0) as Warning FROM DOPRAVA_CiselneRady WITH (NOLOCK) WHERE ID=" & IDRada
					Return w.ScalarInt32(0)
				Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
					Return 0
				End Try
			End Using
		End Get
		Set(value As Integer)
			Using w As New SQLCommand
				Try
					' The value is written into the SQL text as a number; an ID that matches no
					' row changes nothing.
					w.CommandText = "UPDATE DOPRAVA_CiselneRady SET KonecWarning=" & value & " WHERE ID=" & IDRada
					w.ExecuteNonQuery()
				Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
			End Using
		End Set
	End Property
	''' <summary>popis ciselne rady na stitku</summary>
	Public Shared Property CiselnaRadaNazev(IDRada As Integer) As String
		Get
			Using w As New SQLCommand
				Try
					w.CommandText = "SELECT ISNULL(Nazev,'') as Nazev FROM DOPRAVA_CiselneRady WITH (NOLOCK) WHERE ID=" & IDRada
					' ISNULL turns a NULL name into an empty string.
					Return w.ScalarString()
				Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return ""
				End Try
			End Using
		End Get
		Set(value As String)
			Using w As New SQLCommand
				Try
					' Unlike the numeric values in this class, which are concatenated into the
					' SQL, the name is passed as a parameter.
					w.CommandText = "UPDATE DOPRAVA_CiselneRady SET Nazev=" & w.AddParameter("@Nazev", SqlDbType.NVarChar, value, 100) & " WHERE ID=" & IDRada
					w.ExecuteNonQuery()
				Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
			End Using
		End Set
	End Property

	''' <summary>zjisti jestli je cislna rada k dispozici, pokud <br/>neni cislna rada vrati k minimalne x vyuzitych cisel jakoby byl volny 1</br></summary>
	Public Shared Function TestCiselnaRada(IDRada As Integer) As Integer
		' The Integer result also carries Boolean returns, which VB converts: False becomes 0 and
		' True becomes -1. Example: end 100, used 95 and warning 10 leave 5, which is inside the
		' band, so the result is 5. Used 100 gives 0, and used 50 gives -1.
		Using w As New SQLCommand
			Try
				Dim HodnotaKonec As Integer = 0
				Dim VyuzitoCisel As Integer = 0
				w.CommandText = "SELECT HodnotaKonec,UsedNumber FROM DOPRAVA_CiselneRady WITH (NOLOCK) WHERE ID=" & IDRada
				' When no row matches, the function ends without a Return, which gives 0.
				If w.Read Then
					VyuzitoCisel = CInt(w.Reader("UsedNumber").ToString)
					HodnotaKonec = CInt(w.Reader("HodnotaKonec").ToString)
					' An end value of 0 or less falls through to the Return False below and gives
					' 0, the same as an exhausted series.
					If HodnotaKonec > 0 Then
						If (HodnotaKonec - VyuzitoCisel) <= 0 Then
							Return False
						ElseIf (HodnotaKonec - VyuzitoCisel) <= CiselnaRadaWarningValue(IDRada) Then
							Return HodnotaKonec - VyuzitoCisel
						Else
							Return True
						End If
					End If
					Return False
				End If
			Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                ' Errors, including a NULL column that makes CInt fail on an empty string, return
                ' True, which is -1, the same as a series with plenty left.
                Return True
			End Try
		End Using
	End Function
	Public Shared Function GetCiselnaRadaID(IDDoprava As Integer, IDStatCil As Integer) As Integer
		Using w As New SQLCommand
			Try
				' The transport's series type decides the lookup: one series stored on the
				' transport row, or a row per destination country in the mapping table.
				Select Case TransportService.Transport.GetCiselnaRadaType(IDDoprava)
					Case Ixleza.ElvaLia.Transportation.TypPouzitiCiselneRady.SpolecnaPouzitiProVsechnyTeritoria
						w.CommandText = "SELECT ISNULL(ID_CiselnaRada,-1) as Rada FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
					Case Ixleza.ElvaLia.Transportation.TypPouzitiCiselneRady.RuznePouzitiProVsechnyTeritoria
						w.CommandText = "SELECT ISNULL(ID_CiselnaRada,-1) as Rada FROM DOPRAVA_CIS_SeznamDoprav_CiselneRady WHERE ID_Doprava=" & IDDoprava & " AND ID_Stat=" & IDStatCil
					Case Else
						Return -1
				End Select

				' A missing row and a NULL series both give -1.
				Return w.ScalarInt32(-1)
			Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Return -1
			End Try
		End Using
	End Function

	''' <summary>Vypocita a vrati dynamicke cislo</summary>
	''' <param name="IDRada"></param>
	''' <returns>cislo</returns>
	Public Shared Function GetEANDynamic(IDRada As Integer) As String
		Dim Prefix As String = ""
		Dim Sufix As String = ""
		Dim PocetMist As Long = 0
		Dim Vyuzito As Long = 0
		Dim Vysledek As String = ""

		Using w As New SQLCommand
			Try


				' UPDATE with OUTPUT returns the count from before the increment (deleted)
				' together with the format columns in one statement, so each call gets its own
				' count.
				w.CommandText = "
	UPDATE		DOPRAVA_CiselneRady
	SET			UsedNumber = ISNULL(UsedNumber,0) + 1
	OUTPUT		ISNULL(inserted.Prefix,'')		Prefix, 
				ISNULL(inserted.Sufix,'')		Sufix, 
				ISNULL(inserted.PocetMist,0)	PocetMist, 
				ISNULL(deleted.UsedNumber,0)	Vyuzito 
	WHERE		ID = " & IDRada


				If w.Read Then
					Prefix = w.Reader("Prefix").ToString.Trim
					Sufix = w.Reader("Sufix").ToString.Trim

					PocetMist = CInt(w.Reader("PocetMist").ToString)
					Vyuzito = CInt(w.Reader("Vyuzito").ToString)

					Vysledek = Prefix
					' Pads the count with zeros to PocetMist digits. For example, prefix AB,
					' PocetMist 6 and count 42 give AB000042 followed by the suffix. A count with
					' more digits than PocetMist gets no padding and is not cut.
					For i As Integer = 1 To PocetMist - Vyuzito.ToString.Trim.Length
						Vysledek = Vysledek & "0"
					Next

					Vysledek = Vysledek & Vyuzito.ToString.Trim
					Vysledek = Vysledek & Sufix

					' The increment is done by the same statement that reads the count, so the
					' number returned uses the count as it was before. If the increment fails,
					' no number is returned.
					Return Vysledek
				Else
					' No row for the ID means nothing was incremented.
					Return ""
				End If

			Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Return ""
			End Try
		End Using
	End Function

	''' <summary>Upravi pocet pouzitych cisel a ulozi jej do db</summary>
	''' <param name="IDRada"></param>
	Public Shared Sub UpdateEANDynamic(IDRada As Integer)
		' Only increments the count. GetEANDynamic already increments in its own statement, so
		' calling this after it advances the series by two per number.
		Using w As New SQLCommand
			Try
				w.CommandText = "UPDATE DOPRAVA_CiselneRady SET UsedNumber=ISNULL(UsedNumber,0) +1 WHERE ID=" & IDRada
				w.ExecuteNonQuery()
			Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
		End Using
	End Sub

End Class
End Namespace
