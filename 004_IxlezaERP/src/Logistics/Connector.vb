' Loads and updates route-planning data for logistics: drive orders, the route points of each
' order, the targets at each point, documents bound to targets through route-plan items, and those
' documents' items. It also handles confirmations, point arrival and departure times, recorded
' location sets and a queue of location lists awaiting processing. Read queries are assembled as
' SQL text, where per-layer SELECT fields are joined with condition strings that a BuildQuery
' overload writes into instance fields. The Qry functions read those fields when called, so
' conditions must be set before the composite text is built, and they persist on the instance
' between calls. The read methods run the joined query, walk its flat rows and rebuild each layer
' with de-duplication by key, then return the flat lists or nest them into drive orders. Write
' methods report their outcome through status values and turn caught exceptions into an
' UnknownError or OperationFailed status.
Imports Microsoft.Data.SqlClient
Imports Ixleza.ERP.Culture.Translation
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Logistics.Map
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Logistics
Imports Ixleza.ElvaLia.SQLClient
Imports SQLCommand = Ixleza.ElvaLia.SQLClient.SQLCommand
Imports MovementDocType = Ixleza.ElvaLia.Logistics.DocType

Namespace Logistics
''' <summary>
''' Instances keep state between calls: the four condition strings and the last built query. Two
''' builds on one instance therefore influence each other through whichever conditions the second
''' build leaves untouched.
''' </summary>
Public Class Connector

  ''' <summary>
  ''' Holds the query from the latest BuildQuery call. Each build stores a new SQLQuery here, so an
  ''' object returned by an earlier GetQuery is not rewritten by a later build.
  ''' </summary>
  Dim _query As SQLQuery

  Dim UseConditionsDriveOrder As Boolean = False
  Dim UseConditionsRoutePoint As Boolean = False
  Dim UseConditionsRouteTarget As Boolean = False
  Dim UseConditionsRelationalDocument As Boolean = False

  ''' <summary>
  ''' Base drive-order SELECT with no WHERE; the filter arrives through QryDriveOrderConditions.
  ''' Status columns come from GLOBAL_Confirmation joined on DriveOrder.DriveOrderStatus, so that
  ''' column holds a confirmation ID. An order without one yields -1 for confirmation ID, type,
  ''' status and user, and empty note, solution and user name. The status text is an expression
  ''' produced by SQLTranslator from the raw status column and placed before its alias. Every alias
  ''' starts with DriveOrder so the names stay distinct when this text becomes a subquery beside the
  ''' other layers under SELECT *.
  ''' </summary>
  Dim QryDriveOrderSelection As String = "
	SELECT		DriveOrder.ID																AS DriveOrderID, 
				Isnull(GLOBAL_Confirmation.[ID], -1)												AS DriveOrderConfirmationID, 
				Isnull(GLOBAL_Confirmation.[Type], -1)												AS DriveOrderConfirmationType, 
				Isnull(GLOBAL_Confirmation.[Status], -1)											AS DriveOrderConfirmationStatus, 
				" & SQLTranslator.TSQLConfirmationStatus("GLOBAL_Confirmation.[Status]", "") & "	AS DriveOrderConfirmationStatusText, 
				Isnull(GLOBAL_Confirmation.[Note], '')												AS DriveOrderConfirmationNote, 
				GLOBAL_Confirmation.[Date]															AS DriveOrderConfirmationDate, 
				Isnull(GLOBAL_Confirmation.[Solution], '')											AS DriveOrderConfirmationSolution, 
				DriveOrder.Cislo															AS DriveOrderNumber, 
				Driveorder.StartDT															AS DriveOrderStartDateTime, 
				DriveOrder.IDZarizeni														AS DriveOrderDeviceID, 
				DOPRAVA_Zarizeni.Nazev														AS DriveOrderDeviceName, 
				DOPRAVA_Vozidla.ID														    AS DriveOrderVehicleID, 
				DOPRAVA_Vozidla.SPZ														    AS DriveOrderVehicleLicensePlate, 
				DOPRAVA_Vozidla.GlobalSet													AS DriveOrderVehicleAvoidGlobalSet, 
				DOPRAVA_Vozidla.TollsAvoid													AS DriveOrderVehicleAvoidTolls, 
				DOPRAVA_Vozidla.HighwaysAvoid												AS DriveOrderVehicleAvoidHighways, 
				DOPRAVA_Vozidla.FerriesAvoid												AS DriveOrderVehicleAvoidFerries, 
				Isnull(GLOBAL_Confirmation.UserID, -1)												AS DriveOrderConfirmationUserID, 
				Isnull(v_UZIVATELE_Jmeno.Uzivatel, '')												AS DriveOrderConfirmationUserName 
	FROM		DOPRAVA_RoutePlan_DriveOrder DriveOrder		WITH (NOLOCK) 
	LEFT JOIN	DOPRAVA_Zarizeni							WITH (NOLOCK) ON DOPRAVA_Zarizeni.ID = DriveOrder.IDZarizeni 
	LEFT JOIN	DOPRAVA_Vozidla							    WITH (NOLOCK) ON DOPRAVA_Vozidla.ID = DriveOrder.IDVozidlo 
	LEFT JOIN	GLOBAL_Confirmation							WITH (nolock) On GLOBAL_Confirmation.ID = DriveOrder.DriveOrderStatus 
	LEFT JOIN	v_UZIVATELE_Jmeno							WITH (nolock) On v_UZIVATELE_Jmeno.ID = GLOBAL_Confirmation.UserID "
  ''' <summary>
  ''' Filter text appended after QryDriveOrderSelection; empty means no WHERE. Only the BuildQuery
  ''' overloads assign it, and never back to empty. A value set by one build therefore stays in
  ''' force for later builds on the same instance that use QryDriveOrder.
  ''' </summary>
  Dim QryDriveOrderConditions As String = ""

  ''' <summary>
  ''' Base route-point SELECT over DOPRAVA_RoutePlan. When NULL, coordinates, distance and duration
  ''' fall back to 0, and delay and sort group fall back to -1. Arrival and departure times are not
  ''' wrapped in ISNULL, so NULL reaches the readers, which test it with IsDBNull and store Nothing.
  ''' </summary>
  Dim QryRoutePointSelection As String = "
	SELECT		RoutePlan.[ID]									AS RoutePlanID, 
				RoutePlan.SortID								AS RoutePlanSortID, 
				Isnull(RoutePlan.[Latitude], 0)					AS RoutePlanLatitude, 
				Isnull(RoutePlan.[Longitude], 0)				AS RoutePlanLongitude, 
				Isnull(RoutePlan.[IDDriveOrder], 0)				AS RoutePlanDriveOrderID, 
				RoutePlan.[ArrivalDT]				            AS RoutePlanArrivalDateTime, 
				RoutePlan.[DepartureDT]				            AS RoutePlanDepartureDateTime, 
				Isnull(RoutePlan.[DelayOnPoint], -1)			AS RoutePlanDelayOnPoint, 
				Isnull(RoutePlan.[SortGroupID], -1)			    AS RoutePlanSortGroupID, 
				Isnull(RoutePlan.[PolylineFromPrevious], -1)	AS RoutePlanPolylineFromPrevious, 
				Isnull(RoutePlan.[Distance], 0)			        AS RoutePlanDistance, 
				Isnull(RoutePlan.[Duration], 0)	                AS RoutePlanDuration 
	FROM		DOPRAVA_RoutePlan RoutePlan			WITH (nolock) "
  ''' <summary>
  ''' Route-point filter. The Documents and FullItemize levels set it to an IDDriveOrder list, and
  ''' step 1 of the range overload sets it as well. Step 2 of that overload reads it when no
  ''' route-point IDs are given.
  ''' </summary>
  Dim QryRoutePointConditions As String = ""

  ''' <summary>
  ''' Base target SELECT over DOPRAVA_RoutePlan_Target with every column wrapped in ISNULL, giving
  ''' 0, -1 or empty text instead of NULL from this table. NULLs still reach these columns when an
  ''' outer LEFT JOIN finds no target for a point.
  ''' </summary>
  Dim QryRouteTargetSelection As String = "
	SELECT		Isnull(Target.[ID], -1)															AS TargetID, 
				Isnull(Target.[RoutePlanID], 0)														AS TargetRoutePlanID, 
				Isnull(Target.[Confirmed], 0)														AS TargetConfirmed, 
				Isnull(Target.[TargetAllowed], 0)														AS TargetAllowed, 
				Isnull(Target.[PointType], 0)														AS TargetPointType, 
				Isnull(Target.[PartnerPriority], 0)														AS TargetPartnerPriority, 
				Isnull(Target.[TRG_Name], '')														AS TargetAddressName, 
				Isnull(Target.[TRG_Street], '')														AS TargetAddressStreet, 
				Isnull(Target.[TRG_City], '')														AS TargetAddressCity, 
				Isnull(Target.[ID_Prijemce], 0)														AS TargetContactID, 
				Isnull(Target.[TRG_Phone], '')														AS TargetContactPhone, 
				Isnull(Target.[TRG_Mobile], '')														AS TargetContactMobile 
	FROM		DOPRAVA_RoutePlan_Target Target		WITH (nolock) "
  ''' <summary>
  ''' Target filter. Only the range overload writes it, so builds made by the level overload use
  ''' whatever it last held, which is empty by default.
  ''' </summary>
  Dim QryRouteTargetConditions As String = ""

  ''' <summary>
  ''' Route-plan items link a target, through RoutePlanTargetID, to one document identified by the
  ''' pair DocID and DocType. DocType says which document table the ID belongs to, and QryDocuments
  ''' resolves that. The currency code is a_Ciselnik.Val_2 found through IDMena. The item's own
  ''' confirmation is joined through Item.ConfirmationID, and missing IDs and the cost fall back to
  ''' -1.
  ''' </summary>
  Dim QryRelationalDocumentSelection As String = "
	SELECT		Isnull(Item.[ID], -1)														AS RoutePlanItemID, 
				Isnull(Item.[RoutePlanTargetID], -1)												AS RoutePlanItemTargetID, 
				Isnull(Item.[DocID], -1)													AS RoutePlanItemDocID, 
				Isnull(Item.[DocType], -1)													AS RoutePlanItemDocType, 
				Isnull(Item.[Castka], -1)													AS RoutePlanItemCost, 
				Isnull(Currency.[ID], -1)													AS RoutePlanItemCurrencyID, 
				Isnull(Currency.[Val_2], '')														AS RoutePlanItemCurrencyCode, 
				Isnull(GLOBAL_Confirmation.[ID], -1)												AS RoutePlanItemConfirmationID, 
				Isnull(GLOBAL_Confirmation.[Type], -1)												AS RoutePlanItemConfirmationType, 
				Isnull(GLOBAL_Confirmation.[Status], -1)											AS RoutePlanItemConfirmationStatus, 
				" & SQLTranslator.TSQLConfirmationStatus("GLOBAL_Confirmation.[Status]", "") & "	AS RoutePlanItemConfirmationStatusText, 
				Isnull(GLOBAL_Confirmation.[Note], '')												AS RoutePlanItemConfirmationNote, 
				GLOBAL_Confirmation.[Date]															AS RoutePlanItemConfirmationDate, 
				Isnull(GLOBAL_Confirmation.[Solution], '')											AS RoutePlanItemConfirmationSolution 
	FROM		DOPRAVA_RoutePlan_Item Item WITH (nolock) 
	LEFT JOIN	a_Ciselnik Currency			WITH (nolock) ON Item.[IDMena] = Currency.[ID] 
	LEFT JOIN	GLOBAL_Confirmation			WITH (nolock) On GLOBAL_Confirmation.ID = Item.ConfirmationID "
  ''' <summary>
  ''' Item filter. It ends up inside every document header query because QryDeliveryNotes,
  ''' QryReturnNotes, QryVATDocuments and QrySpecialTasks each nest QryRelationalDocument, so it
  ''' narrows the documents fetched as well as the item rows. Only the range overload sets it.
  ''' </summary>
  Dim QryRelationalDocumentConditions As String = ""

  ''' <summary>
  ''' Returns the query stored by the latest BuildQuery call; Nothing until one has run.
  ''' </summary>
  Public ReadOnly Property Query() As SQLQuery
    Get
      Return _query
    End Get
  End Property

  ''' <summary>
  ''' Joins the base SELECT with the condition text as it stands at call time, separated by a space
  ''' and a line break so the WHERE cannot run into the last JOIN line. BuildQuery therefore assigns
  ''' conditions first and calls this afterwards.
  ''' </summary>
  Private Function QryDriveOrder() As String
    Return QryDriveOrderSelection & " " & vbNewLine _
           & QryDriveOrderConditions
  End Function

  Private Function QryRoutePoint() As String
    Return QryRoutePointSelection & " " & vbNewLine _
           & QryRoutePointConditions
  End Function

  Private Function QryRouteTarget() As String
    Return QryRouteTargetSelection & " " & vbNewLine _
           & QryRouteTargetConditions
  End Function

  ''' <summary>
  ''' Same composition for route-plan items. It is called from several places, including once inside
  ''' each document header query, so one build embeds this text many times.
  ''' </summary>
  Private Function QryRelationalDocument() As String
    Return QryRelationalDocumentSelection & " " & vbNewLine _
           & QryRelationalDocumentConditions
  End Function

  ''' <summary>
  ''' Delivery-note headers whose ID appears among route-plan items of DocType DeliveryNote. The
  ''' enum value is written into the SQL as a literal integer, both as the output DocType and in the
  ''' filter. Cost, currency and note are fixed placeholders so the row has the same seven columns,
  ''' in the same order, as the three other header queries it is UNIONed with.
  ''' </summary>
  Private Function QryDeliveryNotes() As String
    Return "
	SELECT		DOKLADY_Prijemky.ID             AS DocID, 
				" & CType(MovementDocType.DeliveryNote, Integer) & "   AS DocType, 
				DOKLADY_Prijemky.Cislo          AS DocNumber, 
				0							    AS DocCost, 
				-1							    AS DocCurrencyID, 
				''						        AS DocCurrencyCode, 
				''								AS DocNote 
	FROM		DOKLADY_Prijemky		        WITH (nolock) 
	WHERE		DOKLADY_Prijemky.ID IN (	SELECT	RoutePlanItemDocID 
											FROM	(" & QryRelationalDocument() & ") RoutePlanItems 
											WHERE  RoutePlanItemDocType = " & CType(MovementDocType.DeliveryNote, Integer) & ") "
  End Function

  ''' <summary>
  ''' Return-note headers from VRACENKY, chosen the same way by DocType ReturnNote, with the same
  ''' placeholder cost, currency and note.
  ''' </summary>
  Private Function QryReturnNotes() As String
    Return "
	SELECT		VRACENKY.ID						AS DocID, 
				" & CType(MovementDocType.ReturnNote, Integer) & "		AS DocType, 
				VRACENKY.Cislo					AS DocNumber, 
				0								AS DocCost, 
				-1								AS DocCurrencyID, 
				''								AS DocCurrencyCode, 
				''								AS DocNote 
	FROM		VRACENKY							WITH (NOLOCK) 
	WHERE		VRACENKY.ID IN (	SELECT		RoutePlanItemDocID 
									FROM		(" & QryRelationalDocument() & ") RoutePlanItems 
									WHERE		RoutePlanItemDocType = " & CType(MovementDocType.ReturnNote, Integer) & ") "
  End Function

  ''' <summary>
  ''' VAT-document headers from DOKLADY, chosen by DocType Document. Unlike the other three header
  ''' queries, these rows carry real values: Castka_Cizi as cost, the currency found through
  ''' ID_Mena_Cizi (-1 and empty when there is none), and Poznamka as note. The number here comes
  ''' from Cislo_Dokladu.
  ''' </summary>
  Private Function QryVATDocuments() As String
    Return "
	SELECT		DOKLADY.ID						AS DocID, 
				" & CType(MovementDocType.Document, Integer) & "	AS DocType, 
				DOKLADY.Cislo_Dokladu				AS DocNumber, 
				DOKLADY.Castka_Cizi					AS DocCost, 
				Isnull(Currency.ID, -1)				AS DocCurrencyID, 
				Isnull(Currency.Val_2, '')			AS DocCurrencyCode, 
				ISNULL(DOKLADY.Poznamka, '')		AS DocNote 
	FROM		DOKLADY								WITH (nolock) 
	LEFT JOIN	a_Ciselnik	Currency				WITH (NOLOCK) ON Currency.ID = DOKLADY.ID_Mena_Cizi 
	WHERE		DOKLADY.ID IN (	SELECT	RoutePlanItemDocID 
								FROM	(" & QryRelationalDocument() & ") RoutePlanItems 
								WHERE	RoutePlanItemDocType = " & CType(MovementDocType.Document, Integer) & ") "
  End Function

  ''' <summary>
  ''' Special route points chosen by DocType SpecialPointAdd. They have no number or cost, and the
  ''' note column carries TaskDesc.
  ''' </summary>
  Private Function QrySpecialTasks() As String
    Return "
	SELECT		DOPRAVA_RoutePlan_SpecialPoint.ID						AS DocID, 
				" & CType(MovementDocType.SpecialPointAdd, Integer) & "						AS DocType, 
				''														AS DocNumber, 
				0														AS DocCost, 
				-1														AS DocCurrencyID, 
				''														AS DocCurrencyCode, 
				ISNULL(DOPRAVA_RoutePlan_SpecialPoint.TaskDesc, '')		AS DocNote 
	FROM		DOPRAVA_RoutePlan_SpecialPoint		WITH (nolock) 
	WHERE		DOPRAVA_RoutePlan_SpecialPoint.ID IN (	SELECT	RoutePlanItemDocID 
														FROM	(" & QryRelationalDocument() & ") RoutePlanItems 
														WHERE	RoutePlanItemDocType = " & CType(MovementDocType.SpecialPointAdd, Integer) & ") "
  End Function

  ''' <summary>
  ''' Unites the four header queries into one set that callers join on DocID and DocType together,
  ''' because the IDs come from four different tables. UNION, unlike UNION ALL, also drops rows that
  ''' are identical in every column.
  ''' </summary>
  Private Function QryDocuments() As String
    Return "
  " & QryDeliveryNotes() & "
  UNION 
  " & QryReturnNotes() & "
  UNION 
  " & QryVATDocuments() & "
  UNION 
  " & QrySpecialTasks()
  End Function

  ''' <summary>
  ''' Item rows for the four document kinds, UNIONed, so each branch lists the same columns in the
  ''' same order and fills the ones it lacks with -1, 0, empty text or '&lt;?&gt;'. Return notes
  ''' give one row per return line. VAT documents and special points give one row per document with
  ''' DocItemID -1. DocItemDocGroupType and DocItemDocGroupNumber name the document an item is
  ''' grouped under, and the readers use that pair as the document key.
  ''' </summary>
  Private Function QryDocumentItems() As String
    ' Delivery-note lines come from DOKLADY_Polozky priced above 0, with code, brand and name
    ' taken from the parent product card. Cost adds the discounted price and the VAT, with NULL as
    ' 0, e.g. 100 + 21 = 121. A minimum order quantity below 1 or NULL becomes 1. A line's VAT
    ' document is joined unless DOPRAVA_RoutePlan_DocBind lists it with DocType Document. When it
    ' is joined, DocItemUseVATDoc is 1 and the group is that document's kind and number. Otherwise
    ' the group falls back to CreditNote and the delivery-note number.
    Return "
	SELECT		DeliveryNoteItems.[ID]												AS DocItemID, 
				DeliveryNotes.[DocID]												AS DocItemDocID, 
				" & CType(MovementDocType.DeliveryNote, Integer) & "										AS DocItemDocType, 
				DeliveryNoteItems.ID_Doklad											AS DocItemVATDocID, 
				Isnull(DOKLADY.Castka_Cizi, 0)										AS DocItemDocCost, 
				Isnull(Currency.ID, -1)												AS DocItemDocCurrencyID, 
				Isnull(Currency.Val_2, '')											AS DocItemDocCurrencyCode, 
				Isnull(DeliveryNoteItems.[Mnozstvi_Vydej], 0)						AS DocItemQuantity, 
				Isnull(ProductCardGroups.Kod_Zbozi, '')								AS DocItemCode, 
				Isnull(ProductCardGroups.TecDoc_BrandName, '')						AS DocItemBrandName, 
				Isnull(Names.Nazev, '')												AS DocItemName, 
				Isnull(DeliveryNoteItems.[Cena_Celkem_PoSleve_Cizi], 0) 
				+ Isnull(DeliveryNoteItems.[Cena_Celkem_DPH_Cizi], 0)			    AS DocItemCost, 
				CASE WHEN Isnull(ProductCardGroups.[MinOrderMJ], 0) <= 0 
                  THEN 1 ELSE Isnull(ProductCardGroups.[MinOrderMJ], 0) END		AS DocItemMinimumOrderQty, 
				[GLOBAL_Confirmation].[ID]											AS DocItemConfirmationID, 
				[GLOBAL_Confirmation].[Type]										AS DocItemConfirmationType, 
				[GLOBAL_Confirmation].[Status]										AS DocItemConfirmationState, 
				[GLOBAL_Confirmation].[Note]										AS DocItemConfirmationNote, 
				[GLOBAL_Confirmation].[Date]										AS DocItemConfirmationDate, 
				[GLOBAL_Confirmation].[Solution]									AS DocItemConfirmationSolution, 
				[DOKLADY_Polozky_CustomInfo].[QtyConfirmed]							AS DocItemConfirmationQty, 
				Isnull(DeliveryNoteItems.LogisticMovementType, " & CType(LogisticMovementType.Confirmed, Integer) & ")	AS DocItemLogisticMovementType, 
				" & SQLTranslator.TSQLLogisticMovementType("Isnull(DeliveryNoteItems.LogisticMovementType, " & CType(LogisticMovementType.Confirmed, Integer) & ")", "") & "	AS DocItemLogisticMovementTypeText, 
				CASE WHEN Isnull(DOKLADY.ID, -1) > 0 THEN 1 ELSE 0 END				AS DocItemUseVATDoc, 
				ISNULL(DOKLADY.ID_DruhDokladu, " & CType(DocumentOfDelivery.CreditNote, Integer) & ") AS DocItemDocGroupType, 
				" & SQLTranslator.TSQLLogisticDocumentOfDelivery("ISNULL(DOKLADY.ID_DruhDokladu, " & CType(DocumentOfDelivery.CreditNote, Integer) & ")", "") & "	AS DocItemDocGroupTypeText, 
				ISNULL(DOKLADY.ID_FormaUhrady, -1)									AS DocItemDocGroupPaymentID, 
				" & SQLTranslator.TSQLPaymentMethod("ISNULL(DOKLADY.ID_FormaUhrady, -1)", "DocItemDocGroupPaymentText") & " , 
				ISNULL(DOKLADY.Cislo_Dokladu, DeliveryNotes.DocNumber)				AS DocItemDocGroupNumber 
	FROM		(" & QryDeliveryNotes() & ") DeliveryNotes 
	LEFT JOIN	(	SELECT		*, " & CType(MovementDocType.DeliveryNote, Integer) & " AS LogisticMovementType 
					FROM		DOKLADY_Polozky			WITH (nolock) 
					WHERE		Cena_Celkem_PoSleve_Cizi > 0 
				) DeliveryNoteItems ON DeliveryNotes.DocID = DeliveryNoteItems.ID_Prijemka 
	LEFT JOIN	SKLAD_Produkty ProductCardSuppliers		WITH (nolock) ON ProductCardSuppliers.ID = DeliveryNoteItems.ID_Produkt 
	LEFT JOIN	SKLAD_Produkty ProductCardGroups		WITH (nolock) ON ProductCardGroups.ID = ProductCardSuppliers.ID_Parent 
	LEFT JOIN	SKLAD_CIS_Nazvy Names					WITH (nolock) ON Names.ID = ProductCardGroups.ID_Nazev 
	LEFT JOIN	(	SELECT	* 
					FROM		DOKLADY					WITH (nolock) 
					WHERE		DOKLADY.ID NOT IN	(	SELECT		ID_Doklad 
														FROM		DOPRAVA_RoutePlan_DocBind WITH (nolock) 
														WHERE		DocType = " & CType(MovementDocType.Document, Integer) & " 
													) 
				) DOKLADY ON DOKLADY.ID = DeliveryNoteItems.ID_Doklad 
	LEFT JOIN	a_Ciselnik	Currency					WITH (NOLOCK) ON Currency.ID = DOKLADY.ID_Mena_Cizi 
	LEFT JOIN	DOKLADY_Polozky_CustomInfo			    WITH (nolock) ON DOKLADY_Polozky_CustomInfo.ID_Polozka = DeliveryNoteItems.ID 
	LEFT JOIN	GLOBAL_Confirmation					    WITH (nolock) ON GLOBAL_Confirmation.ID = DOKLADY_Polozky_CustomInfo.ConfirmationID 
	WHERE		DeliveryNotes.DocID IN (SELECT DocID 
                                 FROM   (" & QryDeliveryNotes() & ") DeliveryNotes) 
  UNION 
	
	SELECT		ReturnNoteItems.ID													AS DocItemID, 
				ReturnNoteItems.ID_Vracenka											AS DocItemDocID, 
				" & CType(MovementDocType.ReturnNote, Integer) & "										AS DocItemDocType, 
				-1																	AS DocItemVATDocID, 
				0																	AS DocItemDocCost, 
				-1																	AS DocItemDocCurrencyID, 
				''																	AS DocItemDocCurrencyCode, 
				Isnull(ReturnNoteItems.[Mnozstvi], 0)								AS DocItemQuantity, 
				Isnull(ProductCardGroups.Kod_Zbozi, '')								AS DocItemCode, 
				Isnull(ProductCardGroups.TecDoc_BrandName, '')						AS DocItemBrandName, 
				Isnull(Names.Nazev, '')												AS DocItemName, 
				0					                                                AS DocItemCost, 
              -1                                                                  AS DocItemMinimumOrderQty, 
				-1											                        AS DocItemConfirmationID, 
				-1										                            AS DocItemConfirmationType, 
				-1                                                                  AS DocItemConfirmationState, 
				''										                            AS DocItemConfirmationNote, 
				''										                            AS DocItemConfirmationDate, 
				''                                									AS DocItemConfirmationSolution, 
				-1                                          						AS DocItemConfirmationQty, 
				" & CType(MovementDocType.ReturnNote, Integer) & "	AS DocItemLogisticMovementType, 
				" & SQLTranslator.TSQLLogisticMovementType(CType(MovementDocType.ReturnNote, Integer), "") & "	AS DocItemLogisticMovementTypeText, 
				0																	AS DocItemUseVATDoc, 
				" & CType(MovementDocType.DeliveryNote, Integer) & "	AS DocItemDocGroupType, 
				" & SQLTranslator.TSQLLogisticDocumentOfDelivery(CType(MovementDocType.DeliveryNote, Integer), "") & "	AS DocItemDocGroupTypeText, 
				-1																	AS DocItemDocGroupPaymentID, 
				'<?>'																AS DocItemDocGroupPaymentText, 
				ReturnNotes.DocNumber												AS DocItemDocGroupNumber 
	FROM		Vracenky_Polozky ReturnNoteItems	WITH (nolock) 
	LEFT JOIN	(" & QryReturnNotes() & ")			ReturnNotes		ON ReturnNotes.DocID = ReturnNoteItems.ID_Vracenka 
	LEFT JOIN	SKLAD_Produkty ProductCardSuppliers WITH (nolock)	ON ProductCardSuppliers.ID = ReturnNoteItems.ID_Produkt 
	LEFT JOIN	SKLAD_Produkty ProductCardGroups	WITH (nolock)	ON ProductCardGroups.ID = ProductCardSuppliers.ID_Parent 
	LEFT JOIN	SKLAD_CIS_Nazvy Names				WITH (nolock)	ON Names.ID = ProductCardGroups.ID_Nazev 
	WHERE		ReturnNoteItems.ID_Vracenka IN (SELECT DocID 
                                         FROM   (" & QryReturnNotes() & ") ReturnNotes) 
  UNION 
	
	SELECT		-1																	AS DocItemID, 
				DOKLADY.ID															AS DocItemDocID, 
				" & CType(MovementDocType.Document, Integer) & "									AS DocItemDocType, 
				DOKLADY.ID															AS DocItemVATDocID, 
				DOKLADY.Castka_Cizi													AS DocItemDocCost, 
				Isnull(Currency.ID, -1)												AS DocItemDocCurrencyID, 
				Isnull(Currency.Val_2, '')											AS DocItemDocCurrencyCode, 
				0																	AS DocItemQuantity, 
				''																	AS DocItemCode, 
				''																	AS DocItemBrandName, 
				''																	AS DocItemName, 
				0					                                                AS DocItemCost, 
              -1                                                                  AS DocItemMinimumOrderQty, 
				-1											                        AS DocItemConfirmationID, 
				-1										                            AS DocItemConfirmationType, 
				-1                                                                  AS DocItemConfirmationState, 
				''										                            AS DocItemConfirmationNote, 
				''										                            AS DocItemConfirmationDate, 
				''                                									AS DocItemConfirmationSolution, 
				-1                                          						AS DocItemConfirmationQty, 
				" & CType(MovementDocType.Document, Integer) & "	AS DocItemLogisticMovementType, 
				" & SQLTranslator.TSQLLogisticMovementType(CType(MovementDocType.Document, Integer), "") & "	AS DocItemLogisticMovementTypeText, 
				0																	AS DocItemUseVATDoc, 
				DOKLADY.ID_DruhDokladu												AS DocItemDocGroupType, 
				" & SQLTranslator.TSQLLogisticDocumentOfDelivery("DOKLADY.ID_DruhDokladu", "") & "	AS DocItemDocGroupTypeText, 
				DOKLADY.ID_FormaUhrady												AS DocItemDocGroupPaymentID, 
				" & SQLTranslator.TSQLPaymentMethod("DOKLADY.ID_FormaUhrady", "DocItemDocGroupPaymentText") & " , 
				DOKLADY.Cislo_Dokladu												AS DocItemDocGroupNumber 
	FROM		(" & QryVATDocuments() & ") VATDocuments 
	LEFT JOIN	DOKLADY					WITH (nolock) ON DOKLADY.ID = VATDocuments.DocID 
	LEFT JOIN	a_Ciselnik Currency		WITH (NOLOCK) ON Currency.ID = DOKLADY.ID_Mena_Cizi 
	
	UNION 
	
	SELECT		-1																		AS DocItemID, 
				DOPRAVA_RoutePlan_SpecialPoint.ID										AS DocItemDocID, 
				" & CType(MovementDocType.SpecialPointAdd, Integer) & "										AS DocItemDocType, 
				-1																		AS DocItemVATDocID, 
				0																		AS DocItemDocCost, 
				-1																		AS DocItemDocCurrencyID, 
				''																		AS DocItemDocCurrencyCode, 
				0																		AS DocItemQuantity, 
				''																		AS DocItemCode, 
				''																		AS DocItemBrandName, 
				''																		AS DocItemName, 
				0					                                                    AS DocItemCost, 
              -1                                                                      AS DocItemMinimumOrderQty, 
				-1											                            AS DocItemConfirmationID, 
				-1										                                AS DocItemConfirmationType, 
				-1                                                                      AS DocItemConfirmationState, 
				''										                                AS DocItemConfirmationNote, 
				''										                                AS DocItemConfirmationDate, 
				''                                									    AS DocItemConfirmationSolution, 
				-1                                          						    AS DocItemConfirmationQty, 
				" & CType(MovementDocType.SpecialPointAdd, Integer) & "	AS DocItemLogisticMovementType, 
				" & SQLTranslator.TSQLLogisticMovementType(CType(MovementDocType.SpecialPointAdd, Integer), "") & "	AS DocItemLogisticMovementTypeText, 
				0																		AS DocItemUseVATDoc, 
				" & CType(DocumentOfDelivery._NA, Integer) & "				AS DocItemDocGroupType, 
				" & SQLTranslator.TSQLLogisticDocumentOfDelivery(CType(DocumentOfDelivery._NA, Integer), "") & "	AS DocItemDocGroupTypeText, 
				-1																		AS DocItemDocGroupPaymentID, 
				'<?>'																	AS DocItemDocGroupPaymentText, 
				''																		AS DocItemDocGroupNumber 
	FROM		(" & QrySpecialTasks() & ")		SpecialTasks 
	LEFT JOIN	DOPRAVA_RoutePlan_SpecialPoint		WITH (nolock) ON DOPRAVA_RoutePlan_SpecialPoint.ID = SpecialTasks.DocID "
  End Function

  ''' <summary>
  ''' Sets the condition fields for the requested level and stores a new SQLQuery in _query.
  ''' SelectionPart holds a complete SELECT over nested subqueries. OrderByPart holds only the
  ''' column list, because the read methods add the ORDER BY keyword themselves.
  ''' </summary>
  Private Sub BuildQuery(ByVal informationLevel As InformationLevel, ByVal deviceIDs As List(Of Integer), ByVal driveOrderIDs As List(Of Integer),
                         ByVal routePointIDs As List(Of Integer), ByVal routeTargetIDs As List(Of Integer))
    Dim q As New SQLQuery
    ' Levels other than these three leave _query as it was.
    Select Case informationLevel
      ' Drive orders with at least one route-plan row and a start time between @StartDT and @EndDT
      ' inclusive. Both names stay as literal text, and the dated GetQuery overload replaces them.
      ' Device IDs are joined with commas, e.g. {3, 7} gives IN ( 3,7 ); an empty list adds no
      ' device filter.
      Case InformationLevel.DriveOrders
        'Prepare conditions driveOrders
        QryDriveOrderConditions = "  WHERE	DriveOrder.ID IN (SELECT IDDriveOrder FROM DOPRAVA_RoutePlan with (nolock)) 
		AND DriveOrder.StartDT >= @StartDT 
		AND DriveOrder.StartDT <= @EndDT 
	" & If(deviceIDs.Count > 0, " AND DriveOrder.IDZarizeni IN ( " & String.Join(",", deviceIDs) & " ) ", "")

        'Set
        q.SelectionPart = "
  SELECT DriveOrderID as ID, * 
  FROM   (" & QryDriveOrder() & ") DriveOrders "
        ' Sorted by start time, using the DriveOrders alias given to the subquery in the
        ' selection.
        q.OrderByPart = "
 DriveOrders.DriveOrderStartDateTime "
        'Finaly
        _query = q
      ' Rows start at the route points of the given drive orders and left-join targets, items,
      ' document headers and document items, so a route point repeats once per joined row.
      ' ROW_NUMBER over sort ID and document type gives each row its own ID, which route-point IDs
      ' could not. No drive-order columns are present at this level.
      Case InformationLevel.Documents

        ' IN () with an empty list is invalid T-SQL, so an empty filter becomes {-1}. The
        ' parameter is reassigned rather than modified, so the caller's list stays as it was
        ' passed.
        If driveOrderIDs.Count = 0 Then
          driveOrderIDs = New List(Of Integer) From {-1}
        End If

        'Prepare conditions driveOrders
        QryRoutePointConditions = "  WHERE	IDDriveOrder IN (" & String.Join(",", driveOrderIDs) & ") "

        'Set
        q.SelectionPart = "
  SELECT		ROW_NUMBER() over (order by RoutePlanSortID, DocItemDocType) as ID, * 
  FROM		(" & QryRoutePoint() & ")			RoutePlan 
	LEFT JOIN	(" & QryRouteTarget() & ")			Target			ON	Target.TargetRoutePlanID = RoutePlan.RoutePlanID 
	LEFT JOIN	(" & QryRelationalDocument() & ")	RoutePlanItem	ON	RoutePlanItem.RoutePlanItemTargetID = Target.TargetID 
	LEFT JOIN	(" & QryDocuments() & ")			Doc				ON	Doc.DocID = RoutePlanItem.RoutePlanItemDocID 
											AND	Doc.DocType = RoutePlanItem.RoutePlanItemDocType 
	LEFT JOIN	(" & QryDocumentItems() & ")		DocItem			ON	DocItem.DocItemDocID = Doc.DocID 
											AND DocItem.DocItemDocType = Doc.DocType "
        q.OrderByPart = "
 RoutePlanSortID, DocItemDocType "
        'Finaly
        _query = q
      ' Same chain as Documents but rooted at the drive orders, so rows also carry the drive-order
      ' columns read by GetDriveOrdersSeparatedStructure and GetDriveOrders. The ID column copies
      ' DriveOrderID and repeats on every row of the same order.
      Case InformationLevel.FullItemize

        ' Same empty-list guard. The drive-order filter and the route-point filter below both use
        ' this list, so the two layers agree.
        If driveOrderIDs.Count = 0 Then
          driveOrderIDs = New List(Of Integer) From {-1}
        End If

        'Prepare conditions driveOrders
        QryDriveOrderConditions = "  WHERE	DriveOrder.ID IN (" & String.Join(",", driveOrderIDs) & ") "

        'Prepare conditions driveOrders
        QryRoutePointConditions = "  WHERE	IDDriveOrder IN (" & String.Join(",", driveOrderIDs) & ") "

        'Set
        q.SelectionPart = "
  SELECT		DriveOrderID as ID, * 
  FROM		(" & QryDriveOrder() & ")			DriveOrders 
  LEFT JOIN	(" & QryRoutePoint() & ")			RoutePlan       ON	RoutePlan.RoutePlanDriveOrderID = DriveOrders.DriveOrderID 
	LEFT JOIN	(" & QryRouteTarget() & ")			Target			ON	Target.TargetRoutePlanID = RoutePlan.RoutePlanID 
	LEFT JOIN	(" & QryRelationalDocument() & ")	RoutePlanItem	ON	RoutePlanItem.RoutePlanItemTargetID = Target.TargetID 
	LEFT JOIN	(" & QryDocuments() & ")			Doc				ON	Doc.DocID = RoutePlanItem.RoutePlanItemDocID 
											AND	Doc.DocType = RoutePlanItem.RoutePlanItemDocType 
	LEFT JOIN	(" & QryDocumentItems() & ")		DocItem			ON	DocItem.DocItemDocID = Doc.DocID 
											AND DocItem.DocItemDocType = Doc.DocType "
        ' Ordered by route-point sort ID, then document type. The drive order is not a sort key,
        ' so rows of different orders interleave by sort ID.
        q.OrderByPart = "
 RoutePlanSortID, DocItemDocType "
        'Finaly
        _query = q
    End Select
  End Sub

  ''' <summary>
  ''' Builds a query over a contiguous span of layers: 0 drive orders, 1 route points, 2 targets, 3
  ''' route-plan items with their document headers, 4 document items. The first layer in the span
  ''' supplies the FROM, and each later layer is LEFT JOINed using the alias created by the layer
  ''' before it. For example, 1 to 3 gives route points joined to targets and to items with
  ''' documents, ordered by RoutePlanSortID.
  ''' </summary>
  Private Sub BuildQuery(ByVal rangeStart As Integer, ByVal rangeEnd As Integer, ByVal deviceIDs As List(Of Integer), ByVal driveOrderIDs As List(Of Integer), ByVal routePointIDs As List(Of Integer), ByVal routeTargetIDs As List(Of Integer))
    ' q collects the SELECT text and o the sort clause. Unlike the level overload, o includes the
    ' ORDER BY keyword itself.
    Dim q As String = ""
    Dim o As String = ""

    ' Values outside 0 to 4 match no case and add nothing. With rangeStart above rangeEnd the loop
    ' body never runs and q stays empty.
    For i = rangeStart To rangeEnd
      Select Case i
        ' Same drive-order filter as the DriveOrders level: a route-plan row is required, the
        ' start time must fall within @StartDT and @EndDT, and the device list is optional.
        Case 0
          'Prepare conditions driveOrders
          QryDriveOrderConditions = "  WHERE	DriveOrder.ID IN (SELECT IDDriveOrder FROM DOPRAVA_RoutePlan with (nolock)) 
		AND DriveOrder.StartDT >= @StartDT 
		AND DriveOrder.StartDT <= @EndDT 
	" & If(deviceIDs.Count > 0, " AND DriveOrder.IDZarizeni IN ( " & String.Join(",", deviceIDs) & " ) ", "")

          q &= "
  SELECT * 
  FROM   (" & QryDriveOrder() & ") DriveOrders "
          ' Assigned rather than appended, because this is the first layer and o is still empty.
          o = "
  ORDER  BY DriveOrders.DriveOrderStartDateTime "
        ' Route points of the given drive orders or, with no IDs, of the drive orders chosen by
        ' the current drive-order filter. That fallback nests QryDriveOrder, so it also carries
        ' @StartDT and @EndDT. When the span starts at 1, the filter is whatever an earlier build
        ' left, or none.
        Case 1
          'Prepare conditions routePoints
          If driveOrderIDs.Count > 0 Then
            QryRoutePointConditions = "  WHERE  RoutePlan.IDDriveOrder IN ( " & String.Join(",", driveOrderIDs) & " ) "
          Else
            QryRoutePointConditions = "  WHERE  RoutePlan.IDDriveOrder IN (SELECT DriveOrderID FROM (" & QryDriveOrder() & ") DriveOrders) "
          End If

          ' An empty q means this layer opens the query and becomes the FROM. Otherwise it joins
          ' to the DriveOrders alias from layer 0.
          If q.Length = 0 Then
            q &= "
  SELECT * 
  FROM   (" & QryRoutePoint() & ") RoutePlans "
          Else
            q &= "
         LEFT JOIN (SELECT * 
                    FROM   (" & QryRoutePoint() & ") RoutePlans) RoutePlans 
                ON Routeplans.RoutePlanDriveOrderID = DriveOrders.DriveOrderID "
          End If

          ' When layer 0 ran, this key follows the start-time key, e.g. ORDER BY
          ' DriveOrders.DriveOrderStartDateTime, RoutePlans.RoutePlanSortID.
          If o.Length = 0 Then
            o &= "
  ORDER  BY RoutePlans.RoutePlanSortID "
          Else
            o &= "
            ,RoutePlans.RoutePlanSortID "
          End If
        ' Targets of the given route points or, with no IDs, of the route points chosen by the
        ' current route-point filter. This layer adds no sort key.
        Case 2
          'Prepare conditions routeTargets
          If routePointIDs.Count > 0 Then
            QryRouteTargetConditions = "  WHERE  Target.RoutePlanID IN ( " & String.Join(",", routePointIDs) & " ) "
          Else
            QryRouteTargetConditions = "  WHERE  Target.RoutePlanID IN (SELECT RoutePlanID FROM (" & QryRoutePoint() & ") RoutePlans) "
          End If

          If q.Length = 0 Then
            q &= "
  SELECT * 
  FROM   (" & QryRouteTarget() & ") Targets "
          Else
            ' Joins on RoutePlans, the alias created by layer 1.
            q &= "
         LEFT JOIN (" & QryRouteTarget() & ") Targets 
                ON Targets.TargetRoutePlanID = RoutePlans.RoutePlanID "
          End If
        ' Items of the given targets or, with no IDs, of the targets chosen by the current target
        ' filter. The document headers are joined in the same step on DocID and DocType together.
        Case 3
          'Prepare conditions relationalDocument
          If routeTargetIDs.Count > 0 Then
            QryRelationalDocumentConditions = "  WHERE  Item.RoutePlanTargetID IN ( " & String.Join(",", routeTargetIDs) & " ) "
          Else
            QryRelationalDocumentConditions = "  WHERE  Item.RoutePlanTargetID IN (SELECT TargetID FROM (" & QryRouteTarget() & ") Targets) "
          End If

          If q.Length = 0 Then
            ' When the span starts here, items are the FROM and their headers join to them.
            ' QryDocuments is built after the item filter is set, so its nested item subqueries
            ' carry the same filter.
            q &= "
  SELECT * 
  FROM   (" & QryRelationalDocument() & ")  RoutePlanItems 
         LEFT JOIN (" & QryDocuments() & ") Docs 
                ON Docs.DocID = RoutePlanItemDocID 
                   AND Docs.DocType = RoutePlanItemDocType "
          Else
            q &= "
         LEFT JOIN (" & QryRelationalDocument() & ") RoutePlanItems 
                ON RoutePlanItems.RoutePlanItemTargetID = Targets.TargetID 
         LEFT JOIN (" & QryDocuments() & ") Docs 
                ON Docs.DocID = RoutePlanItemDocID 
                   AND Docs.DocType = RoutePlanItemDocType "
          End If
        ' Document items joined to the Docs alias from layer 3 by DocID and DocType. This layer
        ' sets no condition of its own; its nested document queries pick up the item filter set in
        ' layer 3.
        Case 4
          If q.Length = 0 Then
            q &= "
  SELECT * 
  FROM   (" & QryDocumentItems() & ")  DocItems "
          Else
            q &= "
         LEFT JOIN (" & QryDocumentItems() & ") DocItems 
                ON DocItems.DocItemDocID = Docs.DocID 
                   AND DocItems.DocItemDocType = Docs.DocType "
          End If
      End Select
    Next

    ' The selection and sort text go in as the last two arguments, with empty text for the first
    ' two.
    _query = New SQLQuery("", "", q, o)
  End Sub

