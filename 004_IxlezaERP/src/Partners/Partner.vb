' Reads and writes per-partner data stored in SYSTEM_Kontakty and related tables, and each member
' runs its own SQL command built from the ID it is given. Shared getters return single values such
' as name, currency, country, archive flag and the SPEC settings, while GetContact backs the five
' contact getters and the two bank-account getters fill BankovniUcetPartnera objects. PartnerInfo
' combines most of the others into one PartnerData snapshot, so a single call issues several
' queries. Name and IDCurrency consult the nested Subsidiary class or the global currency
' configuration around their own query. Some getters catch, log and return a fallback value, while
' the rest, and every setter, let exceptions reach the caller.
Imports System.Reflection
Imports Ixleza.ElvaLia

Namespace Partners

	''' <summary>
	''' Class with functions for PARTNER
	''' </summary>
	Public Class Partner

		''' <summary>
		''' Default indexer, so partner(ID) builds a new RecordLevelAccess from the ID on every
		''' access and nothing is cached on the instance; it is the only instance member of the
		''' class.
		''' </summary>
		Default Public ReadOnly Property Access(ByVal ID As Integer) As RecordLevelAccess
			Get
				Return New RecordLevelAccess(ID)
			End Get
		End Property

		''' <summary>
		''' Gets company name
		''' </summary>
		''' <param name="ID">Partner ID</param>
		Public Shared ReadOnly Property Name(ByVal ID As Integer) As String
			Get
				Try

					' A subsidiary's name is taken from its headquarters. For example, a branch ID
					' 57 whose ID_Centraly is 12 runs the view query with ID=12, so the caller
					' sees the headquarters' name.
					If Subsidiary.IsSubsidiary(ID) Then
						ID = Subsidiary.IDHeadquarters(ID)
					End If


					Using SQL As New SQLClient.SQLCommand("SELECT     Nazev FROM v_KONTAKTY_Nazev with (nolock) WHERE  ID=" & ID)
						' The result is trimmed. Any failure in the subsidiary checks or the query
						' is logged and the caller gets an empty string.
						Return SQL.ScalarString().Trim()
					End Using
				Catch ex As Exception
					Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod())
					Return ""
				End Try
			End Get
		End Property

		''' <summary>
		''' Gets default contact currency
		''' </summary>
		''' <param name="ID">Partner ID</param>
		Public Shared ReadOnly Property Currency(ByVal ID As Integer) As NSCore.Culture.CurrencyInfo
			Get
				' Goes through IDCurrency, so reading Currency for a partner with no stored
				' currency also writes the system currency to that partner's row.
				Return Culture.Currency.Info(IDCurrency(ID))
			End Get
		End Property
		''' <summary>
		''' Gets or sets default contact currency ID
		''' </summary>
		''' <param name="IDPartner">Partner ID</param>
		Public Shared Property IDCurrency(ByVal IDPartner As Integer) As NSCore.Culture.Currencies
			Get
				Try
					Using SQL As New SQLClient.SQLCommand("SELECT ID_Mena FROM SYSTEM_Kontakty with (nolock) where ID=" & IDPartner)
						' A NULL or non-numeric ID_Mena becomes -1 through ToInt32(-1) before the
						' cast, so a missing value and a stored 0 both fall into the branch below.
						Dim ID As NSCore.Culture.Currencies = CType(SQL.ExecuteScalar(5).ToString.ToInt32(-1), NSCore.Culture.Currencies)
						' Values below 1 mean no currency is set. The getter backfills the row
						' with the configured system currency and returns it, so this read has a
						' write side effect and later reads get the stored value.
						If ID < 1 Then
							SQL.CommandText = "UPDATE SYSTEM_Kontakty SET ID_Mena = " & Config.Configuration(Of Config.[Global].Currencies.Currency).O.SystemCurrrency & " WHERE ID = " & IDPartner
							SQL.ExecuteNonQuery(5)
							Return Config.Configuration(Of Config.[Global].Currencies.Currency).O.SystemCurrrency
						End If
						Return ID
					End Using
				Catch ex As Exception
					Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod())
					' On any failure, including a failed backfill, the caller gets the configured
					' system currency instead of an error.
					Return Config.Configuration(Of Config.[Global].Currencies.Currency).O.SystemCurrrency
				End Try
			End Get
			Set(ByVal Value As NSCore.Culture.Currencies)
				' The enum is written as its number. The setter has no existence check and no
				' catch, so an ID with no row changes nothing and database errors propagate.
				Using SQL As New SQLClient.SQLCommand("UPDATE SYSTEM_Kontakty SET ID_Mena=" & Value & " where ID=" & IDPartner)
					SQL.ExecuteNonQuery()
				End Using
			End Set
		End Property

		''' <summary>
		''' Gets is partner archived or not
		''' </summary>
		''' <param name="ID">Partner ID</param>
		Public Shared ReadOnly Property IsArchived(ByVal ID As Integer) As Boolean
			Get
				Using SQL As New SQLClient.SQLCommand
					SQL.CommandText = "SELECT Archivace from SYSTEM_Kontakty with (nolock) where ID=" & ID
					Return SQL.ScalarBoolean
				End Using
			End Get
		End Property

		''' <summary>
		''' Get Countries ID
		''' </summary>
		''' <param name="ID">Partner ID</param>
		Public Shared ReadOnly Property IDCountry(ByVal ID As Integer) As Integer
			Get
				Using SQL As New SQLClient.SQLCommand
					SQL.CommandText = "SELECT Stat from SYSTEM_Kontakty with (nolock) where ID=" & ID
					' -1 is the default handed to ScalarInt32 here, the same sentinel value
					' IDCurrency uses for a missing currency.
					Return SQL.ScalarInt32(-1)
				End Using
			End Get
		End Property

		''' <summary>
		''' Get Country info
		''' </summary>
		''' <param name="IDPartner">Partner ID</param>
		Public Shared ReadOnly Property Country(ByVal IDPartner As Integer) As NSCore.Culture.CountryInfo
			Get
				' An enum cast does not validate its value, so a -1 from IDCountry passes to
				' GetInfo as a Countries value of -1.
				Return Culture.CountryList.GetInfo(CType(IDCountry(IDPartner), NSCore.Culture.Countries))
			End Get
		End Property

		''' <summary>
		''' Gets or sets special configuration flag of partner
		''' </summary>
		''' <param name="IDPartner">Partner ID</param>
		Public Shared Property SPECConfiguration(ByVal IDPartner As Integer) As Boolean
			Get
				' The SPEC values live in SYSTEM_Kontakty_Settings, keyed by IDPartner rather than
				' ID, and are separate from the main SYSTEM_Kontakty row.
				Using SQL As New SQLClient.SQLCommand("SELECT SPEC_Config FROM SYSTEM_Kontakty_Settings with (nolock) WHERE IDPartner=" & IDPartner)
					Return SQL.ScalarBoolean
				End Using
			End Get
			Set(ByVal value As Boolean)
				Using SQL As New SQLClient.SQLCommand
					' Update-or-insert in one batch. An existing settings row has only SPEC_Config
					' changed. Otherwise a new row is inserted with just this column and
					' IDPartner, and its other columns take whatever the table supplies by
					' default. The Boolean is written as 1 or 0.
					SQL.CommandText = "IF EXISTS (SELECT * FROM SYSTEM_Kontakty_Settings WHERE IDPartner=" & IDPartner & ") BEGIN UPDATE SYSTEM_Kontakty_Settings SET SPEC_Config=" & If(value, 1, 0) & "  WHERE IDPartner=" & IDPartner & " END ELSE       BEGIN INSERT INTO SYSTEM_Kontakty_Settings (SPEC_Config,IDPartner) SELECT " & If(value, 1, 0) & " , " & IDPartner & " END "
					SQL.ExecuteNonQuery()
				End Using
			End Set
		End Property

		''' <summary>
		''' Gets or sets whether special document line is enabled for partner
		''' </summary>
		''' <param name="IDPartner">Partner ID</param>
		Public Shared Property SPECDOCLineEnabled(ByVal IDPartner As Integer) As Boolean
			Get
				Using SQL As New SQLClient.SQLCommand("SELECT SPEC_DocLine FROM SYSTEM_Kontakty_Settings with (nolock) WHERE IDPartner=" & IDPartner)
					Return SQL.ScalarBoolean
				End Using
			End Get
			Set(ByVal value As Boolean)
				Using SQL As New SQLClient.SQLCommand
					' Same update-or-insert as SPECConfiguration, but touching only SPEC_DocLine.
					' Any of the three SPEC setters can therefore be the one that creates the
					' settings row.
					SQL.CommandText = "IF EXISTS (SELECT * FROM SYSTEM_Kontakty_Settings WHERE IDPartner=" & IDPartner & ") BEGIN UPDATE SYSTEM_Kontakty_Settings SET SPEC_DocLine=" & If(value, 1, 0) & "  WHERE IDPartner=" & IDPartner & " END ELSE       BEGIN INSERT INTO SYSTEM_Kontakty_Settings (SPEC_DocLine,IDPartner) SELECT " & If(value, 1, 0) & " , " & IDPartner & " END "
					SQL.ExecuteNonQuery()
				End Using
			End Set
		End Property

		''' <summary>
		''' Gets or sets special document line number of partner
		''' </summary>
		''' <param name="IDPartner">Partner ID</param>
		Public Shared Property SPECDOCLineNumber(ByVal IDPartner As Integer) As Integer
			Get
				Using SQL As New SQLClient.SQLCommand("SELECT SPEC_DocLineNumber FROM SYSTEM_Kontakty_Settings with (nolock) WHERE IDPartner=" & IDPartner)
					Return SQL.ScalarInt32(-1)
				End Using
			End Get
			Set(ByVal value As Integer)
				Using SQL As New SQLClient.SQLCommand
					' The integer is embedded as decimal text, and the vbTab characters are only
					' whitespace inside the batch.
					SQL.CommandText = "IF EXISTS (SELECT * FROM SYSTEM_Kontakty_Settings WHERE IDPartner=" & IDPartner & ") BEGIN" & vbTab & vbTab & "UPDATE SYSTEM_Kontakty_Settings SET SPEC_DocLineNumber=" & value & "  WHERE IDPartner=" & IDPartner & " END ELSE       BEGIN" & vbTab & vbTab & "INSERT INTO SYSTEM_Kontakty_Settings (SPEC_DocLineNumber,IDPartner) SELECT " & value & " , " & IDPartner & " END "
					SQL.ExecuteNonQuery()
				End Using
			End Set
		End Property
		'*******************************************************************************************************************************************


