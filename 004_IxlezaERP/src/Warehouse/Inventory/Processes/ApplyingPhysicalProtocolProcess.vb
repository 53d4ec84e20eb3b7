' Applies the quantity differences of a physical inventory protocol to stock as warehouse
' documents, in a background worker. Run stores ProtocolID and WarehouseID and then starts the
' worker, whose Process reads them. Surpluses become items on goods receipts, one receipt per
' supplier. Shortfalls become items on a single internal issue note, drawn card by card from the
' stock of the product group. Each protocol item gets its applied quantity and its document ID,
' and the protocol is finally marked applied.
Namespace Warehouse.Inventory.Processes
	Public Class ApplyingPhysicalProtocolProcess
		Inherits Processing.AsyncWorker

		Public ProtocolID As Integer = -1
		Public WarehouseID As Integer = -1

		Public Sub New()
			MyBase.New(True, "Aplikování fyzických rozdílů z protokolu", False, Processing.PerformanceImpact.mid)
		End Sub

		''' <summary>
		''' The fields must be set before RunAsync, because Process reads them instead of taking
		''' arguments.
		''' </summary>
		Public Sub Run(ByVal ProtocolID As Integer, ByVal WarehouseID As Integer)

			Me.ProtocolID = ProtocolID
			Me.WarehouseID = WarehouseID
			MyBase.RunAsync()

		End Sub

		Protected Overrides Sub Process()

			Try

				ReportProgress(0, "")

				Dim fyzicke_protokol_polozky As List(Of PhysicalProtocolItem) = New List(Of PhysicalProtocolItem)

				' Progress runs in six stages numbered 0 to 5. A ProtocolID of 0 or less skips
				' everything, including closing the protocol.
				ReportProgress(6, 0, "Načtení fyzických rozdílů", 1, 0, "")
				If Me.ProtocolID > 0 Then
					fyzicke_protokol_polozky = PhysicalProtocol.LoadPhysicalProtocolItems(Me.ProtocolID)

					Dim fyzicke_protokol_prirustky As List(Of PhysicalProtocolItem) = New List(Of PhysicalProtocolItem)
					Dim fyzicke_protokol_ubytky As List(Of PhysicalProtocolItem) = New List(Of PhysicalProtocolItem)

					' Items with a zero difference go to neither list and are left untouched.
					For Each protokol_polozka As PhysicalProtocolItem In fyzicke_protokol_polozky
						If protokol_polozka.QuantityDifference > 0 Then
							fyzicke_protokol_prirustky.Add(protokol_polozka)
						ElseIf protokol_polozka.QuantityDifference < 0 Then
							fyzicke_protokol_ubytky.Add(protokol_polozka)
						End If
					Next

					' prijemky maps a supplier ID to its receipt ID. prijemky_polozky maps a
					' receipt ID to the protocol item IDs written onto it, for the batched link
					' step.
					Dim prijemky As SortedList(Of Integer, Integer) = New SortedList(Of Integer, Integer)
					Dim prijemky_polozky As SortedList(Of Integer, List(Of Integer)) = New SortedList(Of Integer, List(Of Integer))
					Dim IDDodavatelPrimarni As Integer = Config.Configuration(Of Config.Global.Products.General).O.IDDodavatelPrimarni
					Dim IDProdukt As Integer = -1
					Dim IDSkladovaKarta As Integer = -1
					Dim IDMernaJednotka As Integer = -1
					Dim counter As Integer = 0

					ReportProgress(6, 1, "Zápis fyzických rozdílů - příjem", fyzicke_protokol_prirustky.Count, 0, "")
					counter = 0
					For Each protokol_prirustek As PhysicalProtocolItem In fyzicke_protokol_prirustky

						' -1 stands for no supplier, so such items land on the receipt of the
						' primary supplier from configuration.
						If protokol_prirustek.SupplierID = -1 Then
							protokol_prirustek.SupplierID = IDDodavatelPrimarni
						End If

						' The receipt is created on the first surplus of each supplier. If
						' creation returns 0 or less it is not cached, so the next item of that
						' supplier tries again, and the failed items get no applied quantity.
						If Not prijemky.ContainsKey(protokol_prirustek.SupplierID) Then
							Dim new_idprijemka As Integer = Documents.DeliveryNotes.Received.ReceiptOfGoods.Create(New Session(Company.Warehouse.IDStredisko(Me.WarehouseID), Me.WarehouseID), protokol_prirustek.SupplierID, -1, Documents.DruhPrijmu.Inventura, DateTime.Now)
							If new_idprijemka > 0 Then
								prijemky.Add(protokol_prirustek.SupplierID, new_idprijemka)
							End If
						End If

						If prijemky.ContainsKey(protokol_prirustek.SupplierID) Then
							IDProdukt = Catalogs.Products.CatalogItemProduct.GetID(protokol_prirustek.ProductGroupID, protokol_prirustek.SupplierID, True)
							IDSkladovaKarta = Catalogs.Products.WhsCard.GetID(IDProdukt, Me.WarehouseID, True)
							IDMernaJednotka = Catalogs.Products.CatalogItem.IDUnitBase(protokol_prirustek.ProductGroupID)
							' The purchase price, applied quantity and link list are updated only
							' after the receipt item is created.
							If (Ixleza.ERP.Documents.DeliveryNotes.Received.ReceiptOfGoods.CreateItem(prijemky(protokol_prirustek.SupplierID), IDProdukt, IDSkladovaKarta, IDMernaJednotka, protokol_prirustek.QuantityDifference, "", protokol_prirustek.UnitPrice, protokol_prirustek.UnitPrice, 0) > 0) Then
								Catalogs.Products.CatalogItemProduct.NakupniCena(IDProdukt) = protokol_prirustek.UnitPrice

								PhysicalProtocolItem.SetQuantityApplied(protokol_prirustek.ID, protokol_prirustek.QuantityDifference)

								If Not prijemky_polozky.ContainsKey(prijemky(protokol_prirustek.SupplierID)) Then
									prijemky_polozky.Add(prijemky(protokol_prirustek.SupplierID), New List(Of Integer))
								End If
								prijemky_polozky(prijemky(protokol_prirustek.SupplierID)).Add(protokol_prirustek.ID)

							End If
						End If

						counter += 1
						ReportProgress(6, 1, "Zápis fyzických rozdílů - příjem", fyzicke_protokol_prirustky.Count, counter, "")
					Next

					Dim physical_protocol_item_ids_sub_list As List(Of Integer) = New List(Of Integer)
					Dim counter2 As Integer = 0
					' Links protocol items to their receipt in batches of 20 per receipt. For
					' example, 45 items give calls with 20, then 20, then the remaining 5 after
					' the inner loop.
					For Each prijemka_index As Integer In prijemky_polozky.Keys
						For idx As Integer = 1 To prijemky_polozky(prijemka_index).Count
							physical_protocol_item_ids_sub_list.Add(prijemky_polozky(prijemka_index)(idx - 1))
							If idx Mod 20 = 0 Then
								PhysicalProtocolItem.SetDeliveryNoteID(physical_protocol_item_ids_sub_list, prijemka_index, Documents.DruhPohybu.Prijem)
								ReportProgress(6, 2, "Zápis příjemky k položkám protokolu", prijemky_polozky.Count * prijemky_polozky(prijemka_index).Count, counter2 * prijemky_polozky(prijemka_index).Count + idx, "")
								physical_protocol_item_ids_sub_list.Clear()
							End If
						Next
						If physical_protocol_item_ids_sub_list.Count > 0 Then
							PhysicalProtocolItem.SetDeliveryNoteID(physical_protocol_item_ids_sub_list, prijemka_index, Documents.DruhPohybu.Prijem)
							ReportProgress(6, 2, "Zápis příjemky k položkám protokolu", prijemky_polozky.Count * prijemky_polozky(prijemka_index).Count, prijemky_polozky.Count * prijemky_polozky(prijemka_index).Count, "")
							physical_protocol_item_ids_sub_list.Clear()
						End If
						counter2 += 1
					Next

					ReportProgress(6, 3, "Zápis fyzických rozdílů - výdej", fyzicke_protokol_ubytky.Count, 0, "")
					counter = 0

					If fyzicke_protokol_ubytky.Count > 0 Then
						Dim ubytky_mnozstvi_zbyva As Decimal = 0
						Dim ubytky_mnozstvi_aplikovano As Decimal = 0

						Dim vydej_session As New Session(Company.Warehouse.IDStredisko(Me.WarehouseID), Me.WarehouseID)
						' One issue note serves every shortfall, with the primary supplier passed
						' for both party arguments. If it cannot be created, no shortfall is
						' applied, yet the protocol is still marked applied below.
						Dim k_vydejka As Integer = Documents.DeliveryNotes.Issued.DeliveryNote.Create(vydej_session, IDDodavatelPrimarni, IDDodavatelPrimarni, Documents.DruhVydeje.Inventura, Me.WarehouseID, False, -1, New Documents.DeliveryNotes.Issued.DeliveryNote.CreateOptions())
						If k_vydejka > 0 Then

							Documents.DeliveryNotes.Issued.DeliveryNote.InterniVydejka(k_vydejka) = True
							Dim karty_dostupne As SortedList(Of Integer, Double) = New SortedList(Of Integer, Double)
							Dim ubytky_aplikovano As List(Of Integer) = New List(Of Integer)

							Dim mnozstvi_zbyva As Decimal
							Dim mnozstvi_z_karty As Decimal

							For Each protokol_ubytek As PhysicalProtocolItem In fyzicke_protokol_ubytky

								IDMernaJednotka = Catalogs.Products.CatalogItem.IDUnitBase(protokol_ubytek.ProductGroupID)
								' karty_dostupne maps each warehouse card of the product group to
								' its quantity. The SortedList yields the cards in ascending card
								' ID order.
								karty_dostupne = Catalogs.Products.WhsCardGroup.PrehledKaret(protokol_ubytek.ProductGroupID, Me.WarehouseID, False)
								ubytky_mnozstvi_zbyva = Math.Abs(protokol_ubytek.QuantityDifference)

								' From each card with stock, takes the smaller of its quantity and
								' what is still missing. For example, a shortfall of 7 with cards
								' holding 4 and 5 gives items of 4 and 3, then stops.
								For Each idskladkarta As Integer In karty_dostupne.Keys

									mnozstvi_z_karty = karty_dostupne(idskladkarta)
									If mnozstvi_z_karty > 0 Then
										mnozstvi_zbyva = 0
										If mnozstvi_z_karty >= ubytky_mnozstvi_zbyva Then
											mnozstvi_zbyva = ubytky_mnozstvi_zbyva
										Else

											mnozstvi_zbyva = mnozstvi_z_karty
										End If
										IDProdukt = Catalogs.Products.WhsCard.IDProdukt(idskladkarta)
										Dim id_dodaci_list_polozka As Integer = Documents.DeliveryNotes.Issued.DeliveryNoteItem.CreateItem(vydej_session, k_vydejka, IDProdukt, idskladkarta, IDMernaJednotka, mnozstvi_zbyva, "", protokol_ubytek.UnitPrice, protokol_ubytek.UnitPrice, protokol_ubytek.UnitPrice, -1, 0, False, -1, True, -1, -1, -1, -1, -1, False, -1, -1, -1, -1, -1, -1, True)
										' A failed item leaves the remaining quantity unchanged,
										' so the same amount is tried on the next card.
										If id_dodaci_list_polozka > 0 Then
											ubytky_mnozstvi_zbyva -= mnozstvi_zbyva
											If ubytky_mnozstvi_zbyva = 0 Then
												Exit For
											End If
										End If
									End If
								Next

								' When the cards do not cover the shortfall, the applied amount is
								' less than the difference: 7 missing with 4 available records -4.
								' Every shortfall is added to the link list, even one with nothing
								' applied.
								ubytky_mnozstvi_aplikovano = Math.Abs(protokol_ubytek.QuantityDifference) - ubytky_mnozstvi_zbyva
								PhysicalProtocolItem.SetQuantityApplied(protokol_ubytek.ID, -1 * ubytky_mnozstvi_aplikovano)
								ubytky_aplikovano.Add(protokol_ubytek.ID)

								counter += 1
								ReportProgress(6, 3, "Zápis fyzických rozdílů - výdej", fyzicke_protokol_ubytky.Count, counter, "")
							Next

							Documents.DeliveryNotes.Issued.DeliveryNote.InterniVydejka(k_vydejka) = True

							physical_protocol_item_ids_sub_list.Clear()
							For idx As Integer = 1 To ubytky_aplikovano.Count
								physical_protocol_item_ids_sub_list.Add(ubytky_aplikovano(idx - 1))
								If idx Mod 20 = 0 Then
									PhysicalProtocolItem.SetDeliveryNoteID(physical_protocol_item_ids_sub_list, k_vydejka, Documents.DruhPohybu.Vydej)
									ReportProgress(6, 4, "Zápis výdejky k položkám protokolu", ubytky_aplikovano.Count, idx, "")
									physical_protocol_item_ids_sub_list.Clear()
								End If
							Next
							If physical_protocol_item_ids_sub_list.Count > 0 Then
								PhysicalProtocolItem.SetDeliveryNoteID(physical_protocol_item_ids_sub_list, k_vydejka, Documents.DruhPohybu.Vydej)
								ReportProgress(6, 4, "Zápis výdejky k položkám protokolu", ubytky_aplikovano.Count, ubytky_aplikovano.Count, "")
								physical_protocol_item_ids_sub_list.Clear()
							End If
						End If

					End If

					ReportProgress(6, 5, "Uzavření protokolu", 1, 0, "")
					Protocol.SetProtocolApplied(Me.ProtocolID)

				End If

			Catch ex As Exception
				' Any exception ends the run before the protocol is marked applied. Documents and
				' items already written are not undone here.
				Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
			End Try

		End Sub

	End Class

End Namespace
