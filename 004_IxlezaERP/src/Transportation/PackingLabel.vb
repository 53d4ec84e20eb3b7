Imports Ixleza.ERP.Documents.DeliveryNotes
Imports Ixleza.ERP.Documents.Invoices
Imports Ixleza.ERP.Generic.List
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Transportation.TransportService
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Transportation.GEIS
Imports Ixleza.ElvaLia.General
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.Transportation
Imports Ixleza.ERP.Entities
Imports Ixleza.ElvaLia.SQLClient.Utils
Imports DateTime = System.DateTime
Imports Ixleza.ElvaLia.TypeExtensions

Namespace Transportation

	''' <summary>
	''' Creates and refills shipping-label rows in DOPRAVA_NakladoveListy and exposes single-column
	''' getters and setters on those rows keyed by label ID. AddNew drives the main path: it reuses
	''' the label already linked to the source document or adds a blank row, then loads the
	''' recipient (GetPrijemceInfo), carrier data (GetDopravaInfo), sender address, barcode and
	''' routing codes, and writes them all in one UPDATE. After that UPDATE it adds carrier service
	''' settings for some formats and copies document lines into DOPRAVA_NakladoveListy_Items
	''' through InsertItemsIntoPackingLabel. Each database member opens its own SQLCommand and logs
	''' exceptions through Logger.LogEx instead of rethrowing, so callers see fallback values such
	''' as -1, an empty string or a new empty object rather than errors.
	''' </summary>
	Public Class PackingLabel
		Inherits UIBase(Of IPackingLabel)

		Public Enum c_Typ_Rady As Integer
			c_NakladovyList = 1
			c_CarovyKod = 2
		End Enum

		''' <summary>
		''' Chooses which link column ties a label to its source: DeliveryNote uses ID_DodaciList,
		''' Document uses ID_Doklad, and Order uses ID_Objednavka (filled only with PackSeparately).
		''' _Nothing (-1) means no source document, so the existence check, item copying and
		''' currency lookup are all skipped for it.
		''' </summary>
		Public Enum DocumentTypeToCheck As Integer
			_Nothing = -1
			DeliveryNote = 1
			Document = 2
			Order = 3
		End Enum

		''' <summary>
		''' Returns the ID of the label already linked to the given delivery note or document, or
		''' -1. Only DeliveryNote and Document are searched; Order and _Nothing return -1 at once,
		''' so AddNew creates a new row for them on every call. ScalarInt32 is given -1 as its
		''' fallback value.
		''' </summary>
		Public Shared Function ExistujeNakladovyList(ByVal IDDoklad As Integer, DocumentTypeToCheck As DocumentTypeToCheck) As Integer
			Using db As New SQLCommand
				Try
					Select Case DocumentTypeToCheck
						Case DocumentTypeToCheck.DeliveryNote
							db.CommandText = "SELECT ID from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID_DodaciList=" & IDDoklad
						Case DocumentTypeToCheck.Document
							db.CommandText = "SELECT ID from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID_Doklad=" & IDDoklad
						Case Else
							Return -1
					End Select
					Return db.ScalarInt32(-1)
				Catch ex As Exception
					' After logging, execution leaves the Using block and reaches the final Return
					' -1, so a failed lookup reads as "no label exists".
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
			Return -1
		End Function

		''' <summary>
		''' AddNew writes the numeric value of this enum into the PackingLabelType column; the
		''' Description attributes hold the display texts for the two kinds.
		''' </summary>
		Public Enum PackingLabelType As Integer
			<ComponentModel.Description("Balík")>
			Package = 0
			<ComponentModel.Description("Přepravka")>
			Crate = 1
		End Enum

		''' <summary>
		''' Creates new instance of packing label form 
		''' </summary>
		''' <returns>ID of packing label created</returns>
		Public Shared Function Add() As Integer
			Return UI.Add()
		End Function

		Public Shared Function Open(PackingLabelID As Integer) As Integer
			Return UI.Open(PackingLabelID)
		End Function

		''' <summary>
		''' Forwards to DeletePackingLabels: the same ID list comes back when the DELETE ran, and an
		''' empty list comes back when it failed.
		''' </summary>
		Public Shared Function Delete(PackingLabelsIDs As List(Of Integer)) As List(Of Integer)
			Return DeletePackingLabels(PackingLabelsIDs)
		End Function

		''' <summary>
		''' Input bag for AddNew. The constructor sets the eight identifying values and the rest are
		''' set through properties. Defaults of -1 mean "not set". Zero prices and blank symbols
		''' make AddNew fall back to values configured on the transport through
		''' zl_Get_Udaj_Dynamicky.
		''' </summary>
		Public Class CreateOptions
			Property SystemBranchID As Integer = -1
			Property WarehouseID As Integer = -1
			Property TransportID As Integer = -1
			''' <summary>
			''' Written to ID_Poddoprava and passed to GetDopravaInfo, where it selects the pickup
			''' place name.
			''' </summary>
			Property SubTransportID As Integer = -1
			Property PartnerID As Integer = -1
			Property PartnerBranchID As Integer = -1
			Property SenderID As Integer = -1
			Property DocumentID As Integer = -1
			Property DocumentTypeToCheck As DocumentTypeToCheck = DocumentTypeToCheck._Nothing
			''' <summary>
			''' AddNew uses this only when Price.ToString.ToInt32 is non-zero; otherwise
			''' Cena_Zasilky comes from the transport's Cena_Zasilky field.
			''' </summary>
			Property Price As Double = 0
			''' <summary>
			''' Cash-on-delivery amount. When non-zero it fills Slozenka_Castka, Dobirka_Castka and
			''' the numeric Dobirka_Castka_Hodnota. It is also always the source of Dobirka_Slovy,
			''' even when zero.
			''' </summary>
			Property PriceSlozenka As Double = 0
			Property DocumentNumber As String = ""
			Property Note As String = ""
			''' <summary>
			''' When not blank, only the part returned by ExtractNumbers(False) is stored as
			''' Slozenka_Variabil; when blank, the transport's configured value is used instead.
			''' </summary>
			Property VariableSymbol As String = ""
			Property SpecificSymbol As String = ""
			''' <summary>
			''' Written to Balik_Pocet; PackageNumber below goes to Balik_Cislo.
			''' </summary>
			Property NumberOfPackages As Integer = 1
			Property PackageNumber As Integer = 1
			Property IsInterbranch As Boolean = False
			''' <summary>
			''' Matters only for Order: ID_Objednavka gets DocumentID when True and -1 when False.
			''' </summary>
			Property PackSeparately As Boolean = False
			Property PackingLabelType As PackingLabelType = PackingLabelType.Package
			Sub New(SystemBranchID As Integer, WarehouseID As Integer, TransportID As Integer, IsInterBranch As Boolean, PartnerID As Integer, PartnerBranchID As Integer, DocumentID As Integer, DocumentType As DocumentTypeToCheck)
				Me.SystemBranchID = SystemBranchID
				Me.WarehouseID = WarehouseID
				Me.TransportID = TransportID
				Me.IsInterbranch = IsInterBranch
				Me.PartnerID = PartnerID
				Me.PartnerBranchID = PartnerBranchID
				Me.DocumentID = DocumentID
				Me.DocumentTypeToCheck = DocumentType
			End Sub
		End Class

		''' <summary>
		''' Overwrites weight and the three dimensions of one label: Length goes to Rozmer_X, Width
		''' to Rozmer_Y and Height to Rozmer_Z. Each Double is turned into text with the current
		''' culture and stored as a quoted string, so 2.5 becomes '2,5' under a culture whose
		''' decimal separator is a comma. Errors are logged only.
		''' </summary>
		Public Shared Function UpdateParams(ID As Integer, Weight As Double, Length As Double, Width As Double, Height As Double)
			Try
				Using db As New SQLCommand
					db.CommandText = "UPDATE DOPRAVA_NakladoveListy SET "
					db.CommandText += "Hmotnost_Zasilky='" & Weight.ToString & "',"
					db.CommandText += "Rozmer_X='" & Length.ToString & "',"
					db.CommandText += "Rozmer_Y='" & Width.ToString & "',"
					db.CommandText += "Rozmer_Z='" & Height.ToString & "' "
					db.CommandText += "WHERE ID=" & ID
					db.ExecuteNonQuery()
				End Using
			Catch ex As Exception
				Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
			End Try
		End Function

		''' <summary>
		''' Creates or refills the label for Options and returns its ID, or -1 when the numbering
		''' series is missing or used up, or when any step throws. Steps in order: find or add the
		''' row, load the recipient, build the SET list (link, series number, barcode, addresses,
		''' carrier fields, amounts, routing), run one UPDATE, add carrier service settings, then
		''' copy items. Recipient data is loaded first because its StatID selects the numbering
		''' series and its country and PSC drive routing.
		''' </summary>
		Public Shared Function AddNew(Options As CreateOptions) As Long
			Using db As New SQLCommand
				Try
					Dim PackingLabelID As Integer = -1
					Dim bIsNewLabel As Boolean = False
					' Reuses the label already linked to a delivery note or document, so calling
					' again refills that row instead of duplicating it. Every other case inserts a
					' blank row through Database.Table.AddRow, and the UPDATE below fills it.
					PackingLabelID = ExistujeNakladovyList(Options.DocumentID, Options.DocumentTypeToCheck)
					If PackingLabelID < 0 Then
						PackingLabelID = Database.Table.AddRow("DOPRAVA_NakladoveListy")
						bIsNewLabel = True
					End If

					Dim SQL As New Text.StringBuilder
					Dim sCarovyKod As String = ""
					Dim int_CiselnaRadaID As Integer = -1

					' Loaded before the SET list because Prijemce.StatID selects the numbering
					' series and Prijemce.StatZkratka and Prijemce.PSC feed routing and RT_EAN_B.
					Dim Prijemce As PrijemceInfo = GetPrijemceInfo(Options.IsInterbranch, Options.PartnerID, Options.PartnerBranchID, Options.DocumentID, Options.DocumentTypeToCheck)

					SQL.Append("UPDATE DOPRAVA_NakladoveListy  SET ")
					SQL.Append("SystemBranchID = " & Options.SystemBranchID & ", ")
					SQL.Append("WarehouseID = " & Options.WarehouseID & ", ")
					SQL.Append("PackingLabelType = " & Options.PackingLabelType & ", ")
					' ManifestID is reset to -1 on every call, including when an existing label is
					' refilled.
					SQL.Append("ManifestID = -1, ")
					SQL.Append("IsInterBranch = " & If(Options.IsInterbranch = True, 1, 0) & ", ")
					SQL.Append("ID_Doprava=" & Options.TransportID & ", ")
					SQL.Append("ID_Poddoprava=" & Options.SubTransportID & ", ")

					' With _Nothing no link column is written. With Order and PackSeparately False
					' the order link is set to -1.
					Select Case Options.DocumentTypeToCheck
						Case DocumentTypeToCheck.Order
							SQL.Append("ID_Objednavka=" & If(Options.PackSeparately, Options.DocumentID, -1) & ", ")
						Case DocumentTypeToCheck.DeliveryNote
							SQL.Append("ID_DodaciList=" & Options.DocumentID & ", ")
						Case DocumentTypeToCheck.Document
							SQL.Append("ID_Doklad=" & Options.DocumentID & ", ")
					End Select

					' The issue date is reset to the server time on every call, not only on
					' creation.
					SQL.Append("Datum_Vystaveni=getdate(), ")
					' A series number is assigned only to new labels, so refilling an existing
					' label keeps its original Ciselna_Rada.
					If bIsNewLabel Then
						SQL.Append("Ciselna_Rada='" & CorrectSQLString(Documents.Series.GetFinal(New Session(Options.SystemBranchID, Options.WarehouseID), Documents.SeriesDocuments.NakladovyList).Number, 25) & "', ")
					End If

					' A dynamic barcode is produced only when GetEANStaticByBarCode returns False
					' for the transport; otherwise sCarovyKod stays empty here.
					If Not TransportService.Transport.GetEANStaticByBarCode(Options.TransportID) Then
						'Nastavuji EAN, pokud doprava podporuje dynamické EAN
						If bIsNewLabel = True Or (TestOrigDoprava(PackingLabelID) <> Options.TransportID) Then
							' The series is chosen per transport and recipient country. When none
							' is found, the user is told and -1 is returned before the UPDATE
							' runs, so a row just added at the start of the method keeps its blank
							' values.
							int_CiselnaRadaID = Transportation.CiselneRady.GetCiselnaRadaID(Options.TransportID, Prijemce.StatID)
							If int_CiselnaRadaID = -1 Then
								UI.MsgBoxInformation("Nepodařilo se najít číselnou řadu dopravy. Zkontrolujte prosím nastavení!")
								Return -1
							End If
							' TestCiselnaRada drives three outcomes. -1 draws a code silently. A
							' positive count warns how many documents remain and then draws a
							' code; for example, 12 shows "12" in the message. Zero means the
							' series has expired: the user is warned and -1 is returned. Any other
							' negative value matches no branch and leaves sCarovyKod empty.
							If Transportation.CiselneRady.TestCiselnaRada(int_CiselnaRadaID) = -1 Then
								sCarovyKod = Transportation.CiselneRady.GetEANDynamic(int_CiselnaRadaID)
							ElseIf Transportation.CiselneRady.TestCiselnaRada(int_CiselnaRadaID) > 0 Then
								UI.MsgBoxExclamation("Upozornění...!!!" & vbNewLine & _
																						 "Do vypršení číselné řady : " & Transportation.CiselneRady.CiselnaRadaNazev(int_CiselnaRadaID) & " zbývá " & _
																						 Transportation.CiselneRady.TestCiselnaRada(int_CiselnaRadaID) & " dokumentů")
								sCarovyKod = Transportation.CiselneRady.GetEANDynamic(int_CiselnaRadaID)
							ElseIf Transportation.CiselneRady.TestCiselnaRada(int_CiselnaRadaID) = 0 Then
								UI.MsgBoxExclamation("Upozornění...!!!" & vbNewLine & "Číselná řada : " & Transportation.CiselneRady.CiselnaRadaNazev(int_CiselnaRadaID) & " vypršela. ")
								Return -1
							End If
						Else
							' The stored code has already been through the carrier formatting
							' below when the label was first created, so it is reused as it
							' stands.
							sCarovyKod = EANDynamic(PackingLabelID)
						End If
					End If

					' Supplies the transport's static barcode, its data format and the pickup
					' place name; on a missing transport or an error the values are "" and -1.
					Dim transportInfo As DopravaInfo = GetDopravaInfo(Options.TransportID, Options.SubTransportID)

					If bIsNewLabel Then
						' For new labels on transports without a static code, the dynamic code is
						' also stored as EAN_Static.
						If transportInfo.CarovyKodStatic.Length = 0 Then
							transportInfo.CarovyKodStatic = sCarovyKod
						End If

						' Carrier-specific reshaping for new labels only: GLS wraps the code with
						' GetGLSBarcode, and the two Czech Post formats use GetCzechPostBarCode
						' for the transport. DPD, GEIS, SimpleRoutenEAN and PPL keep the code
						' unchanged. DPD_GeoAPI and unknown formats match no case, so they also
						' keep it.
						Select Case transportInfo.DataFormatType
							Case DopravciDataFormat.DPD
								sCarovyKod = sCarovyKod
							Case DopravciDataFormat.GLS
								sCarovyKod = GLS.GLS.GetGLSBarcode(sCarovyKod).Barcode
							Case DopravciDataFormat.CzechPost_DR
								sCarovyKod = TransportService.Transport.CzechPost_DR.GetCzechPostBarCode(Options.TransportID, sCarovyKod)
							Case DopravciDataFormat.CzechPost_EMS
								sCarovyKod = TransportService.Transport.CzechPost_EMS.GetCzechPostBarCode(Options.TransportID, sCarovyKod)
							Case DopravciDataFormat.GEIS
								sCarovyKod = sCarovyKod
							Case DopravciDataFormat.SimpleRoutenEAN
								sCarovyKod = sCarovyKod
							Case DopravciDataFormat.PPL
								sCarovyKod = sCarovyKod
						End Select
					End If

					' The two barcodes are bound as NVarChar parameters with sizes 35 and 30. The
					' other text values are embedded after passing through CorrectSQLString with a
					' per-column length argument.
					SQL.Append("EAN_Dynamic=" & db.AddParameter("@EAN_Dynamic", SqlDbType.NVarChar, sCarovyKod, 35) & ", ")
					SQL.Append("EAN_Static=" & db.AddParameter("@EAN_Static", SqlDbType.NVarChar, transportInfo.CarovyKodStatic, 30) & ", ")
					SQL.Append("Poznamka_1='" & CorrectSQLString(Options.Note.Trim, 250) & "', ")
					' Poznamka_2 carries the pickup place name; Poznamka_3 and Poznamka_4 are
					' cleared on every call.
					SQL.Append("Poznamka_2='" & CorrectSQLString(transportInfo.PickupPlaceName, 250) & "', ")
					SQL.Append("Poznamka_3='',")
					SQL.Append("Poznamka_4='', ")
					SQL.Append("ID_Partner=" & Options.PartnerID & ", ")
					SQL.Append("ID_Prijemce=" & Options.PartnerBranchID & ", ")
					' Prijemce.Nazev is the recipient or branch name that GetPrijemceInfo reads
					' from its NazevPobocky column.
					SQL.Append("Prijemce_NazevFirmy='" & CorrectSQLString(Prijemce.Nazev, 140) & "', ")
					SQL.Append("Prijemce_Ulice='" & CorrectSQLString(Prijemce.Ulice, 100) & "', ")
					SQL.Append("Prijemce_Mesto='" & CorrectSQLString(Prijemce.Mesto, 140) & "', ")
					SQL.Append("Prijemce_PSC='" & CorrectSQLString(Prijemce.PSC, 10) & "', ")
					SQL.Append("Prijemce_Okres='" & CorrectSQLString(Prijemce.Okres, 50) & "', ")
					SQL.Append("Prijemce_Kraj='" & CorrectSQLString(Prijemce.Kraj, 30) & "', ")
					' The country name is looked up again from Prijemce.StatID with GetItem index
					' 1; the abbreviation comes straight from Prijemce.
					SQL.Append("Prijemce_Stat='" & CorrectSQLString(GetItem(Prijemce.StatID, 1), 50) & "', ")
					SQL.Append("Prijemce_Stat_Zkratka='" & CorrectSQLString(Prijemce.StatZkratka, 10) & "', ")
					SQL.Append("Prijemce_Telefon='" & CorrectSQLString(Prijemce.Telefon, 30) & "', ")
					SQL.Append("Prijemce_Fax='" & CorrectSQLString(Prijemce.Fax, 30) & "', ")
					SQL.Append("Prijemce_Mobil='" & CorrectSQLString(Prijemce.Mobil, 30) & "', ")
					SQL.Append("Prijemce_Email='" & CorrectSQLString(Prijemce.Email, 60) & "', ")
					SQL.Append("Prijemce_ICO='" & CorrectSQLString(Prijemce.ICO, 20) & "', ")
					SQL.Append("Prijemce_DIC='" & CorrectSQLString(Prijemce.DIC, 20) & "',")
					SQL.Append("Stanice_Urceni='" & CorrectSQLString(Prijemce.StaniceUrceni, 50) & "', ")
					SQL.Append("RecipientTransportNote1='" & CorrectSQLString(Prijemce.RecipientTransportNote1, 50) & "', ")
					SQL.Append("RecipientTransportNote2='" & CorrectSQLString(Prijemce.RecipientTransportNote2, 50) & "', ")
					SQL.Append("RecipientTransportNote3='" & CorrectSQLString(Prijemce.RecipientTransportNote3, 50) & "', ")
					SQL.Append("RecipientTransportNote4='" & CorrectSQLString(Prijemce.RecipientTransportNote4, 50) & "', ")
					SQL.Append("RecipientTransportNote5='" & CorrectSQLString(Prijemce.RecipientTransportNote5, 50) & "', ")
					SQL.Append("RecipientTransportNote6='" & CorrectSQLString(Prijemce.RecipientTransportNote6, 50) & "', ")

					' The sender address comes from the settings of a session built from Options'
					' branch and warehouse, while ID_Odesilatel below takes IDProvozovna from the
					' current Session.Info.
					Dim odesilatelProvozovna As Partners.Adresa = SettingForProvozovnyStrediskaSklady.AdresaSidla(New Session(Options.SystemBranchID, Options.WarehouseID))

					SQL.Append("ID_Odesilatel=" & Session.Info.IDProvozovna & ", ")
					SQL.Append("Odesilatel_NazevFirmy='" & CorrectSQLString(odesilatelProvozovna.Nazev, 140) & "', ")
					SQL.Append("Odesilatel_Ulice='" & CorrectSQLString(odesilatelProvozovna.AdrUlice, 100) & "', ")
					SQL.Append("Odesilatel_Mesto='" & CorrectSQLString(odesilatelProvozovna.AdrMesto, 140) & "', ")
					' The sender PSC is trimmed, converted to Int32 and formatted as "### ##", so
					' "11000" becomes "110 00" and a code with a leading zero such as "01234"
					' becomes "12 34".
					SQL.Append("Odesilatel_PSC='" & CorrectSQLString(odesilatelProvozovna.AdrPSC.Trim.ToInt32.ToString("### ##"), 10) & "', ")
					SQL.Append("Odesilatel_Okres='" & CorrectSQLString(odesilatelProvozovna.AdrOkres, 60) & "', ")
					SQL.Append("Odesilatel_Stat='" & CorrectSQLString(odesilatelProvozovna.AdrStat, 30) & "', ")
					SQL.Append("Odesilatel_Stat_Zkratka='" & CorrectSQLString(odesilatelProvozovna.AdrStatZkratka, 10) & "', ")
					SQL.Append("Odesilatel_Telefon='" & CorrectSQLString(odesilatelProvozovna.AdrTelefon, 30) & "', ")
					SQL.Append("Odesilatel_Fax='" & CorrectSQLString(odesilatelProvozovna.AdrFax, 30) & "', ")
					SQL.Append("Odesilatel_Mobil='" & CorrectSQLString(odesilatelProvozovna.AdrMobil, 30) & "', ")
					SQL.Append("Odesilatel_Email='" & CorrectSQLString(odesilatelProvozovna.AdrEmail, 60) & "', ")
					SQL.Append("Odesilatel_ICO='" & CorrectSQLString(odesilatelProvozovna.ICO, 20) & "', ")
					SQL.Append("Odesilatel_DIC='" & CorrectSQLString(odesilatelProvozovna.DIC, 20) & "', ")
					' The following carrier fields come from the transport's configured item of
					' the same name through zl_Get_Udaj_Dynamicky, which runs one query per field.
					SQL.Append("Dorucit_Ve_Volno='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Dorucit_Ve_Volno"), 20) & "', ")
					SQL.Append("Oznamit_Doruc_Odesilateli='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Oznamit_Doruc_Odesilateli"), 20) & "', ")
					SQL.Append("Oznamit_Doruc_Prijemci='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Oznamit_Doruc_Prijemci"), 20) & "', ")
					SQL.Append("Podaci_Posta='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Podaci_Posta"), 50) & "', ")
					SQL.Append("TypObsahuZasilky='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "TypObsahuZasilky"), 30) & "', ")
					SQL.Append("PopisObsahuZasilky='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "PopisObsahuZasilky"), 110) & "', ")
					SQL.Append("DruhObalu='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "DruhObalu"), 20) & "', ")
					SQL.Append("DruhZasilky_MV='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "DruhZasilky_MV"), 20) & "', ")

					' GEIS labels get a numeric weight of 1; the other formats take the
					' transport's configured Hmotnost_Zasilky text. UpdateParams or the Vaha
					' setter can change the weight later.
					Select Case transportInfo.DataFormatType
						Case DopravciDataFormat.GEIS
							SQL.Append("Hmotnost_Zasilky=1, ")
						Case Else
							SQL.Append("Hmotnost_Zasilky='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Hmotnost_Zasilky"), 30) & "', ")
					End Select

					SQL.Append("Rozmer_X='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Rozmer_X"), 10) & "', ")
					SQL.Append("Rozmer_Y='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Rozmer_Y"), 10) & "', ")
					SQL.Append("Rozmer_Z='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Rozmer_Z"), 10) & "', ")

					' Explicit prices win over the configured one. Both paths format with
					' "###0.00", so 125 becomes "125.00" under a period-separator culture.
					If Options.Price.ToString.ToInt32 <> 0 Then
						SQL.Append("Cena_Zasilky='" & CorrectSQLString(Numeric.ToDouble(Options.Price).ToString("###0.00"), 20) & "', ")
					Else
						SQL.Append("Cena_Zasilky='" & CorrectSQLString(Numeric.ToDouble(zl_Get_Udaj_Dynamicky(Options.TransportID, "Cena_Zasilky")).ToString("###0.00"), 20) & "', ")
					End If

					Dim PriceSlozenka As String = ""
					' With an explicit amount, the same formatted string fills the three
					' cash-on-delivery columns. Without one, Slozenka_Castka comes from the
					' configured Slozenka_Castka field, while both Dobirka columns come from the
					' separate Dobirka_Castka field.
					If Options.PriceSlozenka.ToString.ToInt32 <> 0 Then
						PriceSlozenka = Numeric.ToDouble(Options.PriceSlozenka).ToString("###0.00")
						SQL.Append("Slozenka_Castka='" & CorrectSQLString(PriceSlozenka, 20) & "', ")
						SQL.Append("Dobirka_Castka_Hodnota=" & Numeric.ToSQLFormat(Numeric.ToDouble(PriceSlozenka)) & ", ")
						SQL.Append("Dobirka_Castka='" & CorrectSQLString(PriceSlozenka, 20) & "', ")
					Else
						PriceSlozenka = Numeric.ToDouble(zl_Get_Udaj_Dynamicky(Options.TransportID, "Slozenka_Castka")).ToString("###0.00")
						SQL.Append("Slozenka_Castka='" & CorrectSQLString(PriceSlozenka, 20) & "', ")
						SQL.Append("Dobirka_Castka_Hodnota=" & Numeric.ToSQLFormat(Numeric.ToDouble(zl_Get_Udaj_Dynamicky(Options.TransportID, "Dobirka_Castka")).ToString("###0.00")) & ", ")
						SQL.Append("Dobirka_Castka='" & CorrectSQLString(Numeric.ToDouble(zl_Get_Udaj_Dynamicky(Options.TransportID, "Dobirka_Castka")).ToString("###0.00"), 20) & "', ")
					End If

					Try
						' Stores the last two characters of PriceSlozenka, which are the
						' hundredths in the "###0.00" format; "349.50" gives "50". Substring
						' throws on strings shorter than two characters, and the Catch then writes
						' '0'.
						SQL.Append("Dobirka_Castka_Hal='" & CorrectSQLString(PriceSlozenka.Substring(PriceSlozenka.Length - 2, 2)) & "', ")

					Catch
						SQL.Append("Dobirka_Castka_Hal='0', ")

					End Try

					' The whole amount is written with "# ### ##0.00" only for delivery notes and
					' documents, so 1234567.5 becomes "1 234 567.50". Orders and _Nothing get
					' '0.00', and so does any parse or format error.
					Try
						Select Case Options.DocumentTypeToCheck
							Case DocumentTypeToCheck._Nothing
								SQL.Append("Dobirka_Castka_Cela='0.00', ")
							Case DocumentTypeToCheck.DeliveryNote
								SQL.Append("Dobirka_Castka_Cela='" & CorrectSQLString(PriceSlozenka.ToDouble().ToString("# ### ##0.00"), 20) & "', ")
							Case DocumentTypeToCheck.Document
								SQL.Append("Dobirka_Castka_Cela='" & CorrectSQLString(PriceSlozenka.ToDouble().ToString("# ### ##0.00"), 20) & "', ")
							Case Else
								SQL.Append("Dobirka_Castka_Cela='0.00', ")
						End Select
					Catch
						SQL.Append("Dobirka_Castka_Cela='0.00', ")

					End Try

					' The currency comes from the source document: a delivery note uses
					' DeliveryNoteBase.IDMenaCizi and a document uses
					' Invoice.Castka(...).IDMenaCizi. GetItem index 2 turns that ID into the
					' stored text. Without a linked document the currency is '' and -1.
					Select Case Options.DocumentTypeToCheck
						Case DocumentTypeToCheck._Nothing
							SQL.Append("Dobirka_Castka_Mena='', ")
							SQL.Append("Dobirka_Castka_IDMena=-1, ")
						Case DocumentTypeToCheck.DeliveryNote
							SQL.Append("Dobirka_Castka_Mena='" & CorrectSQLString(GetItem(DeliveryNoteBase.IDMenaCizi(Options.DocumentID), 2), 20) & "', ")
							SQL.Append("Dobirka_Castka_IDMena=" & DeliveryNoteBase.IDMenaCizi(Options.DocumentID) & ", ")
						Case DocumentTypeToCheck.Document
							SQL.Append("Dobirka_Castka_Mena='" & CorrectSQLString(GetItem(Invoice.Castka(Options.DocumentID).IDMenaCizi, 2), 20) & "', ")
							SQL.Append("Dobirka_Castka_IDMena=" & Invoice.Castka(Options.DocumentID).IDMenaCizi & ", ")
						Case Else
							SQL.Append("Dobirka_Castka_Mena='', ")
							SQL.Append("Dobirka_Castka_IDMena=-1, ")
					End Select


					' The variable symbol keeps only what ExtractNumbers(False) returns, from
					' whichever source is used, while the specific symbol below is only trimmed.
					If Not Options.VariableSymbol.Trim = "" Then
						SQL.Append("Slozenka_Variabil='" & CorrectSQLString(Options.VariableSymbol.ExtractNumbers(False).Trim, 30) & "', ")
					Else
						SQL.Append("Slozenka_Variabil='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Slozenka_Variabil").ExtractNumbers(False), 30) & "', ")
					End If

					If Not Options.SpecificSymbol.Trim = "" Then
						SQL.Append("Slozenka_Specificky='" & CorrectSQLString(Options.SpecificSymbol.Trim, 20) & "', ")
					Else
						SQL.Append("Slozenka_Specificky='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Slozenka_Specificky"), 20) & "', ")
					End If

					' Both package counters go through ToString.ToInt32 before being embedded as
					' numbers.
					SQL.Append("Balik_Cislo=" & Options.PackageNumber.ToString.ToInt32 & ", ")
					SQL.Append("Balik_Pocet=" & Options.NumberOfPackages.ToString.ToInt32 & ", ")
					' The amount in words is built from Options.PriceSlozenka even when the stored
					' amounts came from the configured fields.
					SQL.Append("Dobirka_Slovy='" & CorrectSQLString(Options.PriceSlozenka.ToString.NumberToWord, 100) & "', ")
					SQL.Append("Slozenka_Ucet='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Slozenka_Ucet"), 100) & "', ")
					SQL.Append("Slozenka_KodBanky='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Slozenka_KodBanky"), 20) & "', ")
					SQL.Append("Slozenka_Kontantni='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Slozenka_Kontantni"), 5) & "', ")
					SQL.Append("Slozenka_TR_Kod='" & CorrectSQLString(zl_Get_Udaj_Dynamicky(Options.TransportID, "Slozenka_TR_Kod"), 70) & "', ")
					' Dete_Group holds the current local time, formatted with the country's
					' TransportationDateFormat.
					SQL.Append("Dete_Group='" & CorrectSQLString(DateTime.Now.ToString(Config.Configuration(Of Config.Global.Localization.CountryOptions).O.TransportationDateFormat), 20) & "', ")

					' Pickup routing: GEIS uses the transport's client number as the route and
					' takes the depot from the GEIS route for the configured pickup country and
					' PSC. Other formats read DopravaRoutingSettings, which also supply
					' RT_Kod_Zeme_Start, a column not written for GEIS.
					Select Case transportInfo.DataFormatType
						Case DopravciDataFormat.GEIS
							SQL.Append("RT_Trasa_Svoz='" & CorrectSQLString(TransportService.Transport.ClientNumber(Options.TransportID), 50) & "', ")
							SQL.Append("RT_Depo_Svoz='" & CorrectSQLString(GEIS.GEIS.GetRouten_Trasa(GEIS.GEIS.GEIS_SvozStat(Options.TransportID), GEIS.GEIS.GEIS_SvozPSC(Options.TransportID)).CisloDepa, 50) & "', ")

						Case Else
							Dim dopravaSettigns As SettingForDoprava.DopravaRoutingSettings = SettingForDoprava.GetDopravaRoutingSettings(Options.TransportID)
							SQL.Append("RT_Trasa_Svoz='" & CorrectSQLString(dopravaSettigns.TrasaSvoz, 50) & "', ")
							SQL.Append("RT_Depo_Svoz='" & CorrectSQLString(dopravaSettigns.DepoSvoz, 50) & "', ")
							SQL.Append("RT_Kod_Zeme_Start='" & CorrectSQLString(dopravaSettigns.DepoSvozKodZeme, 50) & "', ")

					End Select

					Dim cTrasa_Rozvoz As String = ""
					Dim cDepo_Rozvoz As String = ""
					' Delivery routing is looked up per carrier from the recipient country
					' abbreviation and PSC. SimpleRoutenEAN and PPL clear both values. The Czech
					' Post formats, DPD_GeoAPI and unknown formats match no case and keep the
					' empty defaults.
					Select Case transportInfo.DataFormatType
						Case DopravciDataFormat.DPD
							cTrasa_Rozvoz = DPD.DPD.GetRouten_Trasa(Prijemce.StatZkratka, Prijemce.PSC)
							cDepo_Rozvoz = DPD.DPD.GetRouten_Depo(Prijemce.StatZkratka, Prijemce.PSC)

						Case DopravciDataFormat.GLS
							Dim GLSRouteDetail As GLS.GLS.GLSRouteDetail = GLS.GLS.GetGLSRouteDetail(Prijemce.StatZkratka, Prijemce.PSC)
							cTrasa_Rozvoz = GLSRouteDetail.Driver
							cDepo_Rozvoz = GLSRouteDetail.Depo

						Case DopravciDataFormat.GEIS
							Dim objRouteData As RouteData = GEIS.GEIS.GetRouten_Trasa(Prijemce.StatZkratka, Prijemce.PSC)
							cTrasa_Rozvoz = objRouteData.DorucovaciTrasa
							cDepo_Rozvoz = objRouteData.CisloDepa

						Case DopravciDataFormat.SimpleRoutenEAN
							cTrasa_Rozvoz = ""
							cDepo_Rozvoz = ""

						Case DopravciDataFormat.PPL
							cTrasa_Rozvoz = ""
							cDepo_Rozvoz = ""
					End Select

					SQL.Append("RT_Trasa_Rozvoz='" & CorrectSQLString(cTrasa_Rozvoz, 50) & "', ")
					SQL.Append("RT_Depo_Rozvoz='" & CorrectSQLString(cDepo_Rozvoz, 50) & "', ")

					' Destination country number from DOPRAVA_Routen_Zeme, matched on
					' Prijemce.StatZkratka; it also becomes part of RT_EAN_B.
					Dim cKodZeme_Cil As String = GetRouten_CisloZeme(Prijemce.StatZkratka, 1).Trim
					SQL.Append("RT_Kod_Zeme_Cil='" & CorrectSQLString(cKodZeme_Cil, 50) & "', ")

					' Transport code from DOPRAVA_CIS_SeznamDoprav, reused in RT_EAN_B.
					Dim cKodDopravy As String = GetRouten_KodDopravy(Options.TransportID).Trim

					SQL.Append("RT_Kod_Dopravy='" & CorrectSQLString(cKodDopravy) & "', ")

					SQL.Append("RT_Kod_Dopravy_Text='" & CorrectSQLString(GetRouten_KodDopravyText(Options.TransportID), 10) & "', ")
					' Routing table version read from DOPRAVA_Routen_Verze.
					SQL.Append("RT_RoutenVersion='" & CorrectSQLString(GetRouten_Verze(1), 10) & "', ")
					SQL.Append("RT_EAN_A='" & CorrectSQLString(sCarovyKod, 50) & "', ")

					' GEIS labels get GEIS's own check character and per-recipient D12, SMS and
					' phone notice flags. Every other format gets a Modulo10 check character and
					' zeroed GEIS flags.
					Select Case transportInfo.DataFormatType
						Case DopravciDataFormat.GEIS
							SQL.Append("RT_EAN_A_ControlChar='" & CorrectSQLString(GEIS.GEIS.GetTrackingNumberControlChar(sCarovyKod), 10) & "', ")
							SQL.Append("GEIS_D12=" & If(GEIS.GEIS.GEIS_UseD12(Options.PartnerBranchID) = True, 1, 0) & ", ")
							SQL.Append("GEIS_SMSAvizo=" & If(GEIS.GEIS.GEIS_UseSMSAvizo(Options.PartnerBranchID) = True, 1, 0) & ", ")
							SQL.Append("GEIS_TelAvizo=" & If(GEIS.GEIS.GEIS_UseTelAvizo(Options.PartnerBranchID) = True, 1, 0) & ", ")

						Case Else
							SQL.Append("RT_EAN_A_ControlChar='" & CorrectSQLString(sCarovyKod.GetControlChar(ControlCharType.Modulo10), 10) & "', ")
							SQL.Append("GEIS_D12=0, ")
							SQL.Append("GEIS_SMSAvizo=0, ")
							SQL.Append("GEIS_TelAvizo=0, ")

					End Select

					' RT_EAN_B joins the recipient PSC left-padded with zeros to 7 characters, the
					' barcode, the transport code and the destination country number. For example,
					' PSC "12345", barcode "9876", code "7" and country "42" give
					' "00123459876742". The check character below is computed over that same
					' string.
					SQL.Append("RT_EAN_B='" & CorrectSQLString(Prijemce.PSC.PadLeft(7, "0"c) & sCarovyKod & cKodDopravy & cKodZeme_Cil, 50) & "', ")
					SQL.Append("RT_EAN_B_ControlChar='" & CorrectSQLString(String.Concat(Prijemce.PSC.PadLeft(7, "0"c), sCarovyKod, cKodDopravy, cKodZeme_Cil).GetControlChar(ControlCharType.Modulo10), 10) & "', ")
					' Saturday delivery is reset to 0 on every call; SobotniDoruceni can set it
					' afterwards.
					SQL.Append("Dorucit_Sobota=0, ")

					' Last SET clause, so it has no trailing comma and WHERE follows. Any new
					' column must be appended before it, ending with ", ". Delivery notes find the
					' business case through TypVazby.ObjednavkaOdberatelePolozka and documents
					' through TypVazby.VydanaFaktura.
					Select Case Options.DocumentTypeToCheck
						Case DocumentTypeToCheck._Nothing
							SQL.Append("ID_Pripad=null ")
						Case DocumentTypeToCheck.DeliveryNote
							SQL.Append("ID_Pripad=" & BusinessCases.BusinessCase.GetIDPripadu(Options.DocumentID, BusinessCases.TypVazby.ObjednavkaOdberatelePolozka) & " ")
						Case DocumentTypeToCheck.Document
							SQL.Append("ID_Pripad=" & BusinessCases.BusinessCase.GetIDPripadu(Options.DocumentID, BusinessCases.TypVazby.VydanaFaktura) & " ")
						Case Else
							SQL.Append("ID_Pripad=null ")
					End Select

					SQL.Append("WHERE ID=" & PackingLabelID)

					db.CommandText = SQL.ToString
					' One UPDATE writes every field; nothing above touches the row except AddRow.
					db.ExecuteNonQuery()

					' Runs after the UPDATE because these calls attach service settings to the
					' finished label. Their options are read from the transport's XMLSettings.
					Select Case transportInfo.DataFormatType

						Case DopravciDataFormat.PPL
							Dim objSetup As PPL.PPL_MyAPI.PPLMyAPIServices = PPL.PPL_MyAPI.XMLSettings(Options.TransportID)
							Dim NL_ID As Integer = PackingLabelID

							PPL.PPL_MyAPI.AddPPLSettingsToPackingLabel(NL_ID, Options.TransportID, objSetup.PPLSluzba, objSetup.SobotniDoruceni, objSetup.VecerniDoruceni, objSetup.Pripojisteni)

						Case DopravciDataFormat.DPD_GeoAPI
							Dim objSetup As DPD.DPD_GeoAPI.DPDGeoAPIServices = DPD.DPD_GeoAPI.XMLSettings(Options.TransportID)
							Dim NL_ID As Integer = PackingLabelID

							DPD.DPD_GeoAPI.AddDPDSettingsToPackingLabel(NL_ID, Options.TransportID, objSetup.Notification, objSetup.AirExpress, objSetup.DPDPack, objSetup.DPDBox, objSetup.DPD10, objSetup.DPD12, objSetup.DPD18, _
																				objSetup.DPDGuarantee, objSetup.DPDEvening, objSetup.DPDPneu, objSetup.PaymentType)
					End Select

					' Items are copied last. For a reused label, InsertItemIntoPackingLabel adds
					' quantities onto matching rows, so a second call for the same delivery note
					' adds its quantities again.
					InsertItemsIntoPackingLabel(PackingLabelID, Options.DocumentID, Options.DocumentTypeToCheck)

					Return PackingLabelID


				Catch ex As Exception
					' Any failure in the steps above returns -1. A row already added at the start
					' keeps whatever the UPDATE had not written.
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return -1
				End Try
			End Using
		End Function

		''' <summary>
		''' Copies the source document's lines of ID_Typ 1 onto the label, grouped by the parent
		''' product of each line's product. Delivery notes filter on DOKLADY_Polozky.ID_Prijemka and
		''' documents on ID_Doklad. Non-positive IDs and other document types return without doing
		''' anything.
		''' </summary>
		Private Shared Sub InsertItemsIntoPackingLabel(PackingLabelID As Integer, DocumentID As Integer, DocumentType As DocumentTypeToCheck)
			Using db As New SQLCommand
				Try
					If PackingLabelID <= 0 Then Exit Sub
					If DocumentID <= 0 Then Exit Sub

					Dim sqlDocumentID As String = ""

					Select Case DocumentType
						Case DocumentTypeToCheck.DeliveryNote
							sqlDocumentID = "DOKLADY_Polozky.ID_Prijemka = " & DocumentID
						Case DocumentTypeToCheck.Document
							sqlDocumentID = "DOKLADY_Polozky.ID_Doklad = " & DocumentID
						Case Else
							Exit Sub
					End Select

					' The LEFT JOIN to Skupina combined with "Skupina.ID IS NOT NULL" skips lines
					' whose product has no parent. A missing order becomes -1 and a missing
					' quantity becomes 0.
					db.CommandText = "
	SELECT		isnull(DOKLADY_Polozky.ID_Objednavka, -1)		OrderID, 
				isnull(Skupina.ID, -1)							CatalogItemID, 
				isnull(DOKLADY_Polozky.Mnozstvi_Vydej, 0)		Quantity 
	FROM		DOKLADY_Polozky					with (nolock)	 
	LEFT JOIN	SKLAD_Produkty		Produkt		with (nolock)	ON	Produkt.ID = DOKLADY_Polozky.ID_Produkt 
	LEFT JOIN	SKLAD_Produkty		Skupina		with (nolock)	ON	Skupina.ID = Produkt.ID_Parent 
	WHERE		" & sqlDocumentID & " 
			AND	DOKLADY_Polozky.ID_Typ = 1 
			AND	Skupina.ID IS NOT NULL	"

					' Each row is written by its own command while this reader stays open. Lines
					' sharing an order and parent product merge into one item row: lines of 3 and
					' 2 give a quantity of 5.
					While db.Read

						InsertItemIntoPackingLabel(PackingLabelID, db.Reader("OrderID").ToString.ToInt32, db.Reader("CatalogItemID").ToString.ToInt32, db.Reader("Quantity").ToString.ToDouble)

					End While

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using

		End Sub

		''' <summary>
		''' Upserts one item row keyed by PackingLabelID, OrderID and CatalogItemID. An existing row
		''' gets Quantity added and its Updated columns refreshed. A new row is inserted with
		''' identical Created and Updated user, date and terminal, taken from Session.Info and the
		''' machine name.
		''' </summary>
		Private Shared Sub InsertItemIntoPackingLabel(PackingLabelID As Integer, OrderID As Integer, CatalogItemID As Integer, Quantity As Double)
			Using db As New SQLCommand
				Try
					db.CommandText = "
	IF EXISTS	(	SELECT		* 
					FROM		DOPRAVA_NakladoveListy_Items	with (nolock) 
					WHERE		PackingLabelID = @PackingLabelID 
							AND OrderID  = @OrderID 
							AND CatalogItemID = @CatalogItemID 
				) 
		BEGIN 
			UPDATE		DOPRAVA_NakladoveListy_Items 
			SET			Quantity = Quantity + @Quantity, 
						UpdatedUserID = @UserID, 
						UpdatedDate = GetDate(), 
						UpdatedTerminalSN = @UpdatedTerminalSN 
			WHERE		PackingLabelID = @PackingLabelID 
					AND OrderID  = @OrderID 
					AND CatalogItemID = @CatalogItemID 
		END 
	ELSE 
		BEGIN 
			INSERT INTO		DOPRAVA_NakladoveListy_Items 
							(PackingLabelID, OrderID, CatalogItemID, Quantity, CreatedUserID, CreatedDate, UpdatedUserID, UpdatedDate, CreatedTerminalSN, UpdatedTerminalSN) 
			VALUES			(@PackingLabelID, @OrderID, @CatalogItemID, @Quantity, @UserID, GetDate(), @UserID, GetDate(), @CreatedTerminalSN, @UpdatedTerminalSN) 
		END	 "


					db.AddParameter("@PackingLabelID", SqlDbType.Int, PackingLabelID)
					db.AddParameter("@OrderID", SqlDbType.Int, OrderID)
					db.AddParameter("@CatalogItemID", SqlDbType.Int, CatalogItemID)
					db.AddParameter("@Quantity", SqlDbType.Decimal, Quantity)
					db.AddParameter("@UserID", SqlDbType.Int, Session.Info.User.ID)
					db.AddParameter("@CreatedTerminalSN", SqlDbType.NVarChar, Session.Info.Machine.MachineName)
					db.AddParameter("@UpdatedTerminalSN", SqlDbType.NVarChar, Session.Info.Machine.MachineName)

					db.ExecuteNonQuery()

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub

		''' <summary>
		''' Deletes the header rows whose IDs are joined into an IN list. An empty list produces "IN
		''' ()", which fails, is logged and returns an empty list. On success the input list is
		''' returned unchanged, however many rows actually existed.
		''' </summary>
		Private Shared Function DeletePackingLabels(PackingLabelIDs As List(Of Integer)) As List(Of Integer)
			Using db As New SQLCommand
				Try
					db.CommandText = "DELETE FROM DOPRAVA_NakladoveListy WHERE ID In (" & String.Join(",", PackingLabelIDs) & ") "

					db.ExecuteNonQuery()
					Return PackingLabelIDs
				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return New List(Of Integer)
				End Try
			End Using
		End Function

		''' <summary>
		''' Carrier data used by AddNew; the "" and -1 defaults are what callers see when the
		''' transport is not found or the query fails.
		''' </summary>
		Public Class DopravaInfo
			Property CarovyKodStatic As String = ""
			Property DataFormatType As NSCore.Transportation.DopravciDataFormat = -1
			Property PickupPlaceName As String = ""
		End Class


		''' <summary>
		''' Reads the transport's static barcode and FormatType and maps values 1 to 7 onto
		''' DopravciDataFormat (5 gives GEIS); anything else becomes -1. PickupTypeID defaults to 1
		''' when the transport has no group. IDPoddoprava is used only to pick the pickup place
		''' name.
		''' </summary>
		Private Shared Function GetDopravaInfo(ByVal IDDoprava As Integer, ByVal IDPoddoprava As Integer) As DopravaInfo
			Using db As New SQLCommand
				Try
					Dim toReturn As New DopravaInfo

					db.CommandText = " 
  Select      DOPRAVA_CIS_SeznamDoprav.s_CarovyKod_Static, 
              ISNULL(DOPRAVA_CIS_SeznamDoprav.FormatType,-1) As Format, 
				isnull(DOPRAVA_CIS_SkupinyDoprav.PickupTypeID, 1) PickupTypeID 
  FROM        DOPRAVA_CIS_SeznamDoprav        With (NOLOCK) 
  LEFT JOIN   DOPRAVA_CIS_SkupinyDoprav       with (nolock)	on	DOPRAVA_CIS_SkupinyDoprav.ID = DOPRAVA_CIS_SeznamDoprav.SkupinaID 
  where       DOPRAVA_CIS_SeznamDoprav.ID = " & IDDoprava

					If db.Read Then
						toReturn.CarovyKodStatic = db.Reader("s_CarovyKod_Static").ToString.Trim
						Select Case db.Reader("Format").ToString.ToInt32(-1)
							Case 1
								toReturn.DataFormatType = DopravciDataFormat.DPD

							Case 2
								toReturn.DataFormatType = DopravciDataFormat.GLS

							Case 3
								toReturn.DataFormatType = DopravciDataFormat.CzechPost_DR

							Case 4
								toReturn.DataFormatType = DopravciDataFormat.CzechPost_EMS

							Case 5
								toReturn.DataFormatType = DopravciDataFormat.GEIS

							Case 6
								toReturn.DataFormatType = DopravciDataFormat.SimpleRoutenEAN

							Case 7
								toReturn.DataFormatType = DopravciDataFormat.PPL

							Case Else
								toReturn.DataFormatType = -1

						End Select
						toReturn.PickupPlaceName = TransportService.PickupPlaceName(db.Reader("PickupTypeID").ToString.ToInt32(1), IDPoddoprava)

					End If

					Return toReturn

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return New DopravaInfo
				End Try
			End Using
		End Function

		''' <summary>
		''' Recipient address and contacts. StatID stays -1 and the strings stay empty when nothing
		''' is found. JeProvozovna is set only for non-interbranch recipients that are -2 or a
		''' subsidiary.
		''' </summary>
		Public Class PrijemceInfo
			Public JeProvozovna As Boolean = False
			Public Nazev As String = ""
			Public Ulice As String = ""
			Public Mesto As String = ""
			Public PSC As String = ""
			Public Okres As String = ""
			Public Kraj As String = ""
			Public StatID As Integer = -1
			Public StatZkratka As String = ""
			Public ICO As String = ""
			Public DIC As String = ""
			Public StaniceUrceni As String = ""
			Public RecipientTransportNote1 As String = ""
			Public RecipientTransportNote2 As String = ""
			Public RecipientTransportNote3 As String = ""
			Public RecipientTransportNote4 As String = ""
			Public RecipientTransportNote5 As String = ""
			Public RecipientTransportNote6 As String = ""
			Public Telefon As String = ""
			Public Fax As String = ""
			Public Mobil As String = ""
			Public Email As String = ""
		End Class

		''' <summary>
		''' Builds the recipient from one of five queries. Interbranch reads branch RecipientID with
		''' the name prefixed as "(Number) Name". Order, DeliveryNote and Document read the address
		''' stored on that record, plus the station and notes of its recipient contact. Any other
		''' type reads contact RecipientID, or PartnerID when RecipientID is not positive. All
		''' queries return the same column aliases, so one block reads every result.
		''' </summary>
		Public Shared Function GetPrijemceInfo(IsInterBranch As Boolean, PartnerID As Integer, RecipientID As Integer, DocumentID As Integer, DocumentTypeToCheck As DocumentTypeToCheck) As PrijemceInfo
			Using db As New SQLCommand
				Try
					Dim obj_Info As New PrijemceInfo

					If IsInterBranch Then
						'Jedna se o internebranch
						db.CommandText = "
	Select		'(' + PROVOZOVNY_CIS_Strediska.Number + ') ' + PROVOZOVNY_CIS_Strediska.Nazev		NazevFirmy, 
				'(' + PROVOZOVNY_CIS_Strediska.Number + ') ' + PROVOZOVNY_CIS_Strediska.Nazev		NazevPobocky, 
				PROVOZOVNY_CIS_Strediska.ADR_Ulice							Ulice, 
				PROVOZOVNY_CIS_Strediska.ADR_Mesto							Mesto, 
				PROVOZOVNY_CIS_Strediska.ADR_PSC							PSC, 
				PROVOZOVNY_CIS_Strediska.ADR_Okres							Okres, 
				PROVOZOVNY_CIS_Strediska.ADR_Kraj							Kraj, 
				1																	                            UseStatText, 
				PROVOZOVNY_CIS_Strediska.ADR_Stat 							StatText, 
				PROVOZOVNY_CIS_Strediska.ADR_IDStat							StatID, 
				PROVOZOVNY_CIS_Strediska.ADR_ICO							ICO, 
				PROVOZOVNY_CIS_Strediska.ADR_DIC							DIC_2, 
				PROVOZOVNY_CIS_Strediska.ADR_Telefon						Telefon, 
				PROVOZOVNY_CIS_Strediska.ADR_Fax							Fax, 
				PROVOZOVNY_CIS_Strediska.ADR_Mobil							Mobil, 
				PROVOZOVNY_CIS_Strediska.ADR_Email							Email, 
				''															                                dpr_StaniceUrceni, 
				''															                                RecipientTransportNote1, 
				''															                                RecipientTransportNote2, 
				''															                                RecipientTransportNote3, 
				''															                                RecipientTransportNote4, 
				''															                                RecipientTransportNote5, 
				''															                                RecipientTransportNote6 
	FROM		PROVOZOVNY_CIS_Strediska		With (NOLOCK) 
	WHERE		PROVOZOVNY_CIS_Strediska.ID=" & RecipientID
					Else

						' UseStatText is 1 where the country is stored as text and 0 for the
						' contact table, which stores a country ID; the reading block below
						' branches on it.
						Select Case DocumentTypeToCheck

							Case DocumentTypeToCheck.Order
								db.CommandText = "
	Select		OBJEDNAVKY.Adresa_ODB_Nazev									NazevFirmy, 
				OBJEDNAVKY.Adresa_PRJ_Nazev									NazevPobocky, 
				OBJEDNAVKY.Adresa_PRJ_Ulice									Ulice, 
				OBJEDNAVKY.Adresa_PRJ_Mesto									Mesto, 
				OBJEDNAVKY.Adresa_PRJ_PSC									PSC, 
				OBJEDNAVKY.Adresa_PRJ_Okres									Okres, 
				OBJEDNAVKY.Adresa_PRJ_Kraj									Kraj, 
				1 as																                            UseStatText, 
				OBJEDNAVKY.Adresa_PRJ_Stat							        StatText, 
				-1 as   					                            StatID, 
				OBJEDNAVKY.Adresa_ODB_ICO									ICO, 
				OBJEDNAVKY.Adresa_ODB_ICDPH									DIC_2, 
				OBJEDNAVKY.PRJ_Telefon										Telefon, 
				OBJEDNAVKY.PRJ_Fax											Fax, 
				OBJEDNAVKY.PRJ_Mobil										Mobil, 
				OBJEDNAVKY.PRJ_Email										Email, 
				SYSTEM_Kontakty.dpr_StaniceUrceni							dpr_StaniceUrceni, 
				SYSTEM_Kontakty_CustomInfo.Dodatkova_Informace_Doprava		RecipientTransportNote1, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote2			RecipientTransportNote2, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote3			RecipientTransportNote3, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote4			RecipientTransportNote4, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote5			RecipientTransportNote5, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote6			RecipientTransportNote6 
	FROM		OBJEDNAVKY						      With (NOLOCK) 
	LEFT JOIN	SYSTEM_Kontakty		              With (NOLOCK) On SYSTEM_Kontakty.ID = OBJEDNAVKY.ID_Prijemce 
	LEFT JOIN	SYSTEM_Kontakty_CustomInfo	      With (NOLOCK) On SYSTEM_Kontakty_CustomInfo.ID_Kontakt = SYSTEM_Kontakty.ID 
	WHERE		OBJEDNAVKY.ID = " & DocumentID

							Case DocumentTypeToCheck.DeliveryNote
								db.CommandText = "
	Select		DOKLADY_Prijemky.Adresa_ODB_Nazev							NazevFirmy, 
				DOKLADY_Prijemky.Adresa_PRJ_Nazev							NazevPobocky, 
				DOKLADY_Prijemky.Adresa_PRJ_Ulice							Ulice, 
				DOKLADY_Prijemky.Adresa_PRJ_Mesto							Mesto, 
				DOKLADY_Prijemky.Adresa_PRJ_PSC								PSC, 
				DOKLADY_Prijemky.Adresa_PRJ_Okres							Okres, 
				DOKLADY_Prijemky.Adresa_PRJ_Kraj							Kraj, 
				1 as																                            UseStatText, 
				DOKLADY_Prijemky.Adresa_PRJ_Stat							StatText, 
				-1 as          																                  StatID, 
				DOKLADY_Prijemky.Adresa_ODB_ICO								ICO, 
				DOKLADY_Prijemky.Adresa_ODB_ICDPH							DIC_2, 
				DOKLADY_Prijemky.PRJ_Telefon								Telefon, 
				DOKLADY_Prijemky.PRJ_Fax									  Fax, 
				DOKLADY_Prijemky.PRJ_Mobil									Mobil, 
				DOKLADY_Prijemky.PRJ_Email									Email, 
				SYSTEM_Kontakty.dpr_StaniceUrceni							dpr_StaniceUrceni, 
				SYSTEM_Kontakty_CustomInfo.Dodatkova_Informace_Doprava		RecipientTransportNote1, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote2			RecipientTransportNote2, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote3			RecipientTransportNote3, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote4			RecipientTransportNote4, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote5			RecipientTransportNote5, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote6			RecipientTransportNote6 
	FROM		DOKLADY_Prijemky				        With (NOLOCK) 
	LEFT JOIN	SYSTEM_Kontakty											With (NOLOCK) On SYSTEM_Kontakty.ID = DOKLADY_Prijemky.ID_Prijemce 
	LEFT JOIN	SYSTEM_Kontakty_CustomInfo					With (NOLOCK) On SYSTEM_Kontakty_CustomInfo.ID_Kontakt = SYSTEM_Kontakty.ID 
	WHERE		DOKLADY_Prijemky.ID = " & DocumentID


							Case DocumentTypeToCheck.Document
								db.CommandText = "
	Select		DOKLADY.Adresa_ODB_Nazev										NazevFirmy, 
				DOKLADY.Adresa_PRJ_Nazev										NazevPobocky, 
				DOKLADY.Adresa_PRJ_Ulice										Ulice, 
				DOKLADY.Adresa_PRJ_Mesto										Mesto, 
				DOKLADY.Adresa_PRJ_PSC											PSC, 
				DOKLADY.Adresa_PRJ_Okres										Okres, 
				DOKLADY.Adresa_PRJ_Kraj											Kraj, 
				1 as																                            UseStatText, 
				DOKLADY.Adresa_PRJ_Stat								        StatText, 
				-1 as         																                  StatID, 
				DOKLADY.Adresa_ODB_ICO											ICO, 
				DOKLADY.Adresa_ODB_ICDPH										DIC_2, 
				DOKLADY.PRJ_Telefon												Telefon, 
				DOKLADY.PRJ_Fax														Fax, 
				DOKLADY.PRJ_Mobil												Mobil, 
				DOKLADY.PRJ_Email												Email, 
				SYSTEM_Kontakty.dpr_StaniceUrceni								dpr_StaniceUrceni, 
				SYSTEM_Kontakty_CustomInfo.Dodatkova_Informace_Doprava			RecipientTransportNote1, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote2				RecipientTransportNote2, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote3				RecipientTransportNote3, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote4				RecipientTransportNote4, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote5				RecipientTransportNote5, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote6				RecipientTransportNote6 
	FROM		DOKLADY								        With (NOLOCK) 
	LEFT JOIN	SYSTEM_Kontakty										With (NOLOCK) On SYSTEM_Kontakty.ID = DOKLADY.ID_Prijemce 
	LEFT JOIN	SYSTEM_Kontakty_CustomInfo				With (NOLOCK) On SYSTEM_Kontakty_CustomInfo.ID_Kontakt = SYSTEM_Kontakty.ID 
	WHERE		DOKLADY.ID = " & DocumentID

							Case Else
								db.CommandText = "
	Select		isnull(Centrala.NazevFirmy, '')												NazevFirmy, 
				SYSTEM_Kontakty.NazevFirmy													NazevPobocky, 
				SYSTEM_Kontakty.Ulice														Ulice, 
				SYSTEM_Kontakty.Mesto														Mesto, 
				SYSTEM_Kontakty.PSC															PSC, 
				SYSTEM_Kontakty.Okres														Okres, 
				SYSTEM_Kontakty.Kraj														Kraj, 
				0 as																                            UseStatText, 
				'' as																               				    StatText, 
				SYSTEM_Kontakty.Stat														StatID, 
				SYSTEM_Kontakty.ICO															ICO, 
				SYSTEM_Kontakty.DIC_2														DIC_2, 
				''															                                Telefon, 
				''															                                Fax, 
				''															                                Mobil, 
				''															                                Email, 
				SYSTEM_Kontakty.dpr_StaniceUrceni											dpr_StaniceUrceni, 
				SYSTEM_Kontakty_CustomInfo.Dodatkova_Informace_Doprava		RecipientTransportNote1, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote2			RecipientTransportNote2, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote3			RecipientTransportNote3, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote4			RecipientTransportNote4, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote5			RecipientTransportNote5, 
				SYSTEM_Kontakty_CustomInfo.RecipientTransportNote6			RecipientTransportNote6 
	FROM		SYSTEM_Kontakty					      With (NOLOCK) 
	LEFT JOIN	SYSTEM_Kontakty			Centrala  With (NOLOCK) On Centrala.ID = SYSTEM_Kontakty.ID_Centraly  
	LEFT JOIN	SYSTEM_Kontakty_CustomInfo	  With (NOLOCK) On SYSTEM_Kontakty_CustomInfo.ID_Kontakt = SYSTEM_Kontakty.ID 
	WHERE		SYSTEM_Kontakty.ID=" & If(RecipientID > 0, RecipientID, PartnerID)
						End Select
					End If

					If db.Read Then
						' Nazev takes NazevPobocky, the branch or recipient name column of each
						' query.
						obj_Info.Nazev = db.Reader("NazevPobocky").ToString.Trim
						obj_Info.Ulice = db.Reader("Ulice").ToString.Trim
						obj_Info.Mesto = db.Reader("Mesto").ToString.Trim
						obj_Info.PSC = db.Reader("PSC").ToString.Trim.ExtractNumbers(False)
						obj_Info.Okres = db.Reader("Okres").ToString.Trim
						obj_Info.Kraj = db.Reader("Kraj").ToString.Trim
						' VB converts False to 0 here, so only UseStatText 0 uses the stored
						' StatID directly. A value of 1 (or the -1 fallback) resolves StatText
						' through an exact FindItem search in the country list, and GetItem index
						' 3 gives the abbreviation.
						If db.Reader("UseStatText").ToString.ToInt32(-1) = False Then
							obj_Info.StatZkratka = GetItem(db.Reader("StatID").ToString.ToInt32(-1), 3)
							obj_Info.StatID = db.Reader("StatID").ToString.ToInt32(-1)
						Else
							obj_Info.StatID = FindItem(Generic.ListType.Staty, db.Reader("StatText").ToString.Trim, TextSearchDirection.Exact, 1)
							obj_Info.StatZkratka = GetItem(obj_Info.StatID, 3)
						End If


						obj_Info.ICO = db.Reader("ICO").ToString.Trim
						obj_Info.DIC = db.Reader("DIC_2").ToString.Trim
						obj_Info.Telefon = db.Reader("Telefon").ToString.Trim
						obj_Info.Fax = db.Reader("Fax").ToString.Trim
						obj_Info.Mobil = db.Reader("Mobil").ToString.Trim
						obj_Info.Email = db.Reader("Email").ToString.Trim
						obj_Info.StaniceUrceni = db.Reader("dpr_StaniceUrceni").ToString.Trim
						obj_Info.RecipientTransportNote1 = db.Reader("RecipientTransportNote1").ToString.Trim
						obj_Info.RecipientTransportNote2 = db.Reader("RecipientTransportNote2").ToString.Trim
						obj_Info.RecipientTransportNote3 = db.Reader("RecipientTransportNote3").ToString.Trim
						obj_Info.RecipientTransportNote4 = db.Reader("RecipientTransportNote4").ToString.Trim
						obj_Info.RecipientTransportNote5 = db.Reader("RecipientTransportNote5").ToString.Trim
						obj_Info.RecipientTransportNote6 = db.Reader("RecipientTransportNote6").ToString.Trim

						' For non-interbranch recipients, empty phone, mobile, email and fax are
						' first filled from the RecipientID contact when it is positive. For
						' branch recipients, any still-empty values are then filled from
						' PartnerID.
						If Not IsInterBranch Then
							If (RecipientID = -2) Or (Partners.Partner.Subsidiary.IsSubsidiary(RecipientID)) Then obj_Info.JeProvozovna = True


							If (obj_Info.Telefon.Length = 0) And (RecipientID > 0) Then
								obj_Info.Telefon = Partners.Partner.KontaktTelefon(RecipientID)
							End If

							If (obj_Info.Mobil.Length = 0) And (RecipientID > 0) Then
								obj_Info.Mobil = Partners.Partner.KontaktMobil(RecipientID)
							End If

							If (obj_Info.Email.Length = 0) And (RecipientID > 0) Then
								obj_Info.Email = Partners.Partner.KontaktEmail(RecipientID)
							End If

							If (obj_Info.Fax.Length = 0) And (RecipientID > 0) Then
								obj_Info.Fax = Partners.Partner.KontaktFax(RecipientID)
							End If

							'Jedná se o provozovnu a nenašly se kontakty, doplním kontakty centrály
							If obj_Info.JeProvozovna Then
								If obj_Info.Telefon.Length = 0 Then obj_Info.Telefon = Partners.Partner.KontaktTelefon(PartnerID)
								If obj_Info.Mobil.Length = 0 Then obj_Info.Mobil = Partners.Partner.KontaktMobil(PartnerID)
								If obj_Info.Email.Length = 0 Then obj_Info.Email = Partners.Partner.KontaktEmail(PartnerID)
								If obj_Info.Fax.Length = 0 Then obj_Info.Fax = Partners.Partner.KontaktFax(PartnerID)

							End If
						End If


						' Phone, mobile and fax are formatted for the recipient's StatID and
						' spaces are removed from the email. This runs for interbranch recipients
						' too.
						obj_Info.Telefon = Culture.CountryList.FormatPhoneNumber(obj_Info.Telefon, obj_Info.StatID)
						obj_Info.Mobil = Culture.CountryList.FormatPhoneNumber(obj_Info.Mobil, obj_Info.StatID)

						obj_Info.Email = obj_Info.Email.Replace(" ", "")

						obj_Info.Fax = Culture.CountryList.FormatPhoneNumber(obj_Info.Fax, obj_Info.StatID)

						Return obj_Info
					End If

					' No matching row yields an empty PrijemceInfo with StatID -1, which AddNew
					' then uses to select the numbering series.
					Return New PrijemceInfo
				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return New PrijemceInfo
				End Try
			End Using
		End Function

		''' <summary>
		''' Returns the ID_Doprava stored on a label, or -1. AddNew compares it with the requested
		''' transport to decide whether to draw a new barcode.
		''' </summary>
		Public Shared Function TestOrigDoprava(ByVal IDNakList As Integer) As Integer
			Using db As New SQLCommand
				Try
					db.CommandText = "Select ID_Doprava from DOPRAVA_NakladoveListy With (NOLOCK) WHERE ID=" & IDNakList
					Return db.ScalarInt32(-1)
				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return -1
				End Try
			End Using
		End Function

		''' <summary>
		''' The code passed through NxNormalize is bound as a parameter and compared with LIKE
		''' against Zeme_Kod2, so wildcard characters in it act as patterns and plain codes match
		''' exactly.
		''' </summary>
		Public Shared Function GetRouten_CisloZeme(ByVal KodZeme As String, ByVal IDDoprava As Integer) As String
			Using db As New SQLCommand
				Try
					db.CommandText = "Select Zeme_Cislo FROM DOPRAVA_Routen_Zeme With (NOLOCK) WHERE Zeme_Kod2 Like " & db.AddParameter("@KodZeme", SqlDbType.NVarChar, NxNormalize(KodZeme)) & " "
					Return db.ScalarString()
				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Using
		End Function

		''' <summary>
		''' Returns the transport's Kod_Dopravy, or "" on error.
		''' </summary>
		Public Shared Function GetRouten_KodDopravy(ByVal IDDoprava As Integer) As String
			Using db As New SQLCommand
				Try
					db.CommandText = "SELECT Kod_Dopravy FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
					Return db.ScalarString
				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Using
		End Function

		''' <summary>
		''' Returns the transport's Kod_Dopravy_Text, or "" on error.
		''' </summary>
		Public Shared Function GetRouten_KodDopravyText(ByVal IDDoprava As Integer) As String
			Using db As New SQLCommand
				Try
					db.CommandText = "SELECT Kod_Dopravy_Text FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
					Return db.ScalarString
				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Using
		End Function

		''' <summary>
		''' Reads Verze from DOPRAVA_Routen_Verze with no filter, taking the single value
		''' ScalarString returns.
		''' </summary>
		Public Shared Function GetRouten_Verze(IDDoprava As Integer) As String
			Using db As New SQLCommand
				Try
					db.CommandText = "SELECT Verze FROM DOPRAVA_Routen_Verze WITH (NOLOCK) "
					Return db.ScalarString
				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Using
		End Function

		''' <summary>
		''' Looks up the item configured for transport cDopravaID whose DOPRAVA_Sloupce.Pole_Polozky
		''' equals cSloupec, which is bound as a parameter. An empty string comes back when no row
		''' matches or the query fails. AddNew calls this once per carrier field it fills.
		''' </summary>
		Public Shared Function zl_Get_Udaj_Dynamicky(ByVal cDopravaID As Long, ByVal cSloupec As String) As String
			Using db As New SQLCommand
				Try
					db.CommandText = "
	SELECT		dbo.DOPRAVA_CIS_SeznamDoprav.ID						ID, 
				dbo.DOPRAVA_CIS_SeznamDoprav.NazevDopravy			Nazev_Dopravy, 
				dbo.DOPRAVA_CIS_SeznamDoprav.Popis					Popis_Dopravy, 
				dbo.DOPRAVA_Sloupce.Pole_Polozky					Pole_Polozky, 
				dbo.DOPRAVA_Sloupce.Nazev_Polozky					Nazev_Polozky, 
				dbo.DOPRAVA_Sloupce_Typy.NazevTypuSloupce			NazevTypuSloupce 
	FROM		dbo.DOPRAVA_CIS_SeznamDoprav_Polozky	with (nolock)
	INNER JOIN	dbo.DOPRAVA_Sloupce						with (nolock)	ON	dbo.DOPRAVA_CIS_SeznamDoprav_Polozky.SloupecID = dbo.DOPRAVA_Sloupce.ID 
	INNER JOIN	dbo.DOPRAVA_CIS_SeznamDoprav			with (nolock)	ON	dbo.DOPRAVA_CIS_SeznamDoprav_Polozky.DopravaID = dbo.DOPRAVA_CIS_SeznamDoprav.ID 
	LEFT JOIN	dbo.DOPRAVA_Sloupce_Typy				with (nolock)	ON	dbo.DOPRAVA_Sloupce.Zdroj_Informace = dbo.DOPRAVA_Sloupce_Typy.ID 
	WHERE		dbo.DOPRAVA_CIS_SeznamDoprav.ID=" & cDopravaID & " 
			AND	dbo.DOPRAVA_Sloupce.Pole_Polozky=" & db.AddParameter("@Sloupec", SqlDbType.NVarChar, cSloupec)
					If db.Read Then
						Dim retString As String = ""
						If Not retString = "" Then
							Return retString
						Else
							Return ""
						End If
					End If

					Return ""
				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Using
		End Function

		''' <summary>
		''' Reads the column named by cSloupec from the transport row. The name is bracket-quoted by
		''' QuoteIdentifier before it is embedded in the SELECT.
		''' </summary>
		Public Shared Function zl_Get_UdajZeSloupce(ByVal cDopravaID As Long, ByVal cSloupec As String) As String
			Using db As New SQLCommand
				Try
					db.CommandText = "SELECT " & QuoteIdentifier(cSloupec) & " from DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID = " & cDopravaID
					Return db.ScalarString
				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Using
		End Function

		''' <summary>
		''' Trims the name, strips one enclosing pair of brackets while turning "]]" back into "]",
		''' then doubles every "]" and wraps the result in brackets. "Kod" becomes "[Kod]", "a]b"
		''' becomes "[a]]b]", and an already quoted "[a]]b]" comes out unchanged.
		''' </summary>
		Private Shared Function QuoteIdentifier(ByVal name As String) As String
			Dim trimmed As String = name.Trim
			If trimmed.Length >= 2 AndAlso trimmed.StartsWith("[") AndAlso trimmed.EndsWith("]") Then
				trimmed = trimmed.Substring(1, trimmed.Length - 2).Replace("]]", "]")
			End If
			Return "[" & trimmed.Replace("]", "]]") & "]"
		End Function

		''' <summary>
		''' Gets ID_LabelPrinter with 0 as the ScalarInt32 fallback and -1 on error; the setter
		''' writes the value as an Int parameter.
		''' </summary>
		Public Shared Property IDLabelPrinter(ByVal IDNaklList As Integer) As Integer
			Get
				Using db As New SQLCommand
					Try
						db.CommandText = "SELECT ID_LabelPrinter from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID=" & IDNaklList
						Return db.ScalarInt32(0)
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
						Return -1
					End Try
				End Using
			End Get
			Set(value As Integer)
				Using db As New SQLCommand
					Try
						db.CommandText = "UPDATE DOPRAVA_NakladoveListy SET ID_LabelPrinter=@IDLabelPrinter WHERE ID=" & IDNaklList

						db.AddParameter("IDLabelPrinter", SqlDbType.Int, value)
						db.ExecuteNonQuery()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					End Try
				End Using
			End Set
		End Property

		''' <summary>
		''' Reads or writes LabelPrinter_TrackingURL. The getter passes "" as the ScalarString
		''' fallback, and the setter binds the URL as an NVarChar parameter.
		''' </summary>
		Public Shared Property TrackingURL(ByVal IDNaklList As Integer) As String
			Get
				Using db As New SQLCommand
					Try
						db.CommandText = "SELECT LabelPrinter_TrackingURL from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID=" & IDNaklList
						Return db.ScalarString("")
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
						Return -1
					End Try
				End Using
			End Get
			Set(value As String)
				Using db As New SQLCommand
					Try
						db.CommandText = "UPDATE DOPRAVA_NakladoveListy SET LabelPrinter_TrackingURL=@LabelPrinter_TrackingURL WHERE ID=" & IDNaklList

						db.AddParameter("LabelPrinter_TrackingURL", SqlDbType.NVarChar, value)
						db.ExecuteNonQuery()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					End Try
				End Using
			End Set
		End Property

		''' <summary>
		''' AddNew reads this getter to reuse a label's barcode when its transport is unchanged. The
		''' setter replaces only EAN_Dynamic and leaves the RT_EAN columns derived from it as they
		''' were.
		''' </summary>
		Public Shared Property EANDynamic(ByVal IDNaklList As Integer) As String
			Get
				Using db As New SQLCommand
					Try
						db.CommandText = "SELECT EAN_Dynamic from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID=" & IDNaklList
						Return db.ScalarString()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
						Return ""
					End Try
				End Using
			End Get
			Set(value As String)
				Using db As New SQLCommand
					Try
						db.CommandText = "UPDATE DOPRAVA_NakladoveListy SET EAN_Dynamic=@EANDyn WHERE ID=" & IDNaklList

						db.AddParameter("EANDyn", SqlDbType.NVarChar, value)
						db.ExecuteNonQuery()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					End Try
				End Using
			End Set
		End Property

		''' <summary>
		''' Reads or writes EAN_Dynamic_Others through an NVarChar parameter, returning "" on error.
		''' </summary>
		Public Shared Property EANDynamicOthers(ByVal IDNaklList As Integer) As String
			Get
				Using db As New SQLCommand
					Try
						db.CommandText = "SELECT EAN_Dynamic_Others from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID=" & IDNaklList
						Return db.ScalarString()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
						Return ""
					End Try
				End Using
			End Get
			Set(value As String)
				Using db As New SQLCommand
					Try
						db.CommandText = "UPDATE DOPRAVA_NakladoveListy SET EAN_Dynamic_Others=@EANDyn WHERE ID=" & IDNaklList

						db.AddParameter("EANDyn", SqlDbType.NVarChar, value)
						db.ExecuteNonQuery()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					End Try
				End Using
			End Set
		End Property

		''' <summary>
		''' Reads or writes Prijemce_Stat_Zkratka. AddNew fills this column from the recipient
		''' lookup and routes by it, but writing it here changes none of the routing columns already
		''' stored.
		''' </summary>
		Public Shared Property StatZkratka(ByVal IDNaklList As Integer) As String
			Get
				Using db As New SQLCommand
					Try
						db.CommandText = "SELECT Prijemce_Stat_Zkratka from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID=" & IDNaklList
						Return db.ScalarString()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
						Return ""
					End Try
				End Using
			End Get
			Set(value As String)
				Using db As New SQLCommand
					Try
						db.CommandText = "UPDATE DOPRAVA_NakladoveListy SET Prijemce_Stat_Zkratka=@StatZkratka WHERE ID=" & IDNaklList

						db.AddParameter("StatZkratka", SqlDbType.NVarChar, value)
						db.ExecuteNonQuery()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					End Try
				End Using
			End Set
		End Property

		''' <summary>
		''' Reads Hmotnost_Zasilky through ScalarDouble, returning 0.0 on error. AddNew and
		''' UpdateParams store this column as text.
		''' </summary>
		Public Shared ReadOnly Property Vaha_Double(ByVal IDNaklList As Integer) As Double
			Get
				Using db As New SQLCommand
					Try
						db.CommandText = "SELECT Hmotnost_Zasilky from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID=" & IDNaklList
						Return db.ScalarDouble()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
						Return 0.0
					End Try
				End Using
			End Get
		End Property

		''' <summary>
		''' Text view of the same weight column: the getter falls back to "0", and the setter binds
		''' the value as an NVarChar parameter.
		''' </summary>
		Public Shared Property Vaha(ByVal IDNaklList As Integer) As String
			Get
				Using db As New SQLCommand
					Try
						db.CommandText = "SELECT Hmotnost_Zasilky from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID=" & IDNaklList
						Return db.ScalarString("0")
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
						Return "0"
					End Try
				End Using
			End Get
			Set(value As String)
				Using db As New SQLCommand
					Try
						db.CommandText = "UPDATE DOPRAVA_NakladoveListy SET Hmotnost_Zasilky = " & db.AddParameter("@Vaha", SqlDbType.NVarChar, value) & " WHERE ID=" & IDNaklList

						db.ExecuteNonQuery()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					End Try
				End Using
			End Set
		End Property

		''' <summary>
		''' Dorucit_Sobota is stored as 0 or 1. AddNew resets it to 0, so setting it only makes
		''' sense after the label has been created or refilled.
		''' </summary>
		Public Shared Property SobotniDoruceni(ByVal IDNaklList As Integer) As Boolean
			Get
				Using db As New SQLCommand
					Try
						db.CommandText = "SELECT Dorucit_Sobota from DOPRAVA_NakladoveListy WITH (NOLOCK) WHERE ID=" & IDNaklList
						Return db.ScalarBoolean()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
						Return False
					End Try
				End Using
			End Get
			Set(value As Boolean)
				Using db As New SQLCommand
					Try
						db.CommandText = "UPDATE DOPRAVA_NakladoveListy SET Dorucit_Sobota=" & If(value = True, 1, 0) & " WHERE ID=" & IDNaklList

						db.ExecuteNonQuery()
					Catch ex As Exception
						Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					End Try
				End Using
			End Set
		End Property
	End Class
End Namespace
