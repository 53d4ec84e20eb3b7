' Holds the customer-order settings shown in a property grid, plus one helper that gives localized
' order-type names. Most properties read and write through the inherited keyed accessors, each
' pairing one numeric key with a default, so a property's getter and setter must use the same key.
' Two indexed properties instead go straight to the PROVOZOVNY_CIS_Strediska table for the centre
' ID passed in, storing 1 or 0 in a column of that row. GetOrderTypeName maps a DruhObjednavky
' value to a language-specific settings code and looks its text up in
' Z_SYSTEM_GLOBAL_SETTING_LANG, falling back to the caller's default.
Imports System.ComponentModel
Imports Ixleza.ERP.Documents.Orders.Customer
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Orders

	Public Class CustomerOrder : Inherits Configuration(Of CustomerOrder)

		<DisplayName("Časový posun pro 'back order' (hodiny)")>
		<Category("")>
		<Description("Čas (v hodinách) od přijetí objednávky, po kterém se v případě nerealizace objednávka nebo její nedodané položky zruší při spuštění úlohy pro rušení 'back order' ")>
		Public Property GeneralBackOrderOffset As Integer
			Get
				Return GetValueInteger(11559951, 0)
			End Get
			Set(value As Integer)
				SetValueInteger(11559951, value)
			End Set
		End Property


		<DisplayName("Při exportu objednávek nerušit položky")>
		<Category("")>
		<Description("Při exportu objednávek na FTP pomocí naplánované úlohy zajistí, aby položky objednávek nebyly rušeny")>
		Public Property ExportOrdersNotCancellingItems As Boolean
			Get
				' The flag is kept as an integer, and any nonzero value reads as True. The setter
				' hands over a Boolean where an integer is expected, so VB converts True to -1 and
				' False to 0, and a stored True comes back as -1 <> 0 = True.
				Return GetValueInteger(2491117, 0) <> 0
			End Get
			Set(value As Boolean)
				SetValueInteger(2491117, value)
			End Set
		End Property

		<DisplayName("Doba platnosti objednávky (dny)")>
		<Category("Příjem objednávek")>
		<Description("Čas (v hodinách) od přijetí objednávky, po kterém se v případě nerealizace objednávka nebo její nedodané položky zruší při spuštění úlohy pro rušení 'back order' ")>
		Public Property OrderValidityDuration As Integer
			Get
				' The fallback for key 110001 is 180.
				Return GetValueInteger(110001, 180)
			End Get
			Set(value As Integer)
				SetValueInteger(110001, value)
			End Set
		End Property

		<DisplayName("Považovat množství objednané u dodavatele za připravené (aktuální středisko)")>
		<Category("Expedice")>
		<Description("Umožní expedici zboží, které naní skladem ale je objednané u dodavatele.")>
		Public Property ExpedovatObjednaneuDodavatele As Boolean
			Get
				Return GetValueBoolean(110092, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110092, value)
			End Set
		End Property

		<DisplayName("Realizovat pouze připravené množství (aktuální středisko)")>
		<Category("Realizace")>
		<Description("Potvrzené ve skladu")>
		Public Property ExpedovatPouzePripraveneMnozstvi(ByVal IDStredisko As Integer) As Boolean
			Get
				' Reads the centre's own row rather than the base-class store, so each IDStredisko
				' has its own value.
				Using cmd As New NSCore.SQLClient.SQLCommand("SELECT InvoiceOnlyRelesedItems FROM PROVOZOVNY_CIS_Strediska WHERE ID=" & IDStredisko)
					' Only an exact 1 reads as True; the setter writes only 1 or 0, so values it
					' stored round-trip.
					Return If(cmd.ScalarInt32 = 1, True, False)
				End Using
			End Get
			Set(ByVal value As Boolean)
				' Writes to the database as soon as the property is assigned; this value has no
				' separate save step.
				Using cmd As New NSCore.SQLClient.SQLCommand("UPDATE PROVOZOVNY_CIS_Strediska SET InvoiceOnlyRelesedItems=" & If(value, 1, 0) & "  WHERE ID=" & IDStredisko)
					cmd.ExecuteNonQuery()
				End Using
			End Set
		End Property

		Public Property LockReleaseOnNewOrder(ByVal IDStredisko As Integer) As Boolean
			Get
				' Uses the same per-centre pattern as ExpedovatPouzePripraveneMnozstvi, on the
				' LockReleaseOrder column, but has no grid attributes; the setter again stores 1
				' or 0.
				Using cmd As New NSCore.SQLClient.SQLCommand("SELECT LockReleaseOrder FROM PROVOZOVNY_CIS_Strediska WHERE ID=" & IDStredisko)
					Return cmd.ScalarBoolean
				End Using
			End Get
			Set(ByVal value As Boolean)
				Using cmd As New NSCore.SQLClient.SQLCommand("UPDATE PROVOZOVNY_CIS_Strediska SET LockReleaseOrder=" & If(value, 1, 0) & "  WHERE ID=" & IDStredisko)
					cmd.ExecuteNonQuery()
				End Using
			End Set
		End Property

		<DisplayName("Přenášet poznámku z objednávky")>
		<Category("Realizace")>
		<Description("")>
		Public Property PriRealizaciPrenasetPoznamkuUPolozek As Boolean
			Get
				Return GetValueBoolean(110095, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110095, value)
			End Set
		End Property

		<DisplayName("Zohlednit zaměnitelnost dodavatelů dle GPC")>
		<Category("Realizace")>
		<Description("Při automatické přípravě expedice (záměně dodavatelů) systém zamění pouze dodavatele s globální cenovou politikou.")>
		Public Property PriRealizaciZohlednovatZamenitelnostDleGPCDodavatelu As Boolean
			Get
				Return GetValueBoolean(110096, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110096, value)
			End Set
		End Property

		<DisplayName("Zobrazovat skladové pozice")>
		<Category("Realizace")>
		<Description("")>
		Public Property ShowPositionsInRealizationGrid As Boolean
			Get
				Return GetValueBoolean(110097, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110097, value)
			End Set
		End Property

		<DisplayName("Zobrazovat název odběratele")>
		<Category("Realizace")>
		<Description("")>
		Public Property ShowCustomerNameInRealizationGrid As Boolean
			Get
				Return GetValueBoolean(110099, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110099, value)
			End Set
		End Property

		<DisplayName("Zobrazovat adresu odběratele")>
		<Category("Realizace")>
		<Description("")>
		Public Property ShowCustomerAddressInRealizationGrid As Boolean
			Get
				Return GetValueBoolean(110100, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110100, value)
			End Set
		End Property

		<DisplayName("Zobrazovat název příjemce")>
		<Category("Realizace")>
		<Description("")>
		Public Property ShowRecipientNameInRealizationGrid As Boolean
			Get
				Return GetValueBoolean(110101, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110101, value)
			End Set
		End Property

		<DisplayName("Zobrazovat adresu příjemce")>
		<Category("Realizace")>
		<Description("")>
		Public Property ShowRecipientAddressInRealizationGrid As Boolean
			Get
				Return GetValueBoolean(110102, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110102, value)
			End Set
		End Property

		<DisplayName("Zobrazovat informaci o stavu notifikace zakaznikovi")>
		<Category("Realizace")>
		<Description("")>
		Public Property ShowCustomerNotificationStatusGrid As Boolean
			Get
				Return GetValueBoolean(110103, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110103, value)
			End Set
		End Property

		<DisplayName("Režim objednávek použít pouze pro eshopové objednávky")>
		<Category("Příjem objednávek")>
		<Description("")>
		Public Property CustomOrderOnlyOnEshop As Boolean
			Get
				Return GetValueBoolean(110098, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110098, value)
			End Set
		End Property

		<DisplayName("Pozastavit položky na objednávkách z eshopu")>
		<Category("Příjem objednávek")>
		<Description("")>
		Public Property PausedItems As Boolean
			Get
				' 6009090026 is larger than Integer.MaxValue, so VB treats this key literal as a
				' Long.
				Return GetValueBoolean(6009090026, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(6009090026, value)
			End Set
		End Property

		''' <summary>
		''' Declared without an As clause, so callers receive the result typed as Object, even
		''' though every path returns a String.
		''' </summary>
		Public Shared Function GetOrderTypeName(orderType As DruhObjednavky, lang As Languages, defaultName As String)
			' Unlisted order types fall to Case Else and use the normal-order name code, the same
			' as this initial value.
			Dim setID As Integer = SettingsCodesLang.Order_OrderType_Normal
			Try
				Select Case orderType
					Case DruhObjednavky.Bezna
						setID = SettingsCodesLang.Order_OrderType_Normal
					Case DruhObjednavky.Intradenni
						setID = SettingsCodesLang.Order_OrderType_Intra
					Case DruhObjednavky.Osobni
						setID = SettingsCodesLang.Order_OrderType_Personal
					Case DruhObjednavky.Skladova
						setID = SettingsCodesLang.Order_OrderType_Stock
					Case DruhObjednavky.SkladovaVyrobce
						setID = SettingsCodesLang.Order_OrderType_StockProducer
					Case Else
						setID = SettingsCodesLang.Order_OrderType_Normal
				End Select
				' The language enum is sent as its integer value to pick the row for that
				' language; for example, Skladova asks for SET_ID Order_OrderType_Stock in the
				' requested language.
				Using cmd As New NSCore.SQLClient.SQLCommand("SELECT SET_VALUE_N from Z_SYSTEM_GLOBAL_SETTING_LANG with (nolock) where SET_ID=" & setID & " AND LANG_ID=" & CInt(lang))
					' If ScalarString gives Nothing, Trim throws and the Catch below returns
					' defaultName; otherwise the text is trimmed before the emptiness test.
					Dim value As String = cmd.ScalarString.Trim() & String.Empty
					value = value.Trim()
					' A blank or whitespace-only stored name also falls back to defaultName.
					If String.IsNullOrEmpty(value) Then Return defaultName
					Return value
				End Using
			Catch ex As Exception
				Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
				' On an error this returns defaultName.
				Return defaultName
			End Try
		End Function


	End Class
End Namespace