#Region "Read Methods"

  ''' <summary>
  ''' Získání logistické mapy
  ''' </summary>
  ''' <param name="InformationLevel">Úroveň informací ve struktuře</param>
  ''' <param name="driveOrderIDs">Filtrovací kritérium tras</param>
  ''' <returns></returns>
  Public Function GetDriveOrdersSeparatedStructure(ByVal InformationLevel As InformationLevel, ByVal driveOrderIDs As List(Of Integer)) As LogisticMainStructure

    ' Returned on every path. It stays empty when the input is Nothing or when reading fails
    ' before the lists are copied in.
    Dim [Structure] As New LogisticMainStructure

    If driveOrderIDs Is Nothing Then
      Return [Structure]
    End If

    ' The query follows the level passed in, but the loop below reads columns from every layer. Of
    ' the three levels BuildQuery handles, only FullItemize returns all of them. With another
    ' level, a row that reaches a missing column throws, and the catch below logs it.
    Try
      'Určení level informací dat
      BuildQuery(InformationLevel, New List(Of Integer), driveOrderIDs, New List(Of Integer), New List(Of Integer))

      Using cmd As New SQLCommand
        Dim dr As SqlDataReader = Nothing

        'Nastavení Query
        cmd.CommandText = vbNewLine & Query.SelectionPart.ToString & vbNewLine & If(Query.OrderByPart.Length > 0, " ORDER BY " & Query.OrderByPart, "")
        ' The text is the selection, a line break, then ORDER BY plus OrderByPart when that part
        ' is non-empty. The level overload leaves the keyword out of OrderByPart, which is why it
        ' is added here.
        cmd.CommandTimeout = 60

        'Vykonání dotazu
        dr = cmd.ExecuteReader()

        ' Each joined row carries one drive order, point, target, document and item side by side.
        ' These lists collect each entity once, in the order rows first introduce them.
        Dim driveOrders As New List(Of DriveOrder)
        Dim points As New List(Of RoutePoint)
        Dim targets As New List(Of RouteTarget)
        Dim documents As New List(Of Document)
        Dim documentItems As New List(Of DocumentItem)

        'Pokud je vratna nějaká data
        If dr.HasRows Then
          'Načtení dat
          While dr.Read()

            ' bNotFound stays True while no match is known, so True means the entity is new and must
            ' be created; the loop sets it False on a match.
            Dim bNotFound As Boolean = True

            '#1 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            For Each driveOrder In driveOrders
              ' Matches on ID by scanning the whole list, so the cost of a lookup grows with the
              ' number of drive orders already read.
              If driveOrder.ID = dr("DriveOrderID").ToString.ToInt32(-1) Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              Dim thisDriveOrder As DriveOrder
              Dim bAvoidTolls As Boolean = False
              Dim bAvoidHighways As Boolean = False
              Dim bAvoidFerries As Boolean = False

              ' When the vehicle follows the global setting, the three avoid flags come from the
              ' RoutePlanner configuration; otherwise they come from the vehicle's own columns.
              If CBool(dr("DriveOrderVehicleAvoidGlobalSet")) = True Then
                bAvoidTolls = Config.Configuration(Of Config.Global.Logistics.RoutePlanner).O.TollsAvoid
                bAvoidHighways = Config.Configuration(Of Config.Global.Logistics.RoutePlanner).O.HighwaysAvoid
                bAvoidFerries = Config.Configuration(Of Config.Global.Logistics.RoutePlanner).O.FerriesAvoid
              Else
                bAvoidTolls = CBool(dr("DriveOrderVehicleAvoidTolls"))
                bAvoidHighways = CBool(dr("DriveOrderVehicleAvoidHighways"))
                bAvoidFerries = CBool(dr("DriveOrderVehicleAvoidFerries"))
              End If

              ' Encodes the flags as letters in a fixed order: t for tolls, h for highways, f for
              ' ferries. Avoiding tolls and ferries gives "tf"; avoiding nothing gives an empty
              ' string.
              Dim strAvoid As String = ""
              If bAvoidTolls = True Then
                strAvoid &= "t"
              End If
              If bAvoidHighways = True Then
                strAvoid &= "h"
              End If
              If bAvoidFerries = True Then
                strAvoid &= "f"
              End If

              ' Status casts the joined confirmation status to ConfirmationState, using -1 when
              ' the order has no confirmation. The licence plate is trimmed of padding.
              thisDriveOrder = New DriveOrder() With {.ID = dr("DriveOrderID").ToString.ToInt32(-1),
                                                      .Status = CType(dr("DriveOrderConfirmationStatus").ToString.ToInt32(-1), NSCore.General.Confirmation.ConfirmationState),
                                                      .Number = CStr(dr("DriveOrderNumber")),
                                                      .StartDateTime = CDate(dr("DriveOrderStartDateTime")),
                                                      .VehicleID = dr("DriveOrderVehicleID").ToString.ToInt32(-1),
                                                      .VehicleLicensePlate = dr("DriveOrderVehicleLicensePlate").ToString.Trim,
                                                      .VehicleAvoid = strAvoid}
              driveOrders.Add(thisDriveOrder)
            End If

            '#2 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            bNotFound = True
            For Each point In points
              If point.ID = dr("RoutePlanID").ToString.ToInt32(-1) Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              Dim thisRoutePoint As New RoutePoint() With {.ID = dr("RoutePlanID").ToString.ToInt32(-1),
                                                           .DriveOrderID = dr("RoutePlanDriveOrderID").ToString.ToInt32(-1),
                                                           .Latitude = dr("RoutePlanLatitude").ToString.ToDouble(),
                                                           .Longitude = dr("RoutePlanLongitude").ToString.ToDouble(),
                                                           .ArrivalDateTime = If(IsDBNull(dr("RoutePlanArrivalDateTime")), Nothing, CDate(dr("RoutePlanArrivalDateTime"))),
                                                           .DepartureDateTime = If(IsDBNull(dr("RoutePlanDepartureDateTime")), Nothing, CDate(dr("RoutePlanDepartureDateTime"))),
                                                           .DelayOnPoint = dr("RoutePlanDelayOnPoint").ToString.ToInt32(-1),
                                                           .SortGroupID = dr("RoutePlanSortGroupID").ToString.ToInt32(-1),
                                                           .Polylines = dr("RoutePlanPolylineFromPrevious").ToString.Trim,
                                                           .Distance = dr("RoutePlanDistance").ToString.ToInt32(),
                                                           .Duration = dr("RoutePlanDuration").ToString.ToInt32()}
              points.Add(thisRoutePoint)
            End If

            '#3 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            bNotFound = True
            For Each target In targets
              ' Keyed by TargetID. Status holds the raw Confirmed value as an integer, and
              ' PointType is cast from TargetPointType.
              If target.ID = dr("TargetID").ToString.ToInt32(-1) Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              Dim thisTarget As New RouteTarget() With {.ID = dr("TargetID").ToString.ToInt32(-1),
                                                        .RoutePointID = dr("TargetRoutePlanID").ToString.ToInt32(-1),
                                                        .Status = dr("TargetConfirmed").ToString.ToInt32(-1),
                                                        .PointType = CType(dr("TargetPointType").ToString.ToInt32(-1), PlanPointType),
                                                        .AddressName = dr("TargetAddressName").ToString.Trim,
                                                        .AddressStreet = dr("TargetAddressStreet").ToString.Trim,
                                                        .AddressCity = dr("TargetAddressCity").ToString.Trim,
                                                        .PartnerID = dr("TargetContactID").ToString.ToInt32(-1),
                                                        .ContactPhone = dr("TargetContactPhone").ToString.Trim,
                                                        .ContactMobile = dr("TargetContactMobile").ToString.Trim}
              targets.Add(thisTarget)
            End If

            '#4 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            bNotFound = True
            For Each document In documents
              Dim docCode As Integer = dr("DocID").ToString.ToInt32(-1)
              Dim docGroupType As DocumentOfDelivery = CType(dr("DocItemDocGroupType").ToString.ToInt32(-1), DocumentOfDelivery)
              Dim docGroupNumber As String = dr("DocItemDocGroupNumber").ToString.Trim
              Dim docLogisticMovementType As LogisticMovementType = CType(dr("DocItemLogisticMovementType").ToString.ToInt32(-1), LogisticMovementType)

              ' A listed document counts as this row's when group type and group number agree and
              ' the movement type is not Ordered, so an Ordered row with a real DocID matches
              ' nothing and adds its own Document. A DocID of -1 matches any listed document, so
              ' such a row adds nothing once the list holds one. With an empty list nothing is
              ' compared, and the row creates a Document.
              If (docCode = -1) _
                 Or (docGroupType = document.DocumentOfDelivery _
                     And docGroupNumber = document.DocNumber _
                     And Not docLogisticMovementType = LogisticMovementType.Ordered) Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              Dim thisDocument As New Document() With {.RouteItemID = dr("RoutePlanItemID").ToString.ToInt32(-1),
                                                       .DocID = dr("DocID").ToString.ToInt32(-1),
                                                       .ID = dr("DocItemVATDocID").ToString.ToInt32(-1),
                                                       .RouteTargetID = dr("RoutePlanItemTargetID").ToString.ToInt32(-1),
                                                       .DocNumber = dr("DocItemDocGroupNumber").ToString.Trim,
                                                       .Note = dr("DocNote").ToString.Trim,
                                                       .Cost = dr("DocItemDocCost").ToString.ToDouble(),
                                                       .CurrencyID = dr("RoutePlanItemCurrencyID").ToString.ToInt32(-1),
                                                       .CurrencyCode = dr("RoutePlanItemCurrencyCode").ToString.Trim,
                                                       .LogisticMovementType = CType(dr("DocItemLogisticMovementType").ToString.ToInt32(-1), LogisticMovementType),
                                                       .DocumentOfDelivery = CType(dr("DocItemDocGroupType").ToString.ToInt32(-1), DocumentOfDelivery),
                                                       .PaymentMethod = CType(dr("DocItemDocGroupPaymentID").ToString.ToInt32(-1), NSCore.Culture.PaymentMethods),
                                                       .ConfirmationStatus = dr("RoutePlanItemConfirmationStatus").ToString.ToInt32(-1),
                                                       .ConfirmationNote = dr("RoutePlanItemConfirmationNote").ToString.Trim,
                                                       .ConfirmationDate = If(IsDBNull(dr("RoutePlanItemConfirmationDate")), Nothing, CDate(dr("RoutePlanItemConfirmationDate")))}
              ' The Document added here is identified by its delivery group. DocID keeps the
              ' header ID, ID takes DocItemVATDocID, and DocNumber takes the group number. For a
              ' delivery note tied to a VAT document, the number stored is therefore the VAT
              ' document's number.
              documents.Add(thisDocument)
            End If

            '#5 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            bNotFound = True
            For Each documentItem In documentItems
              Dim docItemCode As Integer = dr("DocItemID").ToString.ToInt32(-1)

              ' Items are keyed by DocItemID. A row with DocItemID -1, as the VAT-document and
              ' special-point branches produce, counts as already present once the list holds an
              ' item, so it adds no DocumentItem.
              If (docItemCode = -1) Or
                 (documentItem.ID = docItemCode) Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              Dim thisDocumentItem As New DocumentItem() With {.ID = dr("DocItemID").ToString.ToInt32(-1),
                                                               .DocumentID = dr("DocItemDocID").ToString.ToInt32(-1),
                                                               .Name = dr("DocItemName").ToString.Trim,
                                                               .Code = dr("DocItemCode").ToString.Trim,
                                                               .BrandName = dr("DocItemBrandName").ToString.Trim,
                                                               .Cost = dr("DocItemCost").ToString.ToInt32(-1),
                                                               .Quantity = dr("DocItemQuantity").ToString.ToInt32(-1),
                                                               .MinimumOrderQty = dr("DocItemMinimumOrderQty").ToString.ToInt32(-1)}

              'Zjištění ConfirmationID
              Dim existsConfirmation As Integer = -1
              ' A confirmation is attached only when the joined confirmation ID reads as something
              ' other than -1.
              existsConfirmation = dr("DocItemConfirmationID").ToString.ToInt32(-1)

              'Bylo pořízeno potvrzení
              If existsConfirmation <> -1 Then
                'Vyvtoření objektu
                Dim thisConfirmation As New General.Confirmation.Confirmation(
                  CType(dr("DocItemConfirmationType").ToString.ToInt32(-1), NSCore.General.Confirmation.ConfirmationType),
                  CType(dr("DocItemConfirmationState").ToString.ToInt32(-1), NSCore.General.Confirmation.ConfirmationState),
                  CDate(dr("DocItemConfirmationDate")),
                  dr("DocItemConfirmationNote").ToString.Trim,
                  CInt(dr("DocItemConfirmationSolution").ToString.Trim))
                ' Binds the confirmation to the item ID together with the confirmed quantity,
                ' which is read through ToInt32 and then widened to Double.
                Dim thisConfirmationBound As New DocumentItemConfirmation(dr("DocItemID").ToString.ToInt32(-1), thisConfirmation, CDbl(dr("DocItemConfirmationQty").ToString.ToInt32(-1)))
                thisDocumentItem.Confirmation = thisConfirmationBound
              End If

              documentItems.Add(thisDocumentItem)
            End If
          End While
        End If

        'Dostane strukturu
        [Structure].DriveOrders.AddRange(driveOrders)
        ' Unlike GetDriveOrders, the lists are handed over flat. They link through the ID fields
        ' each entity carries: DriveOrderID on points, RoutePointID on targets, RouteTargetID on
        ' documents and DocumentID on items.
        [Structure].Points.AddRange(points)
        [Structure].Targets.AddRange(targets)
        [Structure].Documents.AddRange(documents)
        [Structure].DocumentItems.AddRange(documentItems)
      End Using

    Catch ex As Exception
      ' Errors are logged, not rethrown. Because the lists are copied into Structure only after
      ' the loop, a failure during reading returns an empty structure.
      Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try

    Return [Structure]
  End Function

  ''' <summary>
  ''' Získání Jízdních příkazů
  ''' </summary>
  ''' <param name="InformationLevel">Úroveň informací ve struktuře</param>
  ''' <param name="driveOrderIDs">Filtrovací kritérium tras</param>
  ''' <returns></returns>
  Public Function GetDriveOrders(ByVal InformationLevel As InformationLevel, ByVal driveOrderIDs As List(Of Integer)) As List(Of DriveOrder)
    ' Returns drive orders with points, targets, documents and items nested inside them. The list
    ' is empty when the input is Nothing, when the query returns no rows or when reading fails.
    Dim result As New List(Of DriveOrder)

    If driveOrderIDs Is Nothing Then
      Return result
    End If

    Try
      'Určení level informací dat
      BuildQuery(InformationLevel, New List(Of Integer), driveOrderIDs, New List(Of Integer), New List(Of Integer))

      Using cmd As New SQLCommand
        Dim dr As SqlDataReader = Nothing

        'Nastavení Query
        cmd.CommandText = vbNewLine & Query.SelectionPart.ToString & vbNewLine & If(Query.OrderByPart.Length > 0, " ORDER BY " & Query.OrderByPart, "")
        ' Command text is built the same way as in GetDriveOrdersSeparatedStructure and needs the
        ' same level, one whose query carries every column read below.
        cmd.CommandTimeout = 60

        'Vykonání dotazu
        dr = cmd.ExecuteReader()

        'Dostane strukturu
        Dim driveOrders As New List(Of DriveOrder)
        Dim points As New List(Of RoutePoint)
        Dim targets As New List(Of RouteTarget)
        Dim documents As New List(Of Document)
        Dim documentItems As New List(Of DocumentItem)

        'Pokud je vratna nějaká data
        If dr.HasRows Then
          'Načtení dat
          While dr.Read()

            Dim bNotFound As Boolean = True

            '#1 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            For Each driveOrder In driveOrders
              If driveOrder.ID = dr("DriveOrderID").ToString.ToInt32(-1) Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              Dim thisDriveOrder As New DriveOrder(CInt(dr("DriveOrderID")),
                                                   CType(CInt(dr("DriveOrderConfirmationStatus")), NSCore.General.Confirmation.ConfirmationState),
                                                   CInt(dr("DriveOrderDeviceID")),
                                                   CStr(dr("DriveOrderNumber")),
                                                   CDate(dr("DriveOrderStartDateTime")))
              ' Built through the constructor with CInt and CDate, which, unlike ToInt32 with a
              ' fallback, throw on NULL. This version keeps the device ID and does not read the
              ' vehicle columns.
              driveOrders.Add(thisDriveOrder)
            End If

            '#2 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            bNotFound = True
            For Each point In points
              If point.ID = dr("RoutePlanID").ToString.ToInt32(-1) Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              Dim thisRoutePoint As New RoutePoint(CInt(dr("RoutePlanDriveOrderID")),
                                                   CInt(dr("RoutePlanID")),
                                                   CDbl(dr("RoutePlanLatitude")),
                                                   CDbl(dr("RoutePlanLongitude")))
              ' Only the IDs and coordinates are taken here. Times, delay, polyline, distance and
              ' duration are not read. NULL coordinates are already 0 because of the ISNULL in the
              ' base query.
              points.Add(thisRoutePoint)
            End If

            '#3 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            bNotFound = True
            For Each target In targets
              If target.ID = dr("TargetID").ToString.ToInt32(-1) Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              Dim thisTarget As New RouteTarget(dr("TargetRoutePlanID").ToString.ToInt32(0),
                                                dr("TargetID").ToString.ToInt32(-1),
                                                dr("TargetConfirmed").ToString.ToInt32(0),
                                                If(IsDBNull(dr("TargetAllowed")), False, CBool(dr("TargetAllowed"))),
                                                CType(dr("TargetPointType").ToString.ToInt32(0), PlanPointType),
                                                CType(dr("TargetPartnerPriority").ToString.ToInt32(0), NSCore.Partners.Priorita),
                                                dr("TargetAddressName").ToString,
                                                dr("TargetAddressStreet").ToString,
                                                dr("TargetAddressCity").ToString,
                                                dr("TargetContactID").ToString.ToInt32(0),
                                                dr("TargetContactPhone").ToString,
                                                dr("TargetContactMobile").ToString)
              ' Targets use 0 rather than -1 as the fallback for their numeric fields, and a NULL
              ' TargetAllowed becomes False. Text fields are passed untrimmed.
              targets.Add(thisTarget)
            End If

            '#4 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            bNotFound = True
            For Each document In documents
              Dim docCode As Integer = dr("DocID").ToString.ToInt32(-1)
              Dim docGroupType As DocumentOfDelivery = CType(dr("DocItemDocGroupType").ToString.ToInt32(-1), DocumentOfDelivery)
              Dim docGroupNumber As String = dr("DocItemDocGroupNumber").ToString.Trim

              ' Documents match on group type and number without the Ordered exception used in
              ' GetDriveOrdersSeparatedStructure, so Ordered rows of one group merge into a single
              ' Document here. A DocID of -1 still counts as a match.
              If docCode = -1 Or
                 (docGroupType = document.DocumentOfDelivery And
                  docGroupNumber = document.DocNumber) Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              Dim thisDocument As New Document(dr("RoutePlanItemTargetID").ToString.ToInt32(-1),
                                               dr("RoutePlanItemID").ToString.ToInt32(-1),
                                               dr("DocID").ToString.ToInt32(-1),
                                               dr("DocItemVATDocID").ToString.ToInt32(-1),
                                               CType(dr("DocItemLogisticMovementType").ToString.ToInt32(-1), LogisticMovementType),
                                               dr("DocItemLogisticMovementTypeText").ToString.Trim,
                                               CType(dr("DocItemDocGroupType").ToString.ToInt32(-1), DocumentOfDelivery),
                                               dr("DocItemDocGroupTypeText").ToString.Trim,
                                               CType(dr("DocItemDocGroupPaymentID").ToString.ToInt32(-1), NSCore.Culture.PaymentMethods),
                                               dr("DocItemDocGroupPaymentText").ToString.Trim,
                                               dr("DocItemDocGroupNumber").ToString.Trim,
                                               dr("RoutePlanItemCost").ToString.ToDouble(-1),
                                               dr("DocItemDocCost").ToString.ToDouble(),
                                               dr("RoutePlanItemCurrencyID").ToString.ToInt32(-1),
                                               dr("RoutePlanItemCurrencyCode").ToString.Trim,
                                               dr("RoutePlanItemConfirmationID").ToString.ToInt32(-1),
                                               dr("RoutePlanItemConfirmationType").ToString.ToInt32(-1),
                                               dr("RoutePlanItemConfirmationStatus").ToString.ToInt32(-1),
                                               dr("RoutePlanItemConfirmationNote").ToString.Trim,
                                               If(IsDBNull(dr("RoutePlanItemConfirmationDate")), Nothing, CDate(dr("RoutePlanItemConfirmationDate"))),
                                               dr("RoutePlanItemConfirmationSolution").ToString.Trim,
                                               dr("DocNote").ToString.Trim)
              ' Carries both the item-link cost (RoutePlanItemCost, -1 fallback) and the header
              ' cost (DocItemDocCost), plus the translated texts for movement type, group type and
              ' payment method.
              documents.Add(thisDocument)
            End If

            '#5 ------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'Rozdělení dat Na jednotlivé řádky
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            bNotFound = True
            For Each documentItem In documentItems
              Dim docItemCode As Integer = dr("DocItemID").ToString.ToInt32(-1)

              ' Same item key as in GetDriveOrdersSeparatedStructure: DocItemID, with -1 treated
              ' as already present once the list holds an item.
              If docItemCode = -1 Or
                 documentItem.ID = docItemCode Then
                bNotFound = False
              End If
            Next

            'Pokud jsme to nenašli
            If bNotFound Then
              'Vyvtoření objektu
              If dr("DocItemConfirmationID").ToString.ToInt32(-1) = -1 Then
                ' An item without a confirmation gets Nothing as its last argument. The other
                ' branch builds the confirmation first and passes it in that position, with the
                ' remaining arguments the same.
                Dim thisDocumentItem As New DocumentItem(dr("DocItemDocID").ToString.ToInt32(-1),
                                                         dr("DocItemID").ToString.ToInt32(-1),
                                                         dr("DocItemVATDocID").ToString.ToInt32(-1),
                                                         dr("DocItemQuantity").ToString.ToInt32(-1),
                                                         dr("DocItemCode").ToString.Trim,
                                                         dr("DocItemBrandName").ToString.Trim,
                                                         dr("DocItemName").ToString.Trim,
                                                         CType(dr("DocItemDocGroupType").ToString.ToInt32(-1), DocumentOfDelivery),
                                                         dr("DocItemDocGroupNumber").ToString.Trim,
                                                         dr("DocItemCost").ToString.ToInt32(-1),
                                                         dr("DocItemMinimumOrderQty").ToString.ToInt32(-1),
                                                         Nothing)

                'Přidání položky do Listu
                documentItems.Add(thisDocumentItem)
              Else
                ' The solution text goes through CInt and the date through CDate, so both must
                ' hold convertible values whenever a confirmation ID is present.
                Dim thisConfirmation As New General.Confirmation.Confirmation(CType(dr("DocItemConfirmationType").ToString.ToInt32(-1), NSCore.General.Confirmation.ConfirmationType),
                                                                              CType(dr("DocItemConfirmationState").ToString.ToInt32(-1), NSCore.General.Confirmation.ConfirmationState),
                                                                              CDate(dr("DocItemConfirmationDate")),
                                                                              dr("DocItemConfirmationNote").ToString.Trim,
                                                                              CInt(dr("DocItemConfirmationSolution").ToString.Trim))
                Dim thisDocumentItemConfirmation As New DocumentItemConfirmation(dr("DocItemID").ToString.ToInt32(-1),
                                                                                 thisConfirmation,
                                                                                 dr("DocItemConfirmationQty").ToString.ToInt32(-1))

                Dim thisDocumentItem As New DocumentItem(dr("DocItemDocID").ToString.ToInt32(-1),
                                                         dr("DocItemID").ToString.ToInt32(-1),
                                                         dr("DocItemVATDocID").ToString.ToInt32(-1),
                                                         dr("DocItemQuantity").ToString.ToInt32(-1),
                                                         dr("DocItemCode").ToString.Trim,
                                                         dr("DocItemBrandName").ToString.Trim,
                                                         dr("DocItemName").ToString.Trim,
                                                         CType(dr("DocItemDocGroupType").ToString.ToInt32(-1), DocumentOfDelivery),
                                                         dr("DocItemDocGroupNumber").ToString.Trim,
                                                         dr("DocItemCost").ToString.ToInt32(-1),
                                                         dr("DocItemMinimumOrderQty").ToString.ToInt32(-1),
                                                         thisDocumentItemConfirmation)

                'Přidání položky do Listu
                documentItems.Add(thisDocumentItem)
              End If
            End If
          End While
        Else
          ' Returning from inside Using still disposes the command; result is still the empty list
          ' here.
          Return result
        End If

        'Naplní strukturu rozdělenými daty
        For Each document In documents
          ' Items attach to documents by group type and group number, the same key used to
          ' de-duplicate documents above, so each item lands in the Document created for its
          ' group.
          Dim docItems As List(Of DocumentItem) = documentItems.Where(Function(x) x.GroupType = document.DocumentOfDelivery And
                                                                                x.GroupNumber = document.DocNumber).ToList
          document.Items.AddRange(docItems)
        Next

        'Naplní strukturu rozdělenými daty
        For Each target In targets
          ' Documents attach to the target recorded on the row that created them, through
          ' RouteTargetID.
          Dim trgDocuments As List(Of Document) = documents.Where(Function(x) x.RouteTargetID = target.ID).ToList
          target.Documents.AddRange(trgDocuments)
        Next

        'Naplní strukturu rozdělenými daty
        For Each point In points
          ' Targets attach to points through RoutePointID, which was taken from TargetRoutePlanID.
          Dim pointTargets As List(Of RouteTarget) = targets.Where(Function(x) x.RoutePointID = point.ID).ToList
          point.RouteTargets.AddRange(pointTargets)
        Next

        'Naplní strukturu rozdělenými daty
        For Each driveOrder In driveOrders
          ' Points attach to drive orders through DriveOrderID. A point whose drive order was not
          ' read stays out of the result.
          Dim tour As List(Of RoutePoint) = points.Where(Function(x) x.DriveOrderID = driveOrder.ID).ToList
          driveOrder.RoutePoints.AddRange(tour)
        Next

        'Vratí povolný jízdní příkaz
        result = driveOrders

      End Using

    Catch ex As Exception
      ' Failures are logged, and result keeps its empty initial list because it is assigned only
      ' after nesting finishes.
      Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try

    Return result

  End Function

  ''' <summary>
  ''' Získání Query pro extendovaný datový list
  ''' </summary>
  ''' <param name="InformationLevel">Úroveň informací dat</param>
  ''' <param name="deviceIDs">Filtr zařízení</param>
  ''' <param name="driveOrderIDs"></param>
  ''' <param name="routePointIDs">Filtr bodů na trase</param>
  ''' <param name="routeTargetIDs">Filtr zacílení bodu</param>
  ''' <returns></returns>
  Public Function GetQuery(ByVal InformationLevel As InformationLevel, ByVal deviceIDs As List(Of Integer), ByVal driveOrderIDs As List(Of Integer), ByVal routePointIDs As List(Of Integer), ByVal routeTargetIDs As List(Of Integer)) As SQLQuery
    ' Builds and returns the query without running it. Where the level uses @StartDT and @EndDT,
    ' they remain as text for the caller to bind or replace.
    BuildQuery(InformationLevel, deviceIDs, driveOrderIDs, routePointIDs, routeTargetIDs)
    Return Query
  End Function

  ''' <summary>
  ''' Získání Query pro extendovaný datový list
  ''' </summary>
  ''' <param name="InformationLevel">Úroveň informací dat</param>
  ''' <param name="deviceIDs">Filtr zařízení</param>
  ''' <param name="driveOrderIDs">Filtr jízdních příkazů</param>
  ''' <param name="routePointIDs"></param>
  ''' <param name="routeTargetIDs"></param>
  ''' <param name="dateStart">Rozsah od kdy</param>
  ''' <param name="dateEnd">Rozsah do kdy</param>
  ''' <returns></returns>
  Public Function GetQuery(ByVal InformationLevel As InformationLevel, ByVal deviceIDs As List(Of Integer), ByVal driveOrderIDs As List(Of Integer), ByVal routePointIDs As List(Of Integer), ByVal routeTargetIDs As List(Of Integer), ByVal dateStart As Date, ByVal dateEnd As Date) As SQLQuery
    ' Builds as above, then writes the dates into the text. Replace returns a new string, so the
    ' result is assigned back to SelectionPart. Of the three levels, only DriveOrders contains
    ' these names, so the others pass through unchanged.
    BuildQuery(InformationLevel, deviceIDs, driveOrderIDs, routePointIDs, routeTargetIDs)
    _query.SelectionPart = Query.SelectionPart.Replace("@StartDT", NSCore.SQLClient.Utils.DateTime.ToSQLDate(dateStart, True))
    _query.SelectionPart = Query.SelectionPart.Replace("@EndDT", NSCore.SQLClient.Utils.DateTime.ToSQLDate(dateEnd, False))
    Return Query
  End Function

  ''' <summary>
  ''' Získání přepravních zařízení, na kterých jsou jízdní příkazy v rozsahu
  ''' </summary>
  ''' <param name="startDateTime">Rozsah od kdy</param>
  ''' <param name="endDateTime">Rozsah do kdy</param>
  ''' <returns>Odpověď metody</returns>
  Public Function GetLogisticDevices(ByVal startDateTime As Date, ByVal endDateTime As Date) As MethodResponse(Of List(Of LogisticDevice))
    ' Lists devices that have drive orders starting in the range with confirmation status 0. Each
    ' device carries those orders, without route points.
    Dim mr As New MethodResponse(Of List(Of LogisticDevice))
    Try
      Using cmd As New SQLCommand
        Dim dr As SqlDataReader = Nothing

        ' The WHERE tests drive-order and confirmation columns, so devices with no matching order
        ' drop out even though the joins are LEFT JOINs. The start bound is inclusive and the end
        ' bound exclusive, whereas the range written by BuildQuery is inclusive at both ends.
        cmd.CommandText = _
          " SELECT [Device].[ID]     DeviceID, " & vbNewLine & _
          "        [Device].[Nazev]          DeviceName, " & vbNewLine & _
          "		  [DriveOrder].[ID]		    DriveOrderID, " & vbNewLine & _
          "        [DriveOrder].[Cislo]	    Number, " & vbNewLine & _
          "        [Confirmation].[Status]	DriveOrderConfirmationState, " & vbNewLine & _
          "        [DriveOrder].[StartDT]	StartDateTime " & vbNewLine & _
          " FROM   [DOPRAVA_Zarizeni] Device WITH (NOLOCK) " & vbNewLine & _
          " LEFT JOIN [DOPRAVA_RoutePlan_DriveOrder] DriveOrder WITH (nolock) " & vbNewLine & _
          "		ON DriveOrder.[IDZarizeni] = Device.[ID] " & vbNewLine & _
          " LEFT JOIN GLOBAL_Confirmation Confirmation WITH (nolock) " & vbNewLine & _
          "		ON Confirmation.[ID] = DriveOrder.[DriveOrderStatus] " & vbNewLine & _
          " WHERE  DriveOrder.[StartDT] >= @StartDT " & vbNewLine & _
          "        AND DriveOrder.[StartDT] < @EndDT " & vbNewLine & _
          "		AND [Confirmation].[Status] = 0 " & vbNewLine & _
          " ORDER BY [DriveOrder].[Cislo] ASC "

        ' Here the range is bound as DateTime parameters rather than replaced into the text.
        cmd.AddParameter("@StartDT", SqlDbType.DateTime, startDateTime)
        cmd.AddParameter("@EndDT", SqlDbType.DateTime, endDateTime)

        Dim devices As New List(Of LogisticDevice)
        Dim allDevices As New List(Of LogisticDevice)
        Dim driveOrders As New List(Of DriveOrder)

        dr = cmd.ExecuteReader()

        If dr.HasRows Then
          While dr.Read()
            ' Devices and drive orders are de-duplicated separately by scanning, so a device
            ' appears once however many of its orders are returned.
            Dim bNotFound As Boolean = True
            For Each item In allDevices
              If item.ID = dr("DeviceID").ToString.ToInt32(-1) Then
                bNotFound = False
              End If
            Next

            'Pokud příslušný Ví příkaz nebyl nalezen
            If bNotFound Then
              'Vytvoří se objekt a přidá se do stromu
              Dim thisDevice As New LogisticDevice
              thisDevice.ID = dr("DeviceID").ToString.ToInt32(-1)
              thisDevice.Name = dr("DeviceName").ToString.Trim
              thisDevice.DriveOrders = New List(Of DriveOrder)
              allDevices.Add(thisDevice)
            End If

            'Pokud nebyl zařízení nalezeno
            bNotFound = True
            ' Drive orders carry DeviceID so they can be assigned to devices after the loop.
            ' RoutePoints starts empty because this query reads no points.
            For Each item In driveOrders
              If item.ID = dr("DriveOrderID").ToString.ToInt32(-1) Then
                bNotFound = False
              End If
            Next

            'Pokud příslušný Ví příkaz nebyl nalezen
            If bNotFound Then
              'Vytvoří se objekt a přidá se do stromu
              Dim thisDriveOrder As New DriveOrder()
              thisDriveOrder.ID = dr("DriveOrderID").ToString.ToInt32(-1)
              thisDriveOrder.DeviceID = dr("DeviceID").ToString.ToInt32(-1)
              thisDriveOrder.Number = dr("Number").ToString.Trim
              thisDriveOrder.StartDateTime = CDate(dr("StartDateTime"))
              thisDriveOrder.Status = CType(dr("DriveOrderConfirmationState").ToString.ToInt32(-1), NSCore.General.Confirmation.ConfirmationState)
              thisDriveOrder.RoutePoints = New List(Of RoutePoint)
              driveOrders.Add(thisDriveOrder)
            End If
          End While

          ' Each device gets the drive orders whose DeviceID equals its ID, in the order the rows
          ' were read, which is by order number.
          For Each device In allDevices
            device.DriveOrders = (From item In driveOrders Where item.DeviceID = device.ID Select item).ToList
          Next

          devices = allDevices
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
          mr.ResponseValue = devices
        Else
          ' No rows gives ObjectNotFound with no value, rather than OK with an empty list.
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.ObjectNotFound)
        End If
      End Using
    Catch ex As Exception
      mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
    End Try
    Return mr
  End Function