#Region "GetContact"

		''' <summary>
		''' Get contact with given type
		''' </summary>
		''' <param name="cKontaktID">id contact</param>
		''' <param name="IDTyp">421 = phone, 422 = fax, 423 = mobile, 424 = email, 426 = web</param>
		Private Shared ReadOnly Property GetContact(ByVal cKontaktID As Integer, ByVal IDTyp As Integer) As String
			Get
				Using SQL As New SQLClient.SQLCommand
					Try
						' Sorting by Je_Hlavni descending, with NULL counted as 0, puts the entry
						' flagged in Je_Hlavni ahead of the others, so when a partner has several
						' entries of one type the scalar read takes the flagged one.
						SQL.CommandText = vbCrLf & vbTab & "SELECT" & vbTab & vbTab & "ObsahKontaktu " & vbCrLf &
							vbTab & "FROM" & vbTab & vbTab & "SYSTEM_Kontakty_SeznamKontaktu" & vbTab & "with (nolock) " & vbCrLf &
							vbTab & "WHERE" & vbTab & vbTab & "KontaktID = " & cKontaktID & " " & vbCrLf &
							vbTab & vbTab & vbTab & "AND TypKontaktuID = " & IDTyp & " " & vbCrLf &
							vbTab & "ORDER by" & vbTab & "isnull(Je_Hlavni,0) DESC "
						Return SQL.ScalarString()
					Catch ex As Exception
						Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
						' On any error the caller gets an empty string.
						Return ""
					End Try
				End Using
			End Get
		End Property

		''' <summary>
		''' get contact phone
		''' </summary>
		''' <param name="cKontaktID">id contact</param>
		Public Shared ReadOnly Property KontaktTelefon(ByVal cKontaktID As Integer) As String
			Get
				' Each public contact getter is this one call with a fixed type code, and
				' PartnerInfo passes the partner ID straight through as cKontaktID.
				Return GetContact(cKontaktID, 421)
			End Get
		End Property
		''' <summary>
		''' get contact fax
		''' </summary>
		''' <param name="cKontaktID">id contact</param>
		Public Shared ReadOnly Property KontaktFax(ByVal cKontaktID As Integer) As String
			Get
				Return GetContact(cKontaktID, 422)
			End Get
		End Property
		''' <summary>
		''' get contact mobil
		''' </summary>
		''' <param name="cKontaktID">id contact</param>
		Public Shared ReadOnly Property KontaktMobil(ByVal cKontaktID As Integer) As String
			Get
				Return GetContact(cKontaktID, 423)
			End Get
		End Property
		''' <summary>
		''' get contact email
		''' </summary>
		''' <param name="cKontaktID">id contact</param>
		Public Shared ReadOnly Property KontaktEmail(ByVal cKontaktID As Integer) As String
			Get
				Return GetContact(cKontaktID, 424)
			End Get
		End Property
		''' <summary>
		''' get contact web address
		''' </summary>
		''' <param name="cKontaktID">id contact</param>
		Public Shared ReadOnly Property KontaktWebAddress(ByVal cKontaktID As Integer) As String
			Get
				Return GetContact(cKontaktID, 426)
			End Get
		End Property
#End Region


#Region "Bank"

		''' <param name="IDPartner">Partner ID</param>
		''' <param name="MenaUctu">Currencies enum </param>
		Public Shared ReadOnly Property BankovniUcet(ByVal IDPartner As Integer, ByVal MenaUctu As Integer) As Partner.BankovniUcetPartnera
			Get
				Using SQL As New SQLClient.SQLCommand
					Try
						' Chooses one account in the requested currency, ranked by Je_Hlavni, then
						' Je_Overeny, then Je_Podepsany, each descending with NULL as 0. For
						' example, a main but unverified account beats a verified non-main one,
						' because Je_Hlavni is compared first.
						SQL.CommandText = vbCrLf & vbTab & "SELECT" & vbTab & vbTab & "ID " & vbCrLf &
							vbTab & "FROM" & vbTab & vbTab & "v_KONTAKTY_Bankucet" & vbTab & vbTab & "with (nolock) " & vbCrLf &
							vbTab & "Where" & vbTab & vbTab & "ID_Kontakt=" & IDPartner & " " & vbCrLf &
							vbTab & vbTab & vbTab & "AND ID_Mena=" & MenaUctu & " " & vbCrLf &
							vbTab & "ORDER BY" & vbTab & "Isnull(Je_Hlavni,0) Desc, Isnull(Je_Overeny,0) Desc, Isnull(Je_Podepsany,0) Desc "
						' Only the first row is read, and its ID drives a second query through
						' BankovniUcetInfo. No match or any error yields a default object with
						' Valid False and ID -1.
						If SQL.Read Then
							Return BankovniUcetInfo(SQL.Reader("ID").ToString.ToInt32(-1))
						Else
							Return New Partner.BankovniUcetPartnera
						End If
					Catch ex As Exception
						Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
						Return New Partner.BankovniUcetPartnera
					End Try
				End Using
			End Get
		End Property

		''' <summary>
		''' Gets Banking information
		''' </summary>
		''' <param name="ID">Bank identifier</param>
		Public Shared ReadOnly Property BankovniUcetInfo(ByVal ID As Integer) As Partner.BankovniUcetPartnera
			Get
				Dim oReturn As New Partner.BankovniUcetPartnera

				Using SQL As New SQLClient.SQLCommand
					Try
						' The LEFT JOIN adds MandatRef and MandatSign from
						' SYSTEM_Kontakty_CislaUctu when a row with the same ID exists. Otherwise
						' they come back as DBNull, which ToString turns into empty strings.
						SQL.CommandText = vbCrLf & vbTab & "SELECT" & vbTab & vbTab & "v_KONTAKTY_Bankucet.ID, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Je_Hlavni,  " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Je_Overeny,  " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Je_Podepsany,  " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "ID_Kontakt,  " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Banka,  " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Hlavni ,  " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Overeny ,  " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Podepsany ,  " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Ucet,  " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Mena, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "CisloUctu_KodBanky, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "CisloUctu_Predcisli, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "CisloUctu_Text, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "BLZ, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "Swift, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "IBAN, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "ADDITIONALINFO.MandatRef, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "ADDITIONALINFO.MandatSign, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "ID_Mena, " & vbCrLf &
							vbTab & vbTab & vbTab & vbTab & "TypUctu " & vbCrLf &
							vbTab & "FROM" & vbTab & vbTab & "v_KONTAKTY_Bankucet" & vbTab & vbTab & "with (nolock) " & vbCrLf &
							vbTab & "LEFT JOIN" & vbTab & "(SELECT ID,MandatRef,MandatSign FROM SYSTEM_Kontakty_CislaUctu with (nolock)) ADDITIONALINFO  ON ADDITIONALINFO.ID=v_KONTAKTY_Bankucet.ID  " & vbCrLf &
							vbTab & "Where" & vbTab & vbTab & "v_KONTAKTY_Bankucet.ID=" & ID
						If SQL.Read Then
							oReturn.ID = SQL.Reader("ID").ToString.ToInt32(-1)
							oReturn.NazevBanky = SQL.Reader("Banka").ToString.Trim
							oReturn.KodBanky = SQL.Reader("CisloUctu_KodBanky").ToString.Trim
							oReturn.ID_Mena = SQL.Reader("ID_Mena").ToString.ToInt32(-1)
							oReturn.Mena = SQL.Reader("Mena").ToString.Trim
							oReturn.Ucet_Predcisli = SQL.Reader("CisloUctu_Predcisli").ToString.Trim
							oReturn.Ucet_Cislo = SQL.Reader("CisloUctu_Text").ToString.Trim
							oReturn.Ucet_Kompletni = SQL.Reader("Ucet").ToString.Trim
							' The enum cast is unchecked, so a stored 3 gives a TypUctu of 3 that
							' matches no named member.
							oReturn.TypUctu = CType(SQL.Reader("TypUctu").ToString.ToInt32(), Partner.BankovniUcetTypy)
							oReturn.num_BLZ = SQL.Reader("BLZ").ToString.Trim
							oReturn.num_IBAN = SQL.Reader("IBAN").ToString.Trim
							oReturn.num_RefMandat = SQL.Reader("MandatRef").ToString.Trim
							' A MandatSign that ToDate cannot convert sets Date.MinValue here,
							' instead of reaching the outer catch and discarding the whole
							' account.
							Try
								oReturn.dt_SignMandat = SQL.Reader("MandatSign").ToString.ToDate
							Catch ex As Exception
								oReturn.dt_SignMandat = Date.MinValue
							End Try
							oReturn.num_Swift = SQL.Reader("Swift").ToString.Trim
							oReturn.JeOvereny = SQL.Reader("Je_Overeny").ToString.ToBoolean
							oReturn.JeHlavni = SQL.Reader("Je_Hlavni").ToString.ToBoolean
							oReturn.JeUzamcen = SQL.Reader("Je_Podepsany").ToString.ToBoolean
							' Valid is set only after every field is filled. The missing-row and
							' error paths return a fresh default object instead, so Valid alone
							' tells a loaded account from an empty one.
							oReturn.Valid = True
						Else
							Return New Partner.BankovniUcetPartnera
						End If
						Return oReturn
					Catch ex As Exception
						Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
						Return New Partner.BankovniUcetPartnera
					End Try
				End Using
			End Get
		End Property

		''' <summary>
		''' information about partner
		''' </summary>
		''' <param name="IDPartner">ID partnera</param>
		''' <param name="MenaUctu">Currencies enum</param>
		Public Shared ReadOnly Property PartnerInfo(ByVal IDPartner As Integer, ByVal MenaUctu As Integer) As Partner.PartnerData
			Get
				Dim oReturn As New Partner.PartnerData
				Using SQL As New SQLClient.SQLCommand
					Try
						' Columns are read by name from SELECT *, so each one used below must
						' exist in SYSTEM_Kontakty.
						SQL.CommandText = "SELECT * from SYSTEM_Kontakty with (nolock) where ID=" & IDPartner
						If SQL.Read Then
							' A blank NazevFirmy falls back to Name, which runs the subsidiary
							' checks. A branch with an empty name therefore shows its
							' headquarters' name from the view.
							oReturn.NazevFirmy = If(SQL.Reader("NazevFirmy").ToString.Trim = "", Name(IDPartner), SQL.Reader("NazevFirmy").ToString.Trim)
							oReturn.Adresa_Ulice = SQL.Reader("Ulice").ToString.Trim
							oReturn.Adresa_Mesto = SQL.Reader("Mesto").ToString.Trim
							oReturn.Adresa_Okres = SQL.Reader("Okres").ToString.Trim
							oReturn.Adresa_Kraj = SQL.Reader("Kraj").ToString.Trim
							' Unlike the other address fields, stat is stored as a number and
							' turned into text through ERP.Generic.List.GetItem.
							oReturn.Adresa_Stat = ERP.Generic.List.GetItem(SQL.Reader("stat").ToString.ToInt32(), 1)
							oReturn.Adesa_PSC = SQL.Reader("PSC").ToString.Trim
							' Each of the following getters opens its own command. Together they
							' add at least six queries to this one: one or two for the bank
							' account and one per contact type.
							oReturn.BankovniUcet = BankovniUcet(IDPartner, MenaUctu)
							oReturn.kontakt_Email = KontaktEmail(IDPartner)
							oReturn.kontakt_Fax = KontaktFax(IDPartner)
							oReturn.kontakt_Mobil = KontaktMobil(IDPartner)
							oReturn.kontakt_Telefon = KontaktTelefon(IDPartner)
							oReturn.kontakt_Www = KontaktWebAddress(IDPartner)
							oReturn.nums_DIC = SQL.Reader("DIC").ToString.Trim
							oReturn.nums_ICO = SQL.Reader("ICO").ToString.Trim
							oReturn.nums_DIC2 = SQL.Reader("DIC_2").ToString.Trim
							' Joins three register columns with translated labels and commas
							' between them. A found partner with empty register columns still gets
							' the labels and separators in SpisovaZnacka.
							oReturn.SpisovaZnacka = Culture.Translation.Translator.TranslateObject("Firma zapsána u") & " " & SQL.Reader("SpisovaZnacka").ToString.Trim & ", " & Culture.Translation.Translator.TranslateObject("oddíl") & " " & SQL.Reader("SpisovaZnacka_2").ToString.Trim & ", " & Culture.Translation.Translator.TranslateObject("vložka") & " " & SQL.Reader("SpisovaZnacka_3").ToString.Trim
							oReturn.Poznamka = SQL.Reader("Poznamka_1").ToString.Trim
							oReturn.ZkratkaDodavatele = SQL.Reader("JeDodavatel_Zkratka").ToString.Trim
							' IsValid is only set here, so every PartnerData returned from the
							' not-found or error paths has IsValid False.
							oReturn.IsValid = True
						Else
							Return New Partner.PartnerData
						End If
						Return oReturn
					Catch ex As Exception
						Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
						Return New Partner.PartnerData
					End Try
				End Using
			End Get
		End Property

