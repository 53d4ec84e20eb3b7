' Fills the transport markers of a notification template from the database. Given a transport id
' and a pickup-place id, it reads the transport row, sets the transport's id and name, then uses
' the row's PickupTypeID to pick one of six pickup-place loaders, each of which sets that source's
' marker texts. Every step is guarded by an id above zero and by its own Try block. A missing row
' therefore leaves markers untouched, and a database error is only logged, so any markers already
' set are kept. Construct elements are not used, so template text passes through unchanged.
Imports Ixleza.ERP.Entities
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.TypeExtensions
Imports Ixleza.ElvaLia.SQLClient

Namespace Notifier.Designer


	Public Class SubjectTransport
		Inherits SubjectBase


		Public Sub New()
			MyBase.New(Designer.SubjectTypes.Transport, GetType(MarkerIDsForTransport))
		End Sub
		''' <summary>
		''' Unlike the parameterless form, this one calls ReInit with both ids right after base
		''' construction, so the subject is bound to a transport at creation.
		''' </summary>
		Public Sub New(TransportID As Integer, PickupPlaceID As Integer)
			MyBase.New(Designer.SubjectTypes.Transport, GetType(MarkerIDsForTransport))
			ReInit(TransportID, PickupPlaceID, Nothing)
		End Sub


		''' <summary>
		''' Left empty because transport subjects supply only constant markers and no construct
		''' elements.
		''' </summary>
		Public Overrides Sub LoadConstructElements()
		End Sub

		''' <summary>
		''' SubjectID selects the transport row, and SubSubjectID selects the pickup place in
		''' whichever source table that row's PickupTypeID points to. A SubjectID of zero or below
		''' does nothing, so no marker is set at all.
		''' </summary>
		Public Overrides Sub FillConstantsBySubjectIDs(SubjectID As Integer, SubSubjectID As Integer)
			If SubjectID > 0 Then
				Try
					Using oDb As New SQLCommand
						' The query reads with nolock, so the row it returns can reflect changes
						' that are not yet committed.
						oDb.CommandText = "
	SELECT		DOPRAVA_CIS_SkupinyDoprav.ID									TransportID, 
				DOPRAVA_CIS_SkupinyDoprav.NazevDopravy							TransportName, 
				DOPRAVA_CIS_SkupinyDoprav.PickupTypeID							PickupTypeID 
	FROM		DOPRAVA_CIS_SkupinyDoprav		with (nolock) 
	WHERE		DOPRAVA_CIS_SkupinyDoprav.ID = " & SubjectID & " 
	"

						' Only the first row is read; if none matches, no marker is set and no
						' pickup loader runs.
						If oDb.Read() Then

							' The id is converted to an integer and back to text, so the marker
							' holds its numeric form, with '-1' passed as the fallback value for a
							' missing column.
							SetConstantText(MarkerIDs.TransportID, CStr(oDb.Reader("TransportID", "-1").ToString().ToInt32()))
							SetConstantText(MarkerIDs.TransportName, oDb.Reader("TransportName").ToString().Trim())

							' A missing PickupTypeID reads as -1. A value that cannot convert
							' makes CInt throw, and the catch below logs it after TransportID and
							' TransportName have already been set. Standard, like Case Else, fills
							' no pickup-place markers.
							Select Case CInt(oDb.Reader("PickupTypeID", -1).ToString())

								Case TransportMethodItem.Types.Standard
								Case TransportMethodItem.Types.Zasilkovna
									FillConstantsByZasilkovna(SubSubjectID)
								Case TransportMethodItem.Types.PersonalPick
									FillConstantsBySystemBranch(SubSubjectID)
								Case TransportMethodItem.Types.Balikovna
									FillConstantsByBalikovna(SubSubjectID)
								Case TransportMethodItem.Types.DPD
									FillConstantsByDPD(SubSubjectID)
								Case TransportMethodItem.Types.PPL
									FillConstantsByPPL(SubSubjectID)
								Case TransportMethodItem.Types.InPost
									FillConstantsByInPost(SubSubjectID)

								Case Else
							End Select
						End If
					End Using
				Catch ex As Exception
					' Errors are logged and swallowed, so callers get no signal and the markers
					' may be only partly filled.
					Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
				End Try
			End If
		End Sub

		''' <summary>
		''' Each pickup loader has the same shape: ignore ids of zero or below, read one row by id,
		''' and set that source's markers; a missing row leaves them as they were. This loader also
		''' sets a URL marker but none for opening hours.
		''' </summary>
		Private Sub FillConstantsByZasilkovna(ZasilkovnaID As Integer)
			If ZasilkovnaID > 0 Then
				Try
					Using oDb As New SQLCommand
						oDb.CommandText = "
	SELECT		DOPRAVA_CIS_Zasilkovna_Branches.ID									ID, 
				DOPRAVA_CIS_Zasilkovna_Branches.Name								Name, 
				DOPRAVA_CIS_Zasilkovna_Branches.Street								Street, 
				DOPRAVA_CIS_Zasilkovna_Branches.City								City, 
				DOPRAVA_CIS_Zasilkovna_Branches.URL									URL 
	FROM		DOPRAVA_CIS_Zasilkovna_Branches					with (nolock) 
	WHERE		DOPRAVA_CIS_Zasilkovna_Branches.ID = " & ZasilkovnaID & " 
	"

						If oDb.Read() Then
							SetConstantText(MarkerIDs.TransportZasilkovnaID, CStr(oDb.Reader("ID", "-1").ToString().ToInt32()))
							SetConstantText(MarkerIDs.TransportZasilkovnaName, oDb.Reader("Name", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportZasilkovnaStreet, oDb.Reader("Street", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportZasilkovnaCity, oDb.Reader("City", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportZasilkovnaURL, oDb.Reader("URL", "").ToString().Trim())
						End If
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
				End Try
			End If
		End Sub

		''' <summary>
		''' Loads a branch from PROVOZOVNY_CIS_Strediska, the loader with the fullest address set,
		''' adding zip, country, phone, email and URL.
		''' </summary>
		Private Sub FillConstantsBySystemBranch(SystemBranchID As Integer)
			If SystemBranchID > 0 Then
				Try
					Using oDb As New SQLCommand
						oDb.CommandText = "
	SELECT		PROVOZOVNY_CIS_Strediska.ID										ID, 
				PROVOZOVNY_CIS_Strediska.ADR_Nazev								Name, 
				PROVOZOVNY_CIS_Strediska.ADR_Ulice								Street, 
				PROVOZOVNY_CIS_Strediska.ADR_Mesto								City, 
				PROVOZOVNY_CIS_Strediska.ADR_PSC								ZipCode, 
				PROVOZOVNY_CIS_Strediska.ADR_Stat								Country, 
				PROVOZOVNY_CIS_Strediska.ADR_Telefon							PhoneNumber, 
				PROVOZOVNY_CIS_Strediska.ADR_Email								Email, 
				PROVOZOVNY_CIS_Strediska.ADR_Www								URL 
	FROM		PROVOZOVNY_CIS_Strediska					with (nolock) 
	WHERE		PROVOZOVNY_CIS_Strediska.ID = " & SystemBranchID & " 
	"

						If oDb.Read() Then
							SetConstantText(MarkerIDs.TransportSystemBranchID, CStr(oDb.Reader("ID", "-1").ToString().ToInt32()))
							SetConstantText(MarkerIDs.TransportSystemBranchName, oDb.Reader("Name", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportSystemBranchStreet, oDb.Reader("Street", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportSystemBranchCity, oDb.Reader("City", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportSystemBranchZipCode, oDb.Reader("ZipCode", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportSystemBranchCountry, oDb.Reader("Country", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportSystemBranchPhoneNumber, oDb.Reader("PhoneNumber", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportSystemBranchEmail, oDb.Reader("Email", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportSystemBranchURL, oDb.Reader("URL", "").ToString().Trim())
							' No opening-hours column is read here, so the marker is explicitly
							' set to empty text instead of being left unset.
							SetConstantText(MarkerIDs.TransportSystemBranchOpeningHours, "")
						End If
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
				End Try
			End If
		End Sub

		''' <summary>
		''' Same pattern for the Balikovna branch table, which has no phone, email or URL markers.
		''' </summary>
		Private Sub FillConstantsByBalikovna(BalikovnaID As Integer)
			If BalikovnaID > 0 Then
				Try
					Using oDb As New SQLCommand
						oDb.CommandText = "
	SELECT		DOPRAVA_CIS_Balikovna_Branches.ID									ID, 
				DOPRAVA_CIS_Balikovna_Branches.Name									Name, 
				DOPRAVA_CIS_Balikovna_Branches.Street								Street, 
				DOPRAVA_CIS_Balikovna_Branches.City									City, 
				DOPRAVA_CIS_Balikovna_Branches.ZIPCode								ZipCode 
	FROM		DOPRAVA_CIS_Balikovna_Branches					with (nolock) 
	WHERE		DOPRAVA_CIS_Balikovna_Branches.ID = " & BalikovnaID & " 
	"

						If oDb.Read() Then
							SetConstantText(MarkerIDs.TransportBalikovnaID, CStr(oDb.Reader("ID", "-1").ToString().ToInt32()))
							SetConstantText(MarkerIDs.TransportBalikovnaName, oDb.Reader("Name", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportBalikovnaStreet, oDb.Reader("Street", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportBalikovnaCity, oDb.Reader("City", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportBalikovnaZipCode, oDb.Reader("ZipCode", "").ToString().Trim())
							' As in the system-branch loader, opening hours are always written as
							' empty text.
							SetConstantText(MarkerIDs.TransportBalikovnaOpeningHours, "")
						End If
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
				End Try
			End If
		End Sub

		Private Sub FillConstantsByDPD(DPDID As Integer)
			If DPDID > 0 Then
				Try
					Using oDb As New SQLCommand
						' Street is built in SQL as Street + ' ' + StreetNo, so 'Main' and '12'
						' give 'Main 12'. Under SQL Server's default null handling, a NULL in
						' either part makes the whole value NULL, and the empty-text fallback then
						' applies.
						oDb.CommandText = "
	SELECT		DOPRAVA_CIS_DPD_Branches.ID																			ID, 
				DOPRAVA_CIS_DPD_Branches.Name																		Name, 
				DOPRAVA_CIS_DPD_Branches.Street + ' ' +  DOPRAVA_CIS_DPD_Branches.StreetNo							Street, 
				DOPRAVA_CIS_DPD_Branches.City																		City, 
				DOPRAVA_CIS_DPD_Branches.ZIPCode																	ZipCode, 
				DOPRAVA_CIS_DPD_Branches.Phone																		PhoneNumber, 
				DOPRAVA_CIS_DPD_Branches.Email																		Email 
	FROM		DOPRAVA_CIS_DPD_Branches					with (nolock) 
	WHERE		DOPRAVA_CIS_DPD_Branches.ID = " & DPDID & " 
	"

						If oDb.Read() Then
							SetConstantText(MarkerIDs.TransportDPDID, CStr(oDb.Reader("ID", "-1").ToString().ToInt32()))
							SetConstantText(MarkerIDs.TransportDPDName, oDb.Reader("Name", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportDPDStreet, oDb.Reader("Street", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportDPDCity, oDb.Reader("City", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportDPDZipCode, oDb.Reader("ZipCode", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportDPDPhoneNumber, oDb.Reader("PhoneNumber", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportDPDEmail, oDb.Reader("Email", "").ToString().Trim())
							' No time column is selected for this source, so opening hours are
							' cleared like in the other loaders without one.
							SetConstantText(MarkerIDs.TransportDPDOpeningHours, "")
						End If
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
				End Try
			End If
		End Sub
		''' <summary>
		''' This table has no name column; BranchCode is aliased to Name, so the name marker shows
		''' the branch code.
		''' </summary>
		Private Sub FillConstantsByInPost(InPostID As Integer)
			If InPostID > 0 Then
				Try
					Using oDb As New SQLCommand
						oDb.CommandText = "
	SELECT		DOPRAVA_CIS_InPost_Branches.ID											ID, 
				DOPRAVA_CIS_InPost_Branches.BranchCode									Name, 
				DOPRAVA_CIS_InPost_Branches.Street										Street, 
				DOPRAVA_CIS_InPost_Branches.City										City, 
				DOPRAVA_CIS_InPost_Branches.ZIPCode										ZipCode, 
				DOPRAVA_CIS_InPost_Branches.OpenTime									OpeningTime 
	FROM		DOPRAVA_CIS_InPost_Branches					with (nolock) 
	WHERE		DOPRAVA_CIS_InPost_Branches.ID = " & InPostID & " 
	"
						If oDb.Read() Then
							' Here and in FillConstantsByPPL the ID fallback is the integer -1
							' rather than the string '-1'. Both pass through ToString, so the
							' resulting marker text is the same.
							SetConstantText(MarkerIDs.TransportInPostID, CStr(oDb.Reader("ID", -1).ToString().ToInt32()))
							SetConstantText(MarkerIDs.TransportInPostName, oDb.Reader("Name", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportInPostStreet, oDb.Reader("Street", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportInPostCity, oDb.Reader("City", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportInPostZipCode, oDb.Reader("ZipCode", "").ToString().Trim())
							' InPost and PPL are the pickup sources whose opening hours marker is
							' filled from the database.
							SetConstantText(MarkerIDs.TransportInPostOpeningHours, oDb.Reader("OpeningTime", "").ToString().Trim())
						End If
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
				End Try
			End If
		End Sub

		''' <summary>
		''' Mirrors FillConstantsByInPost, but reads a real Name column, plus OpenTime for opening
		''' hours.
		''' </summary>
		Private Sub FillConstantsByPPL(PPLID As Integer)
			If PPLID > 0 Then
				Try
					Using oDb As New SQLCommand
						oDb.CommandText = "
	SELECT		DOPRAVA_CIS_PPL_Branches.ID											ID, 
				DOPRAVA_CIS_PPL_Branches.Name										Name, 
				DOPRAVA_CIS_PPL_Branches.Street										Street, 
				DOPRAVA_CIS_PPL_Branches.City										City, 
				DOPRAVA_CIS_PPL_Branches.ZIPCode									ZipCode, 
				DOPRAVA_CIS_PPL_Branches.OpenTime									OpeningTime 
	FROM		DOPRAVA_CIS_PPL_Branches					with (nolock) 
	WHERE		DOPRAVA_CIS_PPL_Branches.ID = " & PPLID & " 
	"
						If oDb.Read() Then
							SetConstantText(MarkerIDs.TransportPPLID, CStr(oDb.Reader("ID", -1).ToString().ToInt32()))
							SetConstantText(MarkerIDs.TransportPPLName, oDb.Reader("Name", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportPPLStreet, oDb.Reader("Street", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportPPLCity, oDb.Reader("City", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportPPLZipCode, oDb.Reader("ZipCode", "").ToString().Trim())
							SetConstantText(MarkerIDs.TransportPPLOpeningHours, oDb.Reader("OpeningTime", "").ToString().Trim())
						End If
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
				End Try
			End If
		End Sub

		''' <summary>
		''' Transport subjects have no construct elements, so the text is returned unchanged.
		''' </summary>
		Public Overrides Function CompleteTextConstructElements(Text As String) As String
			Return Text
		End Function
	End Class
End Namespace