#End Region

#Region "Insert Update Methods"

  ''' <summary>
  ''' Potvrzení jízdního příkazu a konverze na celý doklad / atp.
  ''' </summary>
  ''' <param name="DriveOrderID">ID jízdního příkazu</param>
  ''' <param name="Status">Status potvrzení</param>
  ''' <param name="UserID">ID uživatele</param>
  ''' <returns>Odpověd metody</returns>
  Public Function SetDriveOrderStatus(ByVal DriveOrderID As Integer, ByVal Status As NSCore.General.Confirmation.ConfirmationState, ByVal UserID As Integer, ByVal [DateTime] As Date) As MethodResponse(Of Integer)
    ' Adds a new drive-order confirmation only when it moves the current state along an allowed
    ' step. An order with no confirmation yet, or whose confirmation cannot be loaded, gives
    ' OperationFailed. A step that is not allowed gives DocumentIsNotFree.
    Dim mr As New MethodResponse(Of Integer)
    Try
      'První zjistí, zda existuje již jiné potvrzení než NO CONFIRMATION
      Dim result As Boolean = False
      Dim executed As Boolean = False

      ' The existing confirmation is found by mapping the drive-order ID to a confirmation ID and
      ' then loading that ID.
      If General.Confirmation.Confirmation.ExistsConfirmation(DriveOrderID, NSCore.General.Confirmation.ConfirmationType.DriveOrder) Then

        'Načtení potvrzení dodacího listu
        Dim methodResp As MethodResponse(Of General.Confirmation.Confirmation) =
          General.Confirmation.Confirmation.GetConfirmationByID(General.Confirmation.Confirmation.GetConfirmationIDByConnectedID(DriveOrderID, NSCore.General.Confirmation.ConfirmationType.DriveOrder))

        'Pokud byl dodací list nalezen
        If methodResp.ResponseStatus.ResponseStatusType = NSCore.General.Confirmation.MethodResponseStatus.OK Then
          ' Allowed steps are Ordered back to NoConfirmation, NoConfirmation to Ordered, and
          ' Ordered to Confirmed. For example, a current Ordered with Confirmed requested
          ' proceeds, while a current Confirmed refuses every requested status.
          If (Status = NSCore.General.Confirmation.ConfirmationState.NoConfirmation AndAlso methodResp.ResponseValue.State = NSCore.General.Confirmation.ConfirmationState.Ordered) _
            Or (Status = NSCore.General.Confirmation.ConfirmationState.Ordered AndAlso methodResp.ResponseValue.State = NSCore.General.Confirmation.ConfirmationState.NoConfirmation) _
            Or (Status = NSCore.General.Confirmation.ConfirmationState.Confirmed AndAlso methodResp.ResponseValue.State = NSCore.General.Confirmation.ConfirmationState.Ordered) Then
            result = True
            executed = True
          Else
            ' The confirmation loaded but the step is not allowed: result is set without executed,
            ' which leads to DocumentIsNotFree below.
            result = True
          End If
        End If
      End If

      ' Pokud již neexistuje potvrzení, tak se provede vložení nového potvrzení, které je vedeno asociací na jízdní příkaz
      If result Then

        If executed Then
          ' A new confirmation row is added rather than the old one edited, and the value
          ' AddConfirmation returns becomes the response value.
          Dim mResp As MethodResponse(Of Integer) = General.Confirmation.Confirmation.AddConfirmation(New General.Confirmation.Confirmation(NSCore.General.Confirmation.ConfirmationType.DriveOrder, Status, [DateTime], UserID), DriveOrderID)

          If mResp.ResponseStatus.ResponseStatusType = NSCore.General.Confirmation.MethodResponseStatus.OK Then
            'Přidání a čtení
            mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)

            mr.ResponseValue = mResp.ResponseValue

          Else
            mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OperationFailed)
          End If
        Else
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.DocumentIsNotFree)
        End If
      Else
        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OperationFailed)
      End If
    Catch ex As Exception
      mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
    End Try
    Return mr
  End Function

  ''' <summary>
  ''' Potvrzení návazmosti / Aktualizace zacílení
  ''' </summary>
  ''' <param name="TargetID">ID Cíle</param>
  ''' <param name="Status">Konfirmovací Status</param>
  ''' <returns>Odpověď metody</returns>
  Public Function SetTargetStatus(ByVal TargetID As Integer, ByVal Status As Integer) As MethodResponse(Of Integer)
    ' Writes the given status into the target's Confirmed column. An update that touches no row,
    ' as with an unknown ID, gives CommandFailed.
    Dim mr As New MethodResponse(Of Integer)

    'Získání informace, zda je již potvrzeno
    Dim resp As New MethodResponse(Of Boolean)(New ResponseStatus(MethodResponseStatus.OK), False)

    If resp.ResponseStatus.ResponseStatusType = MethodResponseStatus.OK Then

      'Pokud není potvrzeno
      If resp.ResponseValue = False Then
        Using cmd As New SQLCommand
          Try

            cmd.CommandText = _
              " UPDATE [DOPRAVA_RoutePlan_Target] " & vbNewLine & _
              " SET [Confirmed] = @STATUS " & vbNewLine & _
              " WHERE [ID] = @ID "

            cmd.AddParameter("@STATUS", SqlDbType.Int, Status)
            cmd.AddParameter("@ID", SqlDbType.Int, TargetID)

            If cmd.ExecuteNonQuery > 0 Then
              mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
              mr.ResponseValue = Status
            Else
              mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.CommandFailed)
            End If
          Catch ex As Exception
            mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
          End Try
        End Using
      Else
        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.DocumentIsNotFree)
      End If
    Else
      mr.ResponseStatus = resp.ResponseStatus
    End If
    Return mr
  End Function

  ''' <summary>
  ''' Získání stavu vyvěření zacílení
  ''' </summary>
  ''' <param name="TargetID">ID zacílení</param>
  ''' <returns>Odpověd metody</returns>
  Private Function GetTargetStatusExists(ByVal TargetID As Integer) As MethodResponse(Of Boolean)
    ' Reads Confirmed for one target and reports True when it differs from
    ' CustomerConfirmationStates.Unconfirmed. With several rows the last one read wins. With none,
    ' targetStatus stays -1 and is compared like any other value.
    Dim mr As New MethodResponse(Of Boolean)
    Try
      Using cmd As New SQLCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = _
          " SELECT  " & vbNewLine & _
          " [Confirmed] " & vbNewLine & _
          " FROM [DOPRAVA_RoutePlan_Target] " & vbNewLine & _
          " WHERE [ID] = @ID "

        cmd.AddParameter("@ID", SqlDbType.Int, TargetID)

        Dim targetStatus As Integer = -1

        dr = cmd.ExecuteReader

        If dr.HasRows Then
          While dr.Read()
            targetStatus = dr("Confirmed").ToString.ToInt32(-1)
          End While
        End If

        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)

        If targetStatus = NSCore.Logistics.CustomerConfirmationStates.Unconfirmed Then
          mr.ResponseValue = False
        Else
          mr.ResponseValue = True
        End If

      End Using
    Catch ex As Exception
      mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
    End Try
    Return mr
  End Function

  ''' <summary>
  ''' Přidá potvrzení dokladu
  ''' </summary>
  ''' <param name="DocumentID">ID dokladu</param>
  ''' <param name="Status">Status potvrzení</param>
  ''' <param name="UserID">ID uživatele</param>
  ''' <returns>Odpověď metody</returns>
  Public Function SetDocumentStatus(ByVal DocumentID As Integer, ByVal Status As NSCore.General.Confirmation.ConfirmationState, ByVal Note As String, ByVal [DateTime] As Date, ByVal UserID As Integer, ByVal DocumentItemConfirmations As List(Of DocumentItemConfirmation)) As MethodResponse(Of Integer)
    ' Adds a delivery-note confirmation for the document, then one confirmation per item together
    ' with its confirmed quantity. A document that already has such a confirmation is refused with
    ' DocumentIsNotFree before anything is written.
    Dim mr As New MethodResponse(Of Integer)
    Try
      If General.Confirmation.Confirmation.ExistsConfirmation(DocumentID, NSCore.General.Confirmation.ConfirmationType.DeliveryNote) Then
        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.DocumentIsNotFree)
      Else

        Dim methodResp As MethodResponse(Of Integer) = General.Confirmation.Confirmation.AddConfirmation(New General.Confirmation.Confirmation(NSCore.General.Confirmation.ConfirmationType.DeliveryNote,
                                                                                                                                                   Status,
                                                                                                                                                   [DateTime],
                                                                                                                                                   Note,
                                                                                                                                                   UserID),
                                                                                                                       DocumentID)

        ' When the header confirmation cannot be added, the method returns before touching any
        ' item.
        If methodResp.ResponseStatus.ResponseStatusType <> NSCore.General.Confirmation.MethodResponseStatus.OK Then
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OperationFailed)
          Return mr
        End If

        Using cmd As New SQLCommand
          Dim dr As SqlDataReader = Nothing

          Dim successful As Boolean = True

          ' A Nothing list throws here and ends as UnknownError after the header confirmation has
          ' been written. A failure on one item marks the result unsuccessful, but the loop goes
          ' on with the remaining items.
          For Each item In DocumentItemConfirmations
            ' Changes the caller's objects: each confirmation's UserID is overwritten with the
            ' UserID argument.
            item.Confirmation.UserID = UserID

            cmd.CommandText = _
            " SELECT [ID] FROM [DOKLADY_Polozky_CustomInfo] with(nolock) where [ID_Polozka] = @ITEMID "

            cmd.AddParameter("@ITEMID", SqlDbType.Int, item.DocItemID)

            Dim existsCustomInfo As Integer = -1

            ' Looks up the item's custom-info row; with several rows, the last ID read is kept.
            dr = cmd.ExecuteReader()

            If dr.HasRows Then
              While dr.Read()
                existsCustomInfo = dr("ID").ToString().ToInt32(-1)
              End While
            Else
              ' Closed before the next statement runs on the same command, because ADO.NET does
              ' not let a connection run another command while a reader is open unless multiple
              ' active result sets are enabled.
              dr.Close()

              'Do customINfo vloží záznam
              existsCustomInfo = CInt(Table.AddRow("DOKLADY_Polozky_CustomInfo"))

              'Nastaví na správnou poézici col
              cmd.CommandText = _
                " UPDATE [DOKLADY_Polozky_CustomInfo] SET [ID_Polozka] = @ITEMID2 WHERE [ID] = @CID "

              ' The value returned by Table.AddRow is used as the new row's ID, and the row is
              ' then pointed at the item through ID_Polozka.
              cmd.AddParameter("@ITEMID2", SqlDbType.Int, item.DocItemID)
              cmd.AddParameter("@CID", SqlDbType.Int, existsCustomInfo)

              ' When no row is updated, existsCustomInfo goes back to -1, and the check below
              ' treats that as a failure for this item.
              If cmd.ExecuteNonQuery <= 0 Then
                existsCustomInfo = -1
              End If

            End If

            dr.Close()

            If existsCustomInfo > -1 Then
              ' The item confirmation is attached to the custom-info row ID, not the item ID. The
              ' confirmed quantity is written only after that attachment succeeds.
              If General.Confirmation.Confirmation.AddConfirmation(item.Confirmation, existsCustomInfo).ResponseStatus.ResponseStatusType = NSCore.General.Confirmation.MethodResponseStatus.OK Then

                cmd.CommandText =
                   " UPDATE [DOKLADY_Polozky_CustomInfo] SET [QtyConfirmed] = @QTY WHERE [ID] = @CID2 "

                cmd.AddParameter("@QTY", SqlDbType.Int, item.Quantity)
                cmd.AddParameter("@CID2", SqlDbType.Int, existsCustomInfo)

                If cmd.ExecuteNonQuery <= 0 Then
                  successful = False
                End If

              Else

                successful = False
              End If
            Else
              successful = False
            End If
          Next

          ' Success returns the header confirmation's value from AddConfirmation. A failed item
          ' gives OperationFailed and leaves what was already written in place.
          If successful Then
            'Přidání a čtení
            mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
            mr.ResponseValue = methodResp.ResponseValue
          Else
            mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OperationFailed)
          End If
        End Using
      End If
    Catch ex As Exception
      mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
    End Try
    Return mr
  End Function

  ''' <summary>
  ''' Nastavení času příjezdu na bod
  ''' </summary>
  ''' <param name="PointID">ID bodu</param>
  ''' <param name="ArrivalDateTime">Čas příjezdu</param>
  ''' <returns>Odpověď metody</returns>
  Public Function SetPointArrival(ByVal PointID As Integer, ByVal ArrivalDateTime As Date, ByVal checkArrivalExists As Boolean) As MethodResponse(Of Date)
    ' Records arrival at a route point once: when an arrival is already stored, the stored time is
    ' returned and the argument is ignored. With checkArrivalExists False the existence check is
    ' skipped and the given time is always written.
    Dim mr As New MethodResponse(Of Date)

    'Zjištování, zda nejsou body navázány
    Dim targetCount As MethodResponse(Of Integer) = GetTargetCountOfPoint(PointID)
    ' bound is True when more than one target shares the point, e.g. 3 targets gives True and 1
    ' gives False. A failed or zero count leaves it False without stopping the method.
    Dim bound As Boolean = False

    'Pokud byl bod načten
    If targetCount.ResponseStatus.ResponseStatusType = MethodResponseStatus.OK Then
      'Pokud je počet bodů větší než 1
      bound = targetCount.ResponseValue > 1
    End If

    Dim existsArrival As MethodResponse(Of Boolean)

    If checkArrivalExists Then
      existsArrival = GetPointArrivalExists(PointID)
    Else
      ' Treats the arrival as absent, which sends control to the write branch.
      existsArrival = New MethodResponse(Of Boolean)(New ResponseStatus(MethodResponseStatus.OK), False)
    End If


    'Pokud je vše v pořádku
    If existsArrival.ResponseStatus.ResponseStatusType = MethodResponseStatus.OK Then
      'Pokud se vícenásobně váže na stejný bod
      If bound AndAlso existsArrival.ResponseValue Then
        ' Shared point with an arrival already set: the stored time is read back and returned
        ' unchanged.
        Try
          Using cmd As New SQLCommand
            Dim dr As SqlDataReader = Nothing

            cmd.CommandText = _
              " Select [ArrivalDT] " & vbNewLine & _
              " FROM [DOPRAVA_RoutePlan] with (nolock) " & vbNewLine & _
              " WHERE [ID] = @ID "

            cmd.AddParameter("@ID", SqlDbType.Int, PointID)

            dr = cmd.ExecuteReader()

            If dr.HasRows Then
              While dr.Read
                ArrivalDateTime = CDate(dr("ArrivalDT"))
              End While
              mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
              mr.ResponseValue = ArrivalDateTime
            Else
              mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.ObjectNotFound)
            End If
          End Using
        Catch ex As Exception
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
        End Try
        'Pokud není nastaven čas příjezdu příjezdu
      ElseIf Not existsArrival.ResponseValue Then
        ' No arrival yet: the given time is written and echoed back. Zero rows updated means the
        ' point ID matched nothing.
        Try
          Using cmd As New SQLCommand
            cmd.CommandText = _
              " UPDATE [DOPRAVA_RoutePlan] " & vbNewLine & _
              " SET [ArrivalDT] = @ArrDT " & vbNewLine & _
              " WHERE [ID] = @ID "

            cmd.AddParameter("@ArrDT", SqlDbType.DateTime, ArrivalDateTime)
            cmd.AddParameter("@ID", SqlDbType.Int, PointID)

            If cmd.ExecuteNonQuery > 0 Then
              mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
              mr.ResponseValue = ArrivalDateTime
            Else
              mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.CommandFailed)
            End If
          End Using
        Catch ex As Exception
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
        End Try
      Else
        ' An arrival exists and the point is not shared: the stored time is read back and
        ' returned, as in the shared case.
        Try
          Using cmd As New SQLCommand
            Dim dr As SqlDataReader = Nothing

            cmd.CommandText = _
              " Select [ArrivalDT] " & vbNewLine & _
              " FROM [DOPRAVA_RoutePlan] with (nolock) " & vbNewLine & _
              " WHERE [ID] = @ID "

            cmd.AddParameter("@ID", SqlDbType.Int, PointID)

            dr = cmd.ExecuteReader()

            If dr.HasRows Then
              While dr.Read
                ArrivalDateTime = CDate(dr("ArrivalDT"))
              End While
              mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
              mr.ResponseValue = ArrivalDateTime
            Else
              mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.ObjectNotFound)
            End If
          End Using
        Catch ex As Exception
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
        End Try
      End If
    Else
      ' A failed existence check is passed through, so a missing point returns ObjectNotFound
      ' before any write.
      mr.ResponseStatus = existsArrival.ResponseStatus
    End If
    Return mr
  End Function

  ''' <summary>
  ''' Získávání počtu navázání na zadaný bod
  ''' </summary>
  ''' <param name="PointID">ID bodu</param>
  ''' <returns>Odpověď metody</returns>
  Private Function GetTargetCountOfPoint(ByVal PointID As Integer) As MethodResponse(Of Integer)
    ' Counts the targets on a point; a count of zero is reported as ObjectNotFound rather than OK
    ' with 0.
    Dim mr As New MethodResponse(Of Integer)
    Using cmd As New SQLCommand
      Try
        cmd.CommandText =
          " SELECT COUNT([ID]) " & vbNewLine &
          " FROM [DOPRAVA_RoutePlan_Target] with (nolock) " & vbNewLine &
          " WHERE [RoutePlanID] = @ID "

        cmd.AddParameter("@ID", SqlDbType.Int, PointID)

        Dim targetCount As Integer = cmd.ScalarInt32()

        If targetCount > 0 Then
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
          mr.ResponseValue = targetCount
        Else
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.ObjectNotFound)
        End If
      Catch ex As Exception
        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
      End Try
    End Using
    Return mr
  End Function

  ''' <summary>
  ''' Získávání statusu navázaných bodů na zadaný bod
  ''' </summary>
  ''' <param name="PointID">ID bodu</param>
  ''' <returns>Odpověď metody</returns>
  Private Function GetPointArrivalExists(ByVal PointID As Integer) As MethodResponse(Of Boolean)
    ' Reports whether the point has an arrival time: ObjectNotFound when the point row is missing,
    ' otherwise OK with True or False.
    Dim mr As New MethodResponse(Of Boolean)
    Try
      Using cmd As New SQLCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = _
          " SELECT  " & vbNewLine & _
          " [ArrivalDT] " & vbNewLine & _
          " FROM [DOPRAVA_RoutePlan] with (nolock) " & vbNewLine & _
          " WHERE [ID] = @ID "

        cmd.AddParameter("@ID", SqlDbType.Int, PointID)

        Dim arrivalDate As Date = Nothing

        dr = cmd.ExecuteReader()

        If dr.HasRows Then
          While dr.Read()
            arrivalDate = If(IsDBNull(dr("ArrivalDT")), Nothing, CDate(dr("ArrivalDT")))
          End While

          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)

          ' NULL was stored as Nothing, which for Date is the default value, so comparing with
          ' Nothing separates set from unset. A stored date equal to that default would also read
          ' as unset.
          If arrivalDate <> Nothing Then
            mr.ResponseValue = True
          Else
            mr.ResponseValue = False
          End If
        Else
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.ObjectNotFound)
        End If
      End Using
    Catch ex As Exception
      mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
    End Try
    Return mr
  End Function

  ''' <summary>
  ''' Nastavení času odjezdu z bodu
  ''' </summary>
  ''' <param name="PointID">ID bodu</param>
  ''' <param name="DepartureDateTime">Čas odjezdu bodu</param>
  ''' <returns>Odpověď metody</returns>
  Public Function SetPointDeparture(ByVal PointID As Integer, ByVal DepartureDateTime As Date) As MethodResponse(Of Date)
    ' Overwrites the departure time without checking for an earlier one, unlike SetPointArrival.
    ' Zero rows updated gives CommandFailed.
    Dim mr As New MethodResponse(Of Date)
    Using cmd As New SQLCommand
      Try
        cmd.CommandText = _
          " UPDATE [DOPRAVA_RoutePlan] " & vbNewLine & _
          " SET [DepartureDT] = @DepDT " & vbNewLine & _
          " WHERE [ID] = @ID "

        cmd.AddParameter("@DepDT", SqlDbType.DateTime, DepartureDateTime)
        cmd.AddParameter("@ID", SqlDbType.Int, PointID)

        If cmd.ExecuteNonQuery > 0 Then
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
          mr.ResponseValue = DepartureDateTime
        Else
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.CommandFailed)
        End If
      Catch ex As Exception
        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
      End Try
    End Using
    Return mr
  End Function

  ''' <summary>
  ''' Načtení listu Polylines
  ''' </summary>
  ''' <param name="DriveOrderID">ID jízdního příkazu</param>
  ''' <returns>Seznam Polylines na celém jízdním příkazu</returns>
  Public Function GetPolylines(ByVal DriveOrderID As Integer) _
  As MethodResponse(Of Dictionary(Of Integer, String))

    ' Maps each route-point ID of the drive order to its trimmed PolylineFromPrevious text; a
    ' drive order with no points gives ObjectNotFound.
    Dim msg As New MethodResponse(Of Dictionary(Of Integer, String))

    Try
      Using cmd As New SQLCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = _
          " SELECT [ID], [PolylineFromPrevious] " & Environment.NewLine & _
          " FROM [DOPRAVA_RoutePlan] " & Environment.NewLine & _
          " WHERE [IDDriveOrder] = @ID "

        cmd.AddParameter("@ID", SqlDbType.Int, DriveOrderID)

        dr = cmd.ExecuteReader()

        If dr.HasRows Then
          msg.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)

          msg.ResponseValue = New Dictionary(Of Integer, String)
          While dr.Read()
            ' Dictionary.Add throws on a repeated key, and the catch turns that into UnknownError.
            msg.ResponseValue.Add(dr("ID").ToString.ToInt32(-1), dr("PolylineFromPrevious").ToString.Trim())
          End While
        Else
          msg.ResponseStatus = New ResponseStatus(MethodResponseStatus.ObjectNotFound)
        End If
      End Using
    Catch ex As Exception
      msg.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
    End Try

    Return msg
  End Function

  ''' <summary>
  ''' Zjištění indexu posledního tracku
  ''' </summary>
  ''' <param name="DriveOrderID">ID průjezdu</param>
  ''' <returns>Index posledního tracku (začíná na 0)</returns>
  Private Function GetLastIndexOfTrack(ByVal DriveOrderID As Integer) As Integer
    ' Returns the highest stored DriveOrderIndex for the drive order, taken from the first row of
    ' a descending sort. On error it returns -1 after logging, and -1 is also the fallback passed
    ' to ScalarInt32.
    Dim result As Integer = -1

    Try
      Using cmd As New SQLCommand
        cmd.CommandText = _
          " SELECT [DriveOrderIndex] " & _
          " FROM [DOPRAVA_RoutePlan_Monitoring_LocationSet] with (nolock) " & _
          " WHERE [DriveOrderID] = @DID " & _
          " ORDER BY [DriveOrderIndex] DESC"

        cmd.AddParameter("@DID", SqlDbType.Int, DriveOrderID)

        result = cmd.ScalarInt32(-1)
      End Using
    Catch ex As Exception
      Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
    End Try

    Return result
  End Function

  ''' <summary>
  ''' Přidání polybodů a distancí byť na odlišné jízdní příkazy
  ''' </summary>
  ''' <param name="LocationSet">Sada lokací</param>
  ''' <returns>Index uložené sady lokací</returns>
  Public Function AddMonitoringLocationSet(ByVal LocationSet As LogisticLocationSet) As MethodResponse(Of Integer)
    ' Stores one location set under the next index of its drive order, with the location list
    ' serialised as JSON text. Indexes start at 0, and a set that would get an index above 100 is
    ' refused with LocationSetLong, so stored indexes run from 0 to 100.
    Dim mr As New MethodResponse(Of Integer)

    'Zjištění VehiclePassageIndex
    Dim lastIndex As Integer = Me.GetLastIndexOfTrack(LocationSet.DriveOrderID)
    ' Updates the caller's object before the limit check, so it carries the new index even when
    ' the set is refused. E.g. a last index of 4 gives 5, and no earlier set gives -1 + 1 = 0.
    LocationSet.DriveOrderIndex = lastIndex + 1

    If LocationSet.DriveOrderIndex > 100 Then
      mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.LocationSetLong)
      Return mr
    End If

    Using cmd As New SQLCommand
      Try
        ' Serialised with default System.Text.Json options, the same defaults
        ' GetDriveOrderLocationSet deserialises with.
        Dim locationItems As String = System.Text.Json.JsonSerializer.Serialize(LocationSet.LocationList)

        ' The row is created first and then filled by the UPDATE below, using the ID returned by
        ' Table.AddRow.
        Dim newCustomInfo As Integer = CInt(Table.AddRow("DOPRAVA_RoutePlan_Monitoring_LocationSet"))

        cmd.CommandText =
          " UPDATE [DOPRAVA_RoutePlan_Monitoring_LocationSet] " & _
          " SET [DriveOrderID] = @DRIVEORDERID," & _
          " [DriveOrderIndex] = @DRIVEORDERINDEX," & _
          " [UserID] = @UID," & _
          " [VehicleID] = @VID," & _
          " [DateCreated] = @DATEC," & _
          " [DistanceLength] = @DISTLEN," & _
          " [DistanceTime] = @DISTTIME," & _
          " [LocationList] = @LOCLIST" & _
          " WHERE [ID] = @NEWID "

        cmd.AddParameter("@DRIVEORDERID", SqlDbType.Int, LocationSet.DriveOrderID)
        cmd.AddParameter("@DRIVEORDERINDEX", SqlDbType.Int, LocationSet.DriveOrderIndex)
        cmd.AddParameter("@UID", SqlDbType.Int, LocationSet.UserID)
        cmd.AddParameter("@VID", SqlDbType.Int, LocationSet.VehicleID)
        cmd.AddParameter("@DATEC", SqlDbType.DateTime, LocationSet.DateCreated)
        cmd.AddParameter("@DISTLEN", SqlDbType.Float, LocationSet.DistanceLength)
        cmd.AddParameter("@DISTTIME", SqlDbType.Int, LocationSet.DistanceTime)
        cmd.AddParameter("@LOCLIST", SqlDbType.NText, locationItems)
        cmd.AddParameter("@NEWID", SqlDbType.Int, newCustomInfo)

        ' Returns the index assigned to the set, not the new row's ID.
        If cmd.ExecuteNonQuery > 0 Then
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
          mr.ResponseValue = LocationSet.DriveOrderIndex
        Else
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.CommandFailed)
        End If
      Catch ex As Exception
        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
      End Try
    End Using

    Return mr
  End Function

  ''' <summary>
  ''' Získání polybodů a distancí daného jízdního příkazu
  ''' </summary>
  ''' <param name="DriveOrderID">ID jízdního příkazu</param>
  ''' <returns>Množina polybodů a vzdálenosti daného Pojíždění</returns>
  Public Function GetDriveOrderLocationSet(ByVal DriveOrderID As Integer) As MethodResponse(Of LogisticLocationSet)
    ' Merges the drive order's sets, in index order, into one: distances and times are summed and
    ' the location lists concatenated. With no stored sets the result is still OK, with zero
    ' totals and an empty list.
    Dim mr As New MethodResponse(Of LogisticLocationSet)
    Dim linearLocationSet As New LogisticLocationSet() With {
      .DriveOrderID = DriveOrderID,
      .DistanceLength = 0,
      .DistanceTime = 0,
      .LocationList = New List(Of LogisticLocation)
    }

    Try
      Using cmd As New SQLCommand
        cmd.CommandText = _
          " SELECT [DriveOrderIndex], " & Environment.NewLine & _
          "        [UserID], " & Environment.NewLine & _
          "        [VehicleID], " & Environment.NewLine & _
          "        [DateCreated], " & Environment.NewLine & _
          "        [DistanceLength], " & Environment.NewLine & _
          "        [DistanceTime], " & Environment.NewLine & _
          "        [LocationList] " & Environment.NewLine & _
          "        FROM [DOPRAVA_RoutePlan_Monitoring_LocationSet] with (nolock) " & Environment.NewLine & _
          "        WHERE [DriveOrderID] = @DID " & Environment.NewLine & _
          "        ORDER BY [DriveOrderIndex] ASC"

        cmd.AddParameter("@DID", SqlDbType.Int, DriveOrderID)

        'Vykonání dotazu
        While cmd.Read
          ' Index, user, vehicle and creation date are overwritten on each row, so the result
          ' keeps the values of the highest index.
          linearLocationSet.DriveOrderIndex = CInt(cmd.Reader("DriveOrderIndex", 0))
          linearLocationSet.UserID = CInt(cmd.Reader("UserID", -1))
          linearLocationSet.VehicleID = CInt(cmd.Reader("VehicleID", -1))
          linearLocationSet.DateCreated = CDate(cmd.Reader("DateCreated").ToString)

          'Vzdálenost
          Dim distanceLength As Double = CInt(cmd.Reader("DistanceLength", 0).ToString)
          ' DistanceLength goes through CInt before it is added, so each set contributes a whole
          ' number.
          linearLocationSet.DistanceLength += distanceLength
          Dim distanceTime As Integer = CInt(cmd.Reader("DistanceTime", 0))
          linearLocationSet.DistanceTime += distanceTime

          'Načtení listů Lokací
          Dim serializedLocationList As String = cmd.Reader("LocationList", "").ToString.Trim
          Dim locationList As List(Of LogisticLocation) = Nothing
          ' An empty or unparseable list counts as no locations for that set instead of failing
          ' the whole read.
          If serializedLocationList.Length > 0 Then
            Try
              locationList = System.Text.Json.JsonSerializer.Deserialize(Of List(Of LogisticLocation))(serializedLocationList)
            Catch ex As Exception
              locationList = Nothing
            End Try
          End If

          'Přidání položek
          If locationList Is Nothing Then
            locationList = New List(Of LogisticLocation)
          End If
          'Pokud na seznamu něco už je
          If linearLocationSet.LocationList.Count > 0 AndAlso locationList.Count > 0 Then
            'První prvek se musí vyhodit
            locationList.RemoveAt(0)
          End If
          'Přidá se seznam items
          If locationList.Count > 0 Then
            ' Once locations have been collected, the first element of each later non-empty set
            ' has already been removed, e.g. [A, B, C] followed by [C, D] gives [A, B, C, D].
            linearLocationSet.LocationList.AddRange(locationList)
          End If
        End While

        ' Reached after the loop even when no row was read.
        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
        mr.ResponseValue = linearLocationSet
        Return mr
      End Using
    Catch ex As Exception
      mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
    End Try
    Return mr
  End Function

  ''' <summary>
  ''' Přidání položky do fronty zpracování trasy
  ''' </summary>
  ''' <param name="LicenceID">ID licence</param>
  ''' <param name="DriveOrderID">ID jízdního příkazu</param>
  ''' <param name="UserID">ID uživatele</param>
  ''' <param name="VehicleID">ID vozidla</param>
  ''' <param name="LocationList">Seznam lokací</param>
  ''' <returns>ID nové položky fronty</returns>
  Public Function AddDriveOrderRoadQueue(ByVal LicenceID As Integer, ByVal DriveOrderID As Integer, ByVal UserID As Integer, ByVal VehicleID As Integer, ByVal LocationList As List(Of LogisticLocation)) As MethodResponse(Of Integer)
    ' Queues a location list for later processing and returns the new queue row ID. The row is
    ' created with Table.AddRow and then filled by the UPDATE.
    Dim mr As New MethodResponse(Of Integer)
    Using cmd As New SQLCommand
      Try
        Dim locationItems As String = System.Text.Json.JsonSerializer.Serialize(LocationList)
        Dim newItem As Integer = CInt(Table.AddRow("DriveorderRoadQueue"))

        cmd.CommandText = _
          " UPDATE [DriveorderRoadQueue] " & _
          " SET [LicenceID] = @LICENCEID," & _
          " [DriveOrderID] = @DRIVEORDERID," & _
          " [UserID] = @UID," & _
          " [VehicleID] = @VID," & _
          " [LocationList] = @LOCLIST," & _
          " [DateCreated] = @DATECREATED" & _
          " WHERE [ID] = @NEWID "

        cmd.AddParameter("@LICENCEID", SqlDbType.Int, LicenceID)
        cmd.AddParameter("@DRIVEORDERID", SqlDbType.Int, DriveOrderID)
        cmd.AddParameter("@UID", SqlDbType.Int, UserID)
        cmd.AddParameter("@VID", SqlDbType.Int, VehicleID)
        cmd.AddParameter("@LOCLIST", SqlDbType.NText, locationItems)
        ' DateCreated comes from the local clock at insert time, not from the caller.
        cmd.AddParameter("@DATECREATED", SqlDbType.DateTime, DateTime.Now)
        cmd.AddParameter("@NEWID", SqlDbType.Int, newItem)

        If cmd.ExecuteNonQuery > 0 Then
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
          mr.ResponseValue = newItem
        Else
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.CommandFailed)
        End If
      Catch ex As Exception
        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
      End Try
    End Using
    Return mr
  End Function

  ''' <summary>
  ''' Removes one queue row by ID: OK when Table.DeleteRow reports success, UnknownError when it
  ''' reports failure, and OperationFailed when it throws.
  ''' </summary>
  Public Function DeleteDriveOrderRoadItem(ByVal ID As Integer) As MethodResponseStatus
    Dim resp As MethodResponseStatus = Nothing
    Dim cmd As New SQLCommand
    Try
      If Table.DeleteRow("DriveorderRoadQueue", ID) Then
        resp = MethodResponseStatus.OK
      Else
        resp = MethodResponseStatus.UnknownError
      End If
    Catch ex As Exception
      resp = MethodResponseStatus.OperationFailed
    End Try
    Return resp
  End Function

  ''' <summary>
  ''' Získání první položky z fronty zpracování trasy
  ''' </summary>
  ''' <returns>Sada lokací první čekající položky</returns>
  Public Function GetFirstItemRoadQueue() As MethodResponse(Of LogisticLocationSet)
    ' Reads the oldest waiting queue row, the lowest ID with Error = 0, without removing it;
    ' DeleteDriveOrderRoadItem removes a row by ID.
    Dim mr As New MethodResponse(Of LogisticLocationSet)
    Dim newSet As New LogisticLocationSet()
    newSet.LocationList = New List(Of LogisticLocation)

    Using cmd As New SQLCommand
      Try
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = _
          " SELECT TOP 1 [ID], " & vbNewLine & _
          "        [LicenceID], " & vbNewLine & _
          "        [DriveOrderID], " & vbNewLine & _
          "        [UserID], " & vbNewLine & _
          "        [VehicleID], " & vbNewLine & _
          "        [LocationList] " & vbNewLine & _
          "        FROM [DriveorderRoadQueue] with (nolock) " & vbNewLine & _
          "        WHERE [Error] = 0 " & vbNewLine & _
          "        ORDER BY [ID] ASC"

        dr = cmd.ExecuteReader()

        ' TOP 1 limits the result to at most one row, so a single Read after HasRows is enough.
        If dr.HasRows AndAlso dr.Read() Then

          newSet.ID = dr("ID").ToString.ToInt32(-1)
          newSet.LicenceID = dr("LicenceID").ToString.ToInt32(-1)
          newSet.DriveOrderID = dr("DriveOrderID").ToString.ToInt32(-1)
          newSet.UserID = dr("UserID").ToString.ToInt32(-1)
          newSet.VehicleID = dr("VehicleID").ToString.ToInt32(-1)

          ' The queue table has no columns for these fields, so distances and index are set to -1
          ' and DateCreated to Nothing.
          newSet.DistanceLength = -1
          newSet.DistanceTime = -1
          newSet.DriveOrderIndex = -1
          newSet.DateCreated = Nothing

          ' JsonSerializer throws on empty or malformed text, which ends as UnknownError. JSON
          ' null yields Nothing as LocationList.
          Dim locationList As List(Of LogisticLocation) = System.Text.Json.JsonSerializer.Deserialize(Of List(Of LogisticLocation))(dr("LocationList").ToString.Trim())
          newSet.LocationList = locationList

          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.OK)
          mr.ResponseValue = newSet
        Else
          mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.ObjectNotFound)
        End If
      Catch ex As Exception
        mr.ResponseStatus = New ResponseStatus(MethodResponseStatus.UnknownError, ex.Message)
      End Try
    End Using
    Return mr
  End Function


#End Region

End Class
End Namespace