#End Region


		''' <summary>
		''' Helpers that tell a branch from a headquarters using Je_Provozovna and ID_Centraly in
		''' SYSTEM_Kontakty. Partner.Name calls IsSubsidiary first and IDHeadquarters only when it
		''' is true.
		''' </summary>
		Public Class Subsidiary
			''' <summary>
			''' Gets *company name
			''' </summary>
			''' <param name="ID">Partner ID</param>
			Public Shared ReadOnly Property Name(ByVal ID As Integer) As String
				Get
					' NULL parts become empty strings, and the three parts are joined with ", ",
					' so branches sharing a firm name are told apart by street and city. A row
					' with all three NULL returns ", ," after Trim.
					Using SQL As New SQLClient.SQLCommand("SELECT isnull(NazevFirmy,'') + ', ' + isnull(Ulice,'') + ', ' + isnull(Mesto,'') as NazevFirmy FROM SYSTEM_Kontakty with (nolock) where ID=" & ID)
						Return SQL.ScalarString().Trim()
					End Using
				End Get
			End Property

			''' <summary>
			''' Returns headquarters ID of company
			''' </summary>
			''' <param name="ID">Partner ID</param>
			Public Shared ReadOnly Property IDHeadquarters(ByVal ID As Integer) As Integer
				Get
					Try
						' Returns the ID itself when Je_Provozovna is 0 or NULL, and ID_Centraly
						' otherwise. For example, headquarters 12 gives 12, and branch 57 with
						' ID_Centraly 12 also gives 12. Errors give -1.
						Using SQL As New SQLClient.SQLCommand("SELECT CASE WHEN isnull(Je_Provozovna,0)=0 THEN ID ELSE ID_Centraly END as ID_Centraly from SYSTEM_Kontakty with (nolock) where ID=" & ID)
							Return SQL.ScalarInt32(-1)
						End Using
					Catch ex As Exception
						ERP.Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod())
						Return -1
					End Try
				End Get
			End Property
			''' <summary>
			''' is partner subsidiary?
			''' </summary>
			''' <param name="ID">Partner ID</param>
			Public Shared ReadOnly Property IsSubsidiary(ByVal ID As Integer) As Boolean
				Get
					Try
						Using SQL As New SQLClient.SQLCommand("SELECT Je_Provozovna from SYSTEM_Kontakty where ID=" & ID)

							' Only a stored value of exactly 1 counts as a subsidiary. Errors are
							' logged and read as not a subsidiary.
							Return SQL.ScalarInt32() = 1

						End Using
					Catch ex As Exception
						ERP.Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod())
						Return False
					End Try
				End Get
			End Property
		End Class

		''' <summary>
		''' _NA (-1) is the type of an account that was never loaded. 1 and 2 are the numbers read
		''' from TypUctu.
		''' </summary>
		Public Enum BankovniUcetTypy
			_NA = -1
			Tuzemsky = 1
			Zahranicni = 2
		End Enum

		Public Class BankovniUcetPartnera
			''' <summary>
			''' Every failure path in the bank lookups returns an instance with these defaults, so
			''' callers should test Valid rather than compare fields.
			''' </summary>
			Public Property ID As Integer = -1
			Public Property NazevBanky As String = ""
			Public Property KodBanky As String = ""
			Public Property ID_Mena As Integer = -1
			Public Property Mena As String = ""
			Public Property Ucet_Predcisli As String = ""
			Public Property Ucet_Cislo As String = ""
			Public Property Ucet_Kompletni As String = ""
			Public Property TypUctu As Partner.BankovniUcetTypy = BankovniUcetTypy._NA
			Public Property num_Swift As String = ""
			Public Property num_IBAN As String = ""
			Public Property num_RefMandat As String = ""
			''' <summary>
			''' Nothing for a Date is Date.MinValue, the same value BankovniUcetInfo stores when
			''' MandatSign cannot be converted.
			''' </summary>
			Public Property dt_SignMandat As Date = Nothing
			Public Property num_BLZ As String = ""
			Public Property JeOvereny As Boolean = False
			Public Property JeHlavni As Boolean = False
			Public Property JeUzamcen As Boolean = False
			Public Property Poznamka As String = ""
			Public Property Valid As Boolean = False
		End Class

		''' <summary>
		''' Holds public fields, not properties. BankovniUcet starts as an empty account, so a fresh
		''' PartnerData never holds Nothing there.
		''' </summary>
		Public Class PartnerData
			Public NazevFirmy As String = ""
			Public Adresa_Ulice As String = ""
			Public Adresa_Mesto As String = ""
			Public Adresa_Okres As String = ""
			Public Adresa_Kraj As String = ""
			Public Adresa_Stat As String = ""
			Public Adesa_PSC As String = ""
			Public nums_ICO As String = ""
			Public nums_DIC As String = ""
			Public nums_DIC2 As String = ""
			Public kontakt_Telefon As String = ""
			Public kontakt_Fax As String = ""
			Public kontakt_Mobil As String = ""
			Public kontakt_Email As String = ""
			Public kontakt_Www As String = ""
			Public BankovniUcet As Partner.BankovniUcetPartnera = New Partner.BankovniUcetPartnera
			Public SpisovaZnacka As String = ""
			Public Poznamka As String = ""
			Public ZkratkaDodavatele As String = ""
			Public IsValid As Boolean = False
		End Class

	End Class

End Namespace
