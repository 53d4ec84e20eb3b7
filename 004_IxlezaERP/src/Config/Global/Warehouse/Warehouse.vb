' Builds the warehouse settings tree shown in a property grid. A Warehouse object carries a
' goods-label report choice and three WMS terminal flags, plus two read-only device nodes, and
' each device node exposes one read-only child per barcode symbology. Every leaf property reads
' through GetValueBoolean or GetValueInteger with a Long key and a literal default, and writes
' through the matching setter with the same key. Child nodes are never kept in fields: each access
' calls the child type's Inherit with the current object, which links Warehouse to device and
' device to symbology. DisplayName, Category, Description and Browsable from System.ComponentModel
' set the captions and grouping the grid shows.
Imports System.ComponentModel

Namespace Config.Global.Warehouse
	''' <summary>
	''' Top of the hierarchy. Its own four values use key 2030001 and the block 2020001–2020003,
	''' while all scanner keys sit in the nested classes: 2010001–2010053 under the Honeywell node
	''' and 2010101–2010211 under the Zebra node. The read and write helpers and the Inherit method
	''' used throughout come from the Configuration(Of T) base. A new setting therefore needs a
	''' property with a key that no other property in this file already uses.
	''' </summary>
	Public Class Warehouse
		Inherits Configuration(Of Warehouse)

#Region "Properties"

#Region "Devices"

		''' <summary>
		''' Sits in the Czech category for warehouse mobile devices, alongside the Zebra node. The
		''' property is ReadOnly, so the grid can expand the child but never replace it, and every
		''' change lands through the child's own properties and their keys.
		''' </summary>
		<CustomConverter(CustomConverters.ExpandableClassConverter),
			DisplayName("Honeywell Dolphin 60s"), Category("Skladová mobilní zařízení"), Description(""), Browsable(True)>
		Public ReadOnly Property HoneywellDolphin60sDevice As HoneywellDolphin60s
			Get
				' Nothing is cached in this class. Each read of the property calls Inherit again
				' with this Warehouse as the argument, so this getter keeps no reference of its
				' own between reads.
				Return HoneywellDolphin60s.Inherit(Me)
			End Get
		End Property

		''' <summary>
		''' Second device node, built the same way as the Honeywell one. Its symbology children use
		''' keys 2010101–2010211, apart from the Honeywell block, so the two scanner models keep
		''' independent settings even for a symbology that appears under both.
		''' </summary>
		<CustomConverter(CustomConverters.ExpandableClassConverter),
			DisplayName("Zebra TC25"), Category("Skladová mobilní zařízení"), Description(""), Browsable(True)>
		Public ReadOnly Property ZebraTC25Device As ZebraTC25
			Get
				' Passes this Warehouse to ZebraTC25.Inherit on every access, mirroring the
				' Honeywell getter above.
				Return ZebraTC25.Inherit(Me)
			End Get
		End Property
#End Region

		''' <summary>
		''' Selects the print form used for goods labels in the warehouse module. The custom editor
		''' and converter attributes govern how the number is edited and displayed in the grid.
		''' Underneath, it stays a plain Integer under key 2030001, the only key of that block in
		''' this file.
		''' </summary>
		<CustomEditor(CustomEditors.WarehouseCardProductLabelSelectorEditor), CustomConverter(CustomConverters.PrintReportSelectorConverter),
			DisplayName("Štítek na zboží"), Category("Skladový modul"), Description("Volba tiskopisu pro tisk štítku na zboží ve skladovém modulu")>
		Public Property WarehouseModuleWarehouseCardProductLabelReport() As Integer
			Get
				' -1 is the default argument handed to GetValueInteger, so code that consumes this
				' property should be ready for -1 as well as stored report values.
				Return GetValueInteger(2030001L, -1)
			End Get
			Set(value As Integer)
				' Writes under the same key the getter reads. The two constants in a property must
				' stay identical, or a saved value would not be the one read back; the same
				' pairing holds for every property below.
				SetValueInteger(2030001L, value)
			End Set
		End Property

		''' <summary>
		''' Filter for the receiving check on warehouse terminals: per the attribute text, True
		''' limits the offered documents to those flagged as having their goods delivered. First key
		''' of the 2020xxx WMS block.
		''' </summary>
		<DisplayName("Pouze doklady s doručeným zbožím"), Category("WMS - příjem"), Description("Ve skladových terminálech se při kontrole příjmu nabídnou pouze doklady s příznakem Zboží je doručeno.")>
		Public Property DeliveredOnly() As Boolean
			Get
				Return GetValueBoolean(2020001L, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(2020001L, value)
			End Set
		End Property

		''' <summary>
		''' Key 2020002. The name is a negation, so True is the value that suppresses the location
		''' picker when issuing from the basket, and the default argument False corresponds to the
		''' picker being shown.
		''' </summary>
		<DisplayName("Nezobrazovat výběr pozice při výdeji z košíku"), Category("WMS - výdej"), Description("Nezobrazovat výběr pozice při výdeji z košíku.")>
		Public Property DoNotShowLocationSelectionInBasket() As Boolean
			Get
				Return GetValueBoolean(2020002L, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(2020002L, value)
			End Set
		End Property

		''' <summary>
		''' Key 2020003 is the highest in the WMS block, so a further WMS setting would take 2020004
		''' if the sequence is kept. It has the same negated sense as the basket flag: True hides
		''' the location picker when a transfer is written.
		''' </summary>
		<DisplayName("Nezobrazovat výběr pozice při zápisu převodu"), Category("WMS - výdej"), Description("Nezobrazovat výběr pozice při zápisu převodu.")>
		Public Property DoNotShowLocationSelectionInTransfer() As Boolean
			Get
				Return GetValueBoolean(2020003L, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(2020003L, value)
			End Set
		End Property

#End Region

#Region "Inner classes"


		''' <summary>
		''' Node for one scanner model holding ten symbology children, each reached through a
		''' ReadOnly property that calls that child type's Inherit with this object. The leaf keys
		''' under it run without gaps from 2010001 to 2010053, one block per symbology in
		''' declaration order. A new Honeywell setting must take a key above 2010053 that the Zebra
		''' range 2010101–2010211 does not already use.
		''' </summary>
		Public Class HoneywellDolphin60s
			Inherits Configuration(Of HoneywellDolphin60s)

			''' <summary>
			''' Category 'Typ čárového kódu' (barcode type) places all ten symbology nodes of this
			''' device in one group. Description is empty, so the DisplayName is the only text the
			''' grid offers for each of them.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("CodaBar"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Codabar As HoneywellDolphin60sCodabar
				Get
					' Passes this device object, not the Warehouse, so the Codabar settings are
					' chained under the Honeywell node. Each sibling getter below follows the same
					' pattern with its own child type.
					Return HoneywellDolphin60sCodabar.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Code11"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Code11 As HoneywellDolphin60sCode11
				Get
					Return HoneywellDolphin60sCode11.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Code39"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Code39 As HoneywellDolphin60sCode39
				Get
					Return HoneywellDolphin60sCode39.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Code93"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Code93 As HoneywellDolphin60sCode93
				Get
					Return HoneywellDolphin60sCode93.Inherit(Me)
				End Get
			End Property

			''' <summary>
			''' Code128 is one of only two Honeywell symbologies whose Enabled flag is read with
			''' default True; the other is EAN13 below.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Code128"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Code128 As HoneywellDolphin60sCode128
				Get
					Return HoneywellDolphin60sCode128.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("EAN8"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property EAN8 As HoneywellDolphin60sEAN8
				Get
					Return HoneywellDolphin60sEAN8.Inherit(Me)
				End Get
			End Property

			''' <summary>
			''' EAN13 has the same members as EAN8 above but its own class and keys, so the two are
			''' configured separately.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("EAN13"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property EAN13 As HoneywellDolphin60sEAN13
				Get
					Return HoneywellDolphin60sEAN13.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("InterLeaved2of5"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property InterLeaved2of5 As HoneywellDolphin60sInterLeaved2of5
				Get
					Return HoneywellDolphin60sInterLeaved2of5.Inherit(Me)
				End Get
			End Property

			''' <summary>
			''' The property is named UPC_A while its type is HoneywellDolphin60sUPCA; code refers
			''' to it by the underscore name, which is also its DisplayName.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("UPC_A"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property UPC_A As HoneywellDolphin60sUPCA
				Get
					Return HoneywellDolphin60sUPCA.Inherit(Me)
				End Get
			End Property

			''' <summary>
			''' Last Honeywell child; its class closes the Honeywell key block at 2010053.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("UPC_E"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property UPC_E As HoneywellDolphin60sUPCE
				Get
					Return HoneywellDolphin60sUPCE.Inherit(Me)
				End Get
			End Property

#Region "Inner className"
			''' <summary>
			''' Codabar options under keys 2010001–2010006, the start of the Honeywell block. Four
			''' flags are read with default False, and the length pair defaults to &amp;H2 and
			''' &amp;H3C, that is 2 and 60, giving a 2..60 window until changed.
			''' </summary>
			Public Class HoneywellDolphin60sCodabar
				Inherits Configuration(Of HoneywellDolphin60sCodabar)

				''' <summary>
				''' 'Povolit' is Czech for 'Enable'. Each symbology class in this file uses that
				''' caption for its Enabled flag, and each Category repeats the symbology name so
				''' the flags of one node stay together.
				''' </summary>
				<DisplayName("Povolit"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010001L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010001L, value)
					End Set
				End Property

				<DisplayName("ConcatEnable"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property ConcatEnable() As Boolean
					Get
						Return GetValueBoolean(2010002L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010002L, value)
					End Set
				End Property

				<DisplayName("CheckCharacter"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property CheckCharacter() As Boolean
					Get
						Return GetValueBoolean(2010003L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010003L, value)
					End Set
				End Property

				''' <summary>
				''' The Boolean options of this class keep their English property names as captions;
				''' only Enabled carries a Czech caption.
				''' </summary>
				<DisplayName("IncludeStartStopCharacter"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property IncludeStartStopCharacter() As Boolean
					Get
						Return GetValueBoolean(2010004L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010004L, value)
					End Set
				End Property

				''' <summary>
				''' Lower bound of the length window. The spelling Lenght is part of both the
				''' property name and the caption and recurs across the Honeywell classes, so
				''' references must use it as written.
				''' </summary>
				<DisplayName("MinimumLenght"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property MinimumLenght() As Integer
					Get
						' &H2 is 2 in decimal. Neither this setter nor the maximum's setter
						' compares the two values, so a minimum above the maximum is stored as
						' given.
						Return GetValueInteger(2010005L, &H2)
					End Get
					Set(value As Integer)
						SetValueInteger(2010005L, value)
					End Set
				End Property

				<DisplayName("MaximumLenght"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property MaximumLenght() As Integer
					Get
						' &H3C is 60; the other Honeywell maxima default to 48 or 80.
						Return GetValueInteger(2010006L, &H3C)
					End Get
					Set(value As Integer)
						SetValueInteger(2010006L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Code11 options under keys 2010007–2010010. Its length window defaults to 4..80
			''' (&amp;H4 and &amp;H50), and it has no start/stop flag, unlike Codabar and Code39.
			''' </summary>
			Public Class HoneywellDolphin60sCode11
				Inherits Configuration(Of HoneywellDolphin60sCode11)

				<DisplayName("Povolit"), Category("Code11"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010007L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010007L, value)
					End Set
				End Property

				<DisplayName("CheckCharacter"), Category("Code11"), Description(""), Browsable(True)>
				Public Property CheckCharacter() As Boolean
					Get
						Return GetValueBoolean(2010008L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010008L, value)
					End Set
				End Property

				<DisplayName("MinimumLenght"), Category("Code11"), Description(""), Browsable(True)>
				Public Property MinimumLenght() As Integer
					Get
						Return GetValueInteger(2010009L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010009L, value)
					End Set
				End Property

				<DisplayName("MaximumLenght"), Category("Code11"), Description(""), Browsable(True)>
				Public Property MaximumLenght() As Integer
					Get
						' &H50 is 80 in decimal; Code93, Code128 and InterLeaved2of5 use the same
						' maximum default.
						Return GetValueInteger(2010010L, &H50)
					End Get
					Set(value As Integer)
						SetValueInteger(2010010L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Code39 options under keys 2010011–2010016. The length pair defaults to 2 and 48
			''' (&amp;H2, &amp;H30), a narrower window than the 80 used by most of its siblings.
			''' </summary>
			Public Class HoneywellDolphin60sCode39
				Inherits Configuration(Of HoneywellDolphin60sCode39)

				<DisplayName("Povolit"), Category("Code39"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010011L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010011L, value)
					End Set
				End Property

				''' <summary>
				''' Spelled FullASCI with one I, unlike the Zebra Code 39 property FullASCII. The
				''' two are separate settings, under keys 2010012 and 2010131.
				''' </summary>
				<DisplayName("FullASCI"), Category("Code39"), Description(""), Browsable(True)>
				Public Property FullASCI() As Boolean
					Get
						Return GetValueBoolean(2010012L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010012L, value)
					End Set
				End Property

				<DisplayName("CheckCharacter"), Category("Code39"), Description(""), Browsable(True)>
				Public Property CheckCharacter() As Boolean
					Get
						Return GetValueBoolean(2010013L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010013L, value)
					End Set
				End Property

				<DisplayName("IncludeStartStopCharacter"), Category("Code39"), Description(""), Browsable(True)>
				Public Property IncludeStartStopCharacter() As Boolean
					Get
						Return GetValueBoolean(2010014L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010014L, value)
					End Set
				End Property

				<DisplayName("MinimumLenght"), Category("Code39"), Description(""), Browsable(True)>
				Public Property MinimumLenght() As Integer
					Get
						Return GetValueInteger(2010015L, &H2)
					End Get
					Set(value As Integer)
						SetValueInteger(2010015L, value)
					End Set
				End Property

				<DisplayName("MaximumLenght"), Category("Code39"), Description(""), Browsable(True)>
				Public Property MaximumLenght() As Integer
					Get
						' &H30 is 48 in decimal.
						Return GetValueInteger(2010016L, &H30)
					End Get
					Set(value As Integer)
						SetValueInteger(2010016L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Code93 options under keys 2010017–2010019: the Enabled flag plus a length window
			''' that defaults to 0..80.
			''' </summary>
			Public Class HoneywellDolphin60sCode93
				Inherits Configuration(Of HoneywellDolphin60sCode93)

				<DisplayName("Povolit"), Category("Code93"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010017L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010017L, value)
					End Set
				End Property

				<DisplayName("MinimumLenght"), Category("Code93"), Description(""), Browsable(True)>
				Public Property MinimumLenght() As Integer
					Get
						' &H0 is 0. Code93 and Code128 are the only Honeywell symbologies whose
						' minimum default is 0; the others start at 2 or 4.
						Return GetValueInteger(2010018L, &H0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010018L, value)
					End Set
				End Property

				<DisplayName("MaximumLenght"), Category("Code93"), Description(""), Browsable(True)>
				Public Property MaximumLenght() As Integer
					Get
						Return GetValueInteger(2010019L, &H50)
					End Get
					Set(value As Integer)
						SetValueInteger(2010019L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Code128 options under keys 2010020–2010022, with the same 0..80 length defaults as
			''' Code93.
			''' </summary>
			Public Class HoneywellDolphin60sCode128
				Inherits Configuration(Of HoneywellDolphin60sCode128)

				<DisplayName("Povolit"), Category("Code128"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						' Default argument True, unlike most Honeywell Enabled flags, which are
						' read with False.
						Return GetValueBoolean(2010020L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010020L, value)
					End Set
				End Property

				<DisplayName("MinimumLenght"), Category("Code128"), Description(""), Browsable(True)>
				Public Property MinimumLenght() As Integer
					Get
						' &H0 is 0, so with the maximum below the default window is 0..80.
						Return GetValueInteger(2010021L, &H0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010021L, value)
					End Set
				End Property

				<DisplayName("MaximumLenght"), Category("Code128"), Description(""), Browsable(True)>
				Public Property MaximumLenght() As Integer
					Get
						Return GetValueInteger(2010022L, &H50)
					End Get
					Set(value As Integer)
						SetValueInteger(2010022L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' EAN8 options under keys 2010023–2010028: six Boolean flags, each read with default
			''' False, and no length pair.
			''' </summary>
			Public Class HoneywellDolphin60sEAN8
				Inherits Configuration(Of HoneywellDolphin60sEAN8)

				<DisplayName("Povolit"), Category("EAN8"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010023L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010023L, value)
					End Set
				End Property

				''' <summary>
				''' Two-digit and five-digit addenda are separate flags. Nothing here ties
				''' AddendaRequired to either of them being on, so any combination can be stored.
				''' </summary>
				<DisplayName("TwoDigitAddenda"), Category("EAN8"), Description(""), Browsable(True)>
				Public Property TwoDigitAddenda() As Boolean
					Get
						Return GetValueBoolean(2010024L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010024L, value)
					End Set
				End Property

				<DisplayName("FiveDigitAddenda"), Category("EAN8"), Description(""), Browsable(True)>
				Public Property FiveDigitAddenda() As Boolean
					Get
						Return GetValueBoolean(2010025L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010025L, value)
					End Set
				End Property

				<DisplayName("AddendaRequired"), Category("EAN8"), Description(""), Browsable(True)>
				Public Property AddendaRequired() As Boolean
					Get
						Return GetValueBoolean(2010026L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010026L, value)
					End Set
				End Property

				<DisplayName("IncludeAddendaSeparator"), Category("EAN8"), Description(""), Browsable(True)>
				Public Property IncludeAddendaSeparator() As Boolean
					Get
						Return GetValueBoolean(2010027L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010027L, value)
					End Set
				End Property

				<DisplayName("SendCheckCharacter"), Category("EAN8"), Description(""), Browsable(True)>
				Public Property SendCheckCharacter() As Boolean
					Get
						Return GetValueBoolean(2010028L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010028L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' EAN13 options under keys 2010029–2010034. It has the same six flags as EAN8 under
			''' its own keys, so changing one symbology never changes the other.
			''' </summary>
			Public Class HoneywellDolphin60sEAN13
				Inherits Configuration(Of HoneywellDolphin60sEAN13)

				<DisplayName("Povolit"), Category("EAN13"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						' Default argument True; EAN13 and Code128 are the only Honeywell nodes
						' whose Enabled flag is read this way.
						Return GetValueBoolean(2010029L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010029L, value)
					End Set
				End Property

				<DisplayName("TwoDigitAddenda"), Category("EAN13"), Description(""), Browsable(True)>
				Public Property TwoDigitAddenda() As Boolean
					Get
						Return GetValueBoolean(2010030L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010030L, value)
					End Set
				End Property

				<DisplayName("FiveDigitAddenda"), Category("EAN13"), Description(""), Browsable(True)>
				Public Property FiveDigitAddenda() As Boolean
					Get
						Return GetValueBoolean(2010031L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010031L, value)
					End Set
				End Property

				<DisplayName("AddendaRequired"), Category("EAN13"), Description(""), Browsable(True)>
				Public Property AddendaRequired() As Boolean
					Get
						Return GetValueBoolean(2010032L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010032L, value)
					End Set
				End Property

				<DisplayName("IncludeAddendaSeparator"), Category("EAN13"), Description(""), Browsable(True)>
				Public Property IncludeAddendaSeparator() As Boolean
					Get
						Return GetValueBoolean(2010033L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010033L, value)
					End Set
				End Property

				<DisplayName("SendCheckCharacter"), Category("EAN13"), Description(""), Browsable(True)>
				Public Property SendCheckCharacter() As Boolean
					Get
						' Also read with default True, the only Honeywell check-character setting
						' with that default; the EAN8, UPC_A and UPC_E counterparts use False.
						Return GetValueBoolean(2010034L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010034L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' InterLeaved2of5 options under keys 2010035–2010038, with length defaults 4 and 80
			''' (&amp;H4, &amp;H50), matching Code11.
			''' </summary>
			Public Class HoneywellDolphin60sInterLeaved2of5
				Inherits Configuration(Of HoneywellDolphin60sInterLeaved2of5)

				<DisplayName("Povolit"), Category("InterLeaved2of5"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010035L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010035L, value)
					End Set
				End Property

				<DisplayName("CheckCharacter"), Category("InterLeaved2of5"), Description(""), Browsable(True)>
				Public Property CheckCharacter() As Boolean
					Get
						Return GetValueBoolean(2010036L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010036L, value)
					End Set
				End Property

				<DisplayName("MinimumLenght"), Category("InterLeaved2of5"), Description(""), Browsable(True)>
				Public Property MinimumLenght() As Integer
					Get
						' &H4 is 4, so the default window is 4..80.
						Return GetValueInteger(2010037L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010037L, value)
					End Set
				End Property

				<DisplayName("MaximumLenght"), Category("InterLeaved2of5"), Description(""), Browsable(True)>
				Public Property MaximumLenght() As Integer
					Get
						Return GetValueInteger(2010038L, &H50)
					End Get
					Set(value As Integer)
						SetValueInteger(2010038L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' UPC_A options under keys 2010039–2010045: the EAN flag set plus SendNumSys, seven
			''' Boolean values, each read with default False.
			''' </summary>
			Public Class HoneywellDolphin60sUPCA
				Inherits Configuration(Of HoneywellDolphin60sUPCA)

				<DisplayName("Povolit"), Category("UPC_A"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010039L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010039L, value)
					End Set
				End Property

				<DisplayName("TwoDigitAddenda"), Category("UPC_A"), Description(""), Browsable(True)>
				Public Property TwoDigitAddenda() As Boolean
					Get
						Return GetValueBoolean(2010040L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010040L, value)
					End Set
				End Property

				<DisplayName("FiveDigitAddenda"), Category("UPC_A"), Description(""), Browsable(True)>
				Public Property FiveDigitAddenda() As Boolean
					Get
						Return GetValueBoolean(2010041L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010041L, value)
					End Set
				End Property

				<DisplayName("AddendaRequired"), Category("UPC_A"), Description(""), Browsable(True)>
				Public Property AddendaRequired() As Boolean
					Get
						Return GetValueBoolean(2010042L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010042L, value)
					End Set
				End Property

				<DisplayName("IncludeAddendaSeparator"), Category("UPC_A"), Description(""), Browsable(True)>
				Public Property IncludeAddendaSeparator() As Boolean
					Get
						Return GetValueBoolean(2010043L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010043L, value)
					End Set
				End Property

				<DisplayName("SendCheckCharacter"), Category("UPC_A"), Description(""), Browsable(True)>
				Public Property SendCheckCharacter() As Boolean
					Get
						Return GetValueBoolean(2010044L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010044L, value)
					End Set
				End Property

				''' <summary>
				''' Key 2010045. UPC_E has its own SendNumSys under 2010053, so the two are set
				''' independently.
				''' </summary>
				<DisplayName("SendNumSys"), Category("UPC_A"), Description(""), Browsable(True)>
				Public Property SendNumSys() As Boolean
					Get
						Return GetValueBoolean(2010045L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010045L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' UPC_E options under keys 2010046–2010053, which closes the Honeywell block. A new
			''' Honeywell setting would need a key outside both this block and the Zebra range
			''' 2010101–2010211.
			''' </summary>
			Public Class HoneywellDolphin60sUPCE
				Inherits Configuration(Of HoneywellDolphin60sUPCE)

				<DisplayName("Povolit"), Category("UPC_E"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010046L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010046L, value)
					End Set
				End Property

				<DisplayName("TwoDigitAddenda"), Category("UPC_E"), Description(""), Browsable(True)>
				Public Property TwoDigitAddenda() As Boolean
					Get
						Return GetValueBoolean(2010047L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010047L, value)
					End Set
				End Property

				<DisplayName("FiveDigitAddenda"), Category("UPC_E"), Description(""), Browsable(True)>
				Public Property FiveDigitAddenda() As Boolean
					Get
						Return GetValueBoolean(2010048L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010048L, value)
					End Set
				End Property

				<DisplayName("AddendaRequired"), Category("UPC_E"), Description(""), Browsable(True)>
				Public Property AddendaRequired() As Boolean
					Get
						Return GetValueBoolean(2010049L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010049L, value)
					End Set
				End Property

				<DisplayName("IncludeAddendaSeparator"), Category("UPC_E"), Description(""), Browsable(True)>
				Public Property IncludeAddendaSeparator() As Boolean
					Get
						Return GetValueBoolean(2010050L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010050L, value)
					End Set
				End Property

				<DisplayName("SendCheckCharacter"), Category("UPC_E"), Description(""), Browsable(True)>
				Public Property SendCheckCharacter() As Boolean
					Get
						Return GetValueBoolean(2010051L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010051L, value)
					End Set
				End Property

				''' <summary>
				''' ExtendedUPCE exists only on this class, which makes UPC_E the largest Honeywell
				''' node, with eight flags.
				''' </summary>
				<DisplayName("ExtendedUPCE"), Category("UPC_E"), Description(""), Browsable(True)>
				Public Property ExtendedUPCE() As Boolean
					Get
						Return GetValueBoolean(2010052L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010052L, value)
					End Set
				End Property

				<DisplayName("SendNumSys"), Category("UPC_E"), Description(""), Browsable(True)>
				Public Property SendNumSys() As Boolean
					Get
						Return GetValueBoolean(2010053L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010053L, value)
					End Set
				End Property

			End Class
#End Region
		End Class
		''' <summary>
		''' Second scanner-model node, with 43 symbology children. Each child is exposed as a
		''' ReadOnly property whose getter calls the child's Inherit with this object, and leaf keys
		''' run without gaps from 2010101 to 2010211. The Zebra classes name their length pair
		''' Length1 and Length2 rather than minimum and maximum. Several Integer properties hold
		''' option codes whose meanings appear only in the Description text.
		''' </summary>
		Public Class ZebraTC25
			Inherits Configuration(Of ZebraTC25)

			''' <summary>
			''' UPC-E0 and UPC-E1 are separate nodes with parallel members (Enabled,
			''' ReportCheckDigit, Preamble) under different keys.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("UPC-E0"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property UPC_E0 As ZebraTC25UPCE0
				Get
					' Passes this Zebra object to Inherit, so the UPC-E0 settings chain under the
					' Zebra node; the remaining getters repeat this with their own types.
					Return ZebraTC25UPCE0.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("UPC-E1"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property UPC_E1 As ZebraTC25UPCE1
				Get
					Return ZebraTC25UPCE1.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("UPC-A"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property UPCA As ZebraTC25UPCA
				Get
					Return ZebraTC25UPCA.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("MSI"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property MSI As ZebraTC25MSI
				Get
					Return ZebraTC25MSI.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("EAN-8"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property EAN8 As ZebraTC25EAN8
				Get
					Return ZebraTC25EAN8.Inherit(Me)
				End Get
			End Property

			''' <summary>
			''' This EAN-13 node is distinct from the Honeywell EAN13 node: the same symbology, but
			''' a separate class and keys 2010118–2010119.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("EAN-13"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property EAN13 As ZebraTC25EAN13
				Get
					Return ZebraTC25EAN13.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Codabar"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Codabar As ZebraTC25Codabar
				Get
					Return ZebraTC25Codabar.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Code 39"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Code39 As ZebraTC25Code39
				Get
					Return ZebraTC25Code39.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Discrete 2of5"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Discrete2of5 As ZebraTC25Discrete2of5
				Get
					Return ZebraTC25Discrete2of5.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Interleaved 2of5"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Interleaved2of5 As ZebraTC25Interleaved2of5
				Get
					Return ZebraTC25Interleaved2of5.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Code 11"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Code11 As ZebraTC25Code11
				Get
					Return ZebraTC25Code11.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Code 93"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Code93 As ZebraTC25Code93
				Get
					Return ZebraTC25Code93.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Code 128"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Code128 As ZebraTC25Code128
				Get
					Return ZebraTC25Code128.Inherit(Me)
				End Get
			End Property

			''' <summary>
			''' PDF417 and the related MicroPDF, MacroPDF and MacromicroPDF nodes each carry only an
			''' Enabled flag, and each of those flags is read with default True.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("PDF417"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property PDF417 As ZebraTC25PDF417
				Get
					Return ZebraTC25PDF417.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Trioptic 39"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Trioptic39 As ZebraTC25Trioptic39
				Get
					Return ZebraTC25Trioptic39.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("MicroPDF"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property MicroPDF As ZebraTC25MicroPDF
				Get
					Return ZebraTC25MicroPDF.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("MacroPDF"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property MacroPDF As ZebraTC25MacroPDF
				Get
					Return ZebraTC25MacroPDF.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Maxicode"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Maxicode As ZebraTC25Maxicode
				Get
					Return ZebraTC25Maxicode.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Datamatrix"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Datamatrix As ZebraTC25Datamatrix
				Get
					Return ZebraTC25Datamatrix.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("QR Code"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property QRCode As ZebraTC25QRCode
				Get
					Return ZebraTC25QRCode.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("MacromicroPDF"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property MacromicroPDF As ZebraTC25MacromicroPDF
				Get
					Return ZebraTC25MacromicroPDF.Inherit(Me)
				End Get
			End Property

			''' <summary>
			''' The three GS1 DataBar variants are separate nodes with one Enabled flag each, all
			''' read with default False.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("GS1 DataBar"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property GS1DataBar As ZebraTC25GS1DataBar
				Get
					Return ZebraTC25GS1DataBar.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("GS1 DataBar Limited"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property GS1DataBarLimited As ZebraTC25GS1DataBarLimited
				Get
					Return ZebraTC25GS1DataBarLimited.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("GS1 DataBar Expanded"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property GS1DataBarExpanded As ZebraTC25GS1DataBarExpanded
				Get
					Return ZebraTC25GS1DataBarExpanded.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Composite AB"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property CompositeAB As ZebraTC25CompositeAB
				Get
					Return ZebraTC25CompositeAB.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Webcode"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Webcode As ZebraTC25Webcode
				Get
					Return ZebraTC25Webcode.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Composite C"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property CompositeC As ZebraTC25CompositeC
				Get
					Return ZebraTC25CompositeC.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("TLC 39"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property TLC39 As ZebraTC25TLC39
				Get
					Return ZebraTC25TLC39.Inherit(Me)
				End Get
			End Property

			''' <summary>
			''' The postal symbologies from here down to Dutch Postal each have an Enabled flag read
			''' with default False. USPostnet, USPlanet and UK Postal also have a ReportCheckDigit
			''' flag.
			''' </summary>
			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("USPostnet"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property USPostnet As ZebraTC25USPostnet
				Get
					Return ZebraTC25USPostnet.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("USPlanet"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property USPlanet As ZebraTC25USPlanet
				Get
					Return ZebraTC25USPlanet.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("UK Postal"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property UKPostal As ZebraTC25UKPostal
				Get
					Return ZebraTC25UKPostal.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Japanese Postal"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property JapanesePostal As ZebraTC25JapanesePostal
				Get
					Return ZebraTC25JapanesePostal.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Australian Postal"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property AustralianPostal As ZebraTC25AustralianPostal
				Get
					Return ZebraTC25AustralianPostal.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Canadian Postal"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property CanadianPostal As ZebraTC25CanadianPostal
				Get
					Return ZebraTC25CanadianPostal.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Dutch Postal"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property DutchPostal As ZebraTC25DutchPostal
				Get
					Return ZebraTC25DutchPostal.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Chinese 2of5"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Chinese2of5 As ZebraTC25Chinese2of5
				Get
					Return ZebraTC25Chinese2of5.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Aztec"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Aztec As ZebraTC25Aztec
				Get
					Return ZebraTC25Aztec.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("MicroQR"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property MicroQR As ZebraTC25MicroQR
				Get
					Return ZebraTC25MicroQR.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Korean 3of5"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Korean3of5 As ZebraTC25Korean3of5
				Get
					Return ZebraTC25Korean3of5.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("US4state"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property US4state As ZebraTC25US4state
				Get
					Return ZebraTC25US4state.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("US4state FICS"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property US4stateFICS As ZebraTC25US4stateFICS
				Get
					Return ZebraTC25US4stateFICS.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("Matrix 2of5"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property Matrix2of5 As ZebraTC25Matrix2of5
				Get
					Return ZebraTC25Matrix2of5.Inherit(Me)
				End Get
			End Property

			<CustomConverter(CustomConverters.ExpandableClassConverter),
			  DisplayName("HAN XIN"), Category("Typ čárového kódu"), Description(""), Browsable(True)>
			Public ReadOnly Property HANXIN As ZebraTC25HANXIN
				Get
					' Last child node; its class closes the Zebra key range at 2010211.
					Return ZebraTC25HANXIN.Inherit(Me)
				End Get
			End Property

#Region "Inner className"
			''' <summary>
			''' UPC-E0 options under keys 2010101–2010103: Enabled read with default True,
			''' ReportCheckDigit read with default False, and a Preamble code.
			''' </summary>
			Public Class ZebraTC25UPCE0
				Inherits Configuration(Of ZebraTC25UPCE0)

				<DisplayName("Povolit"), Category("UPC-E0"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010101L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010101L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("UPC-E0"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010102L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010102L, value)
					End Set
				End Property

				''' <summary>
				''' Preamble is an Integer code, not an enum. The Description is the only place
				''' where the meanings of codes 0–2 are listed, and the setter stores any Integer it
				''' receives without checking it against that list.
				''' </summary>
				<DisplayName("Preamble"), Category("UPC-E0"), Description("Options: 0-Preamble Sys Char, 1-Preamble Country and Sys Char, 2-Preamble None"), Browsable(True)>
				Public Property Preamble() As Integer
					Get
						' Default code 0, which the Description calls Preamble Sys Char.
						Return GetValueInteger(2010103L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010103L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' UPC-E1 options under keys 2010104–2010106: the same members as UPC-E0, but Enabled
			''' is read with default False.
			''' </summary>
			Public Class ZebraTC25UPCE1
				Inherits Configuration(Of ZebraTC25UPCE1)

				<DisplayName("Povolit"), Category("UPC-E1"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010104L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010104L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("UPC-E1"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010105L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010105L, value)
					End Set
				End Property

				''' <summary>
				''' Same 0–2 preamble codes as UPC-E0, stored separately under 2010106.
				''' </summary>
				<DisplayName("Preamble"), Category("UPC-E1"), Description("Options: 0-Preamble Sys Char, 1-Preamble Country and Sys Char, 2-Preamble None"), Browsable(True)>
				Public Property Preamble() As Integer
					Get
						Return GetValueInteger(2010106L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010106L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' UPC-A options under keys 2010107–2010109, with Enabled read with default True.
			''' </summary>
			Public Class ZebraTC25UPCA
				Inherits Configuration(Of ZebraTC25UPCA)

				<DisplayName("Povolit"), Category("UPC-A"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010107L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010107L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("UPC-A"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010108L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010108L, value)
					End Set
				End Property

				''' <summary>
				''' Same preamble codes as the UPC-E nodes, under key 2010109; the Description
				''' spaces the dashes differently but lists the same three options.
				''' </summary>
				<DisplayName("Preamble"), Category("UPC-A"), Description("Options: 0 - Preamble Sys Char, 1 - Preamble Country and Sys Char, 2 - Preamble None"), Browsable(True)>
				Public Property Preamble() As Integer
					Get
						Return GetValueInteger(2010109L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010109L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' MSI options under keys 2010110–2010116: Enabled, a Length1/Length2 pair, Redundancy,
			''' two Integer codes for check digits, and ReportCheckDigit. Every Boolean member is
			''' read with default False.
			''' </summary>
			Public Class ZebraTC25MSI
				Inherits Configuration(Of ZebraTC25MSI)

				<DisplayName("Povolit"), Category("MSI"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010110L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010110L, value)
					End Set
				End Property

				''' <summary>
				''' &amp;H4 is 4. Length1 and Length2 are named only by position, and neither setter
				''' orders or checks them against each other.
				''' </summary>
				<DisplayName("Length1"), Category("MSI"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						Return GetValueInteger(2010111L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010111L, value)
					End Set
				End Property

				''' <summary>
				''' &amp;HC is 12, so the default MSI pair is 4 and 12. The same pair is the default
				''' for Discrete 2of5, Interleaved 2of5, Code 11, Code 93, Code 128, Korean 3of5 and
				''' Matrix 2of5.
				''' </summary>
				<DisplayName("Length2"), Category("MSI"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010112L, &HC)
					End Get
					Set(value As Integer)
						SetValueInteger(2010112L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("MSI"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010113L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010113L, value)
					End Set
				End Property

				''' <summary>
				''' Integer code 0 or 1 per the Description (one or two check digits), default 0;
				''' values outside that list are stored unchanged.
				''' </summary>
				<DisplayName("Check Digit"), Category("MSI"), Description("Options: 0 - One Check Digit, 1 - Two Check Digits"), Browsable(True)>
				Public Property CheckDigit() As Integer
					Get
						Return GetValueInteger(2010114L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010114L, value)
					End Set
				End Property

				''' <summary>
				''' Separate code for the check-digit scheme, 0 for Mod-11-10 and 1 for Mod-10-10
				''' per the Description, default 0. It is independent of CheckDigit above, so any
				''' pairing of the two can be stored.
				''' </summary>
				<DisplayName("Check Digit Scheme"), Category("MSI"), Description("Options: 0 - Mod-11-10, 1 - Mod-10-10"), Browsable(True)>
				Public Property CheckDigitScheme() As Integer
					Get
						Return GetValueInteger(2010115L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010115L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("MSI"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010116L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010116L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' EAN-8 node with only an Enabled flag, under key 2010117, read with default True.
			''' </summary>
			Public Class ZebraTC25EAN8
				Inherits Configuration(Of ZebraTC25EAN8)

				<DisplayName("Povolit"), Category("EAN-8"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010117L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010117L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' EAN-13 options under keys 2010118–2010119.
			''' </summary>
			Public Class ZebraTC25EAN13
				Inherits Configuration(Of ZebraTC25EAN13)

				<DisplayName("Povolit"), Category("EAN-13"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010118L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010118L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("EAN-13"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						' Read with default True here, while every other Zebra ReportCheckDigit is
						' read with False.
						Return GetValueBoolean(2010119L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010119L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Codabar options under keys 2010120–2010125: Enabled read with default True, a length
			''' pair, Redundancy, and two editing flags, named CLSI and NOTIS in their captions.
			''' </summary>
			Public Class ZebraTC25Codabar
				Inherits Configuration(Of ZebraTC25Codabar)

				<DisplayName("Povolit"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010120L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010120L, value)
					End Set
				End Property

				<DisplayName("Length1"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						' &H8 is 8 and &H18 below is 24, so the default Codabar pair is 8 and 24,
						' the same as Zebra Code 39.
						Return GetValueInteger(2010121L, &H8)
					End Get
					Set(value As Integer)
						SetValueInteger(2010121L, value)
					End Set
				End Property

				<DisplayName("Length2"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010122L, &H18)
					End Get
					Set(value As Integer)
						SetValueInteger(2010122L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010123L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010123L, value)
					End Set
				End Property

				''' <summary>
				''' ClsiEditing and NotisEditing are independent Boolean flags under 2010124 and
				''' 2010125; nothing here prevents both from being on.
				''' </summary>
				<DisplayName("Clsi Editing"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property ClsiEditing() As Boolean
					Get
						Return GetValueBoolean(2010124L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010124L, value)
					End Set
				End Property

				<DisplayName("Notis Editing"), Category("Codabar"), Description(""), Browsable(True)>
				Public Property NotisEditing() As Boolean
					Get
						Return GetValueBoolean(2010125L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010125L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Code 39 options under keys 2010126–2010134. The keys do not follow declaration
			''' order: VerifyCheckDigit (2010129) and ReportCheckDigit (2010130) are declared after
			''' FullASCII (2010131) and Redundancy (2010132). When extending this class, start from
			''' the highest key, not from the last one declared.
			''' </summary>
			Public Class ZebraTC25Code39
				Inherits Configuration(Of ZebraTC25Code39)

				<DisplayName("Povolit"), Category("Code 39"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010126L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010126L, value)
					End Set
				End Property

				<DisplayName("Length1"), Category("Code 39"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						' Defaults 8 and 24 (&H8, &H18), matching Zebra Codabar.
						Return GetValueInteger(2010127L, &H8)
					End Get
					Set(value As Integer)
						SetValueInteger(2010127L, value)
					End Set
				End Property

				<DisplayName("Length2"), Category("Code 39"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010128L, &H18)
					End Get
					Set(value As Integer)
						SetValueInteger(2010128L, value)
					End Set
				End Property

				''' <summary>
				''' Key 2010131, separate from the Honeywell FullASCI setting under 2010012.
				''' </summary>
				<DisplayName("Full ASCII"), Category("Code 39"), Description(""), Browsable(True)>
				Public Property FullASCII() As Boolean
					Get
						Return GetValueBoolean(2010131L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010131L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Code 39"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010132L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010132L, value)
					End Set
				End Property

				''' <summary>
				''' Integer code 0–2 per the Description (none, one or two check digits), default 0.
				''' Its type differs from the Boolean VerifyCheckDigit in the Matrix 2of5 node.
				''' </summary>
				<DisplayName("Verify Check Digit"), Category("Code 39"), Description("Options: 0 - No Check Digit, 1 - One Check Digit, 2 - Two Check Digits"), Browsable(True)>
				Public Property VerifyCheckDigit() As Integer
					Get
						Return GetValueInteger(2010129L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010129L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("Code 39"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010130L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010130L, value)
					End Set
				End Property

				<DisplayName("Report Code32 Prefix"), Category("Code 39"), Description(""), Browsable(True)>
				Public Property ReportCode32Prefix() As Boolean
					Get
						Return GetValueBoolean(2010133L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010133L, value)
					End Set
				End Property

				''' <summary>
				''' Integer code 0–3 per the Description, default 0; the Code 128 node has its own
				''' SecurityLevel under 2010164.
				''' </summary>
				<DisplayName("Security Level"), Category("Code 39"), Description("Options: 0 - Security level 0, 1 - Security Level 1, 2 - Security Level 2, 3 - Security Level 3"), Browsable(True)>
				Public Property SecurityLevel() As Integer
					Get
						Return GetValueInteger(2010134L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010134L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Discrete 2of5 options under keys 2010135–2010138, with length defaults 4 and 12.
			''' </summary>
			Public Class ZebraTC25Discrete2of5
				Inherits Configuration(Of ZebraTC25Discrete2of5)

				<DisplayName("Povolit"), Category("Discrete 2of5"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010135L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010135L, value)
					End Set
				End Property

				<DisplayName("Length1"), Category("Discrete 2of5"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						Return GetValueInteger(2010136L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010136L, value)
					End Set
				End Property

				<DisplayName("Length2"), Category("Discrete 2of5"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010137L, &HC)
					End Get
					Set(value As Integer)
						SetValueInteger(2010137L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Discrete 2of5"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010138L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010138L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Interleaved 2of5 options under keys 2010139–2010144, with Enabled read with default
			''' False and length defaults 4 and 12.
			''' </summary>
			Public Class ZebraTC25Interleaved2of5
				Inherits Configuration(Of ZebraTC25Interleaved2of5)

				<DisplayName("Povolit"), Category("Interleaved 2of5"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010139L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010139L, value)
					End Set
				End Property

				<DisplayName("Length1"), Category("Interleaved 2of5"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						Return GetValueInteger(2010140L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010140L, value)
					End Set
				End Property

				<DisplayName("Length2"), Category("Interleaved 2of5"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010141L, &HC)
					End Get
					Set(value As Integer)
						SetValueInteger(2010141L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Interleaved 2of5"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010142L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010142L, value)
					End Set
				End Property

				''' <summary>
				''' Integer code 0–2 per the Description (no check digit, USS, OPCC), default 0,
				''' stored without a range check.
				''' </summary>
				<DisplayName("Check Digit"), Category("Interleaved 2of5"), Description("Options: 0 - No Check Digit, 1 - USS Check Digits, 2 - OPCC Check Digits"), Browsable(True)>
				Public Property CheckDigit() As Integer
					Get
						Return GetValueInteger(2010143L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010143L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("Interleaved 2of5"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010144L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010144L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Code 11 options under keys 2010145–2010150. It is built like Code 39 but without the
			''' Full ASCII, Code32 prefix and security members.
			''' </summary>
			Public Class ZebraTC25Code11
				Inherits Configuration(Of ZebraTC25Code11)

				<DisplayName("Povolit"), Category("Code 11"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010145L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010145L, value)
					End Set
				End Property

				<DisplayName("Length1"), Category("Code 11"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						Return GetValueInteger(2010146L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010146L, value)
					End Set
				End Property

				<DisplayName("Length2"), Category("Code 11"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010147L, &HC)
					End Get
					Set(value As Integer)
						SetValueInteger(2010147L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Code 11"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010148L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010148L, value)
					End Set
				End Property

				''' <summary>
				''' Same 0–2 code list as the Code 39 VerifyCheckDigit, but under its own key
				''' 2010149, so the two are set separately.
				''' </summary>
				<DisplayName("Verify Check Digit"), Category("Code 11"), Description("Options: 0 - No Check Digit, 1 - One Check Digit, 2 - Two Check Digits"), Browsable(True)>
				Public Property VerifyCheckDigit() As Integer
					Get
						Return GetValueInteger(2010149L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010149L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("Code 11"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010150L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010150L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Code 93 options under keys 2010151–2010154: Enabled read with default False, the 4
			''' and 12 length pair, and Redundancy.
			''' </summary>
			Public Class ZebraTC25Code93
				Inherits Configuration(Of ZebraTC25Code93)

				<DisplayName("Povolit"), Category("Code 93"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010151L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010151L, value)
					End Set
				End Property

				<DisplayName("Length1"), Category("Code 93"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						Return GetValueInteger(2010152L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010152L, value)
					End Set
				End Property

				<DisplayName("Length2"), Category("Code 93"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010153L, &HC)
					End Get
					Set(value As Integer)
						SetValueInteger(2010153L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Code 93"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010154L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010154L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Code 128 options under keys 2010155–2010164. It is the largest Zebra node, with ten
			''' members, and its Enabled flag is read with default True.
			''' </summary>
			Public Class ZebraTC25Code128
				Inherits Configuration(Of ZebraTC25Code128)

				<DisplayName("Povolit"), Category("Code 128"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010155L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010155L, value)
					End Set
				End Property

				<DisplayName("Length1"), Category("Code 128"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						Return GetValueInteger(2010156L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010156L, value)
					End Set
				End Property

				<DisplayName("Length2"), Category("Code 128"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010157L, &HC)
					End Get
					Set(value As Integer)
						SetValueInteger(2010157L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Code 128"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010158L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010158L, value)
					End Set
				End Property

				''' <summary>
				''' EAN128, ISBT128 and plain Code128 are three independent flags under
				''' 2010159–2010161, each read with default False. No code here requires at least
				''' one of them to be on.
				''' </summary>
				<DisplayName("Enable EAN128"), Category("Code 128"), Description(""), Browsable(True)>
				Public Property EnableEAN128() As Boolean
					Get
						Return GetValueBoolean(2010159L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010159L, value)
					End Set
				End Property

				<DisplayName("Enable ISBT128"), Category("Code 128"), Description(""), Browsable(True)>
				Public Property EnableISBT128() As Boolean
					Get
						Return GetValueBoolean(2010160L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010160L, value)
					End Set
				End Property

				<DisplayName("Enable Plain Code128"), Category("Code 128"), Description(""), Browsable(True)>
				Public Property EnablePlainCode128() As Boolean
					Get
						Return GetValueBoolean(2010161L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010161L, value)
					End Set
				End Property

				''' <summary>
				''' Integer code 0–2 per the Description (never, always, auto), default 0, under key
				''' 2010162.
				''' </summary>
				<DisplayName("ISBT128 Concat Mode"), Category("Code 128"), Description("Options: 0 - Never, 1 - Always, 2 - Auto"), Browsable(True)>
				Public Property ISBT128ConcatMode() As Integer
					Get
						Return GetValueInteger(2010162L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010162L, value)
					End Set
				End Property

				<DisplayName("Check ISBT Table"), Category("Code 128"), Description(""), Browsable(True)>
				Public Property CheckISBTTable() As Boolean
					Get
						Return GetValueBoolean(2010163L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010163L, value)
					End Set
				End Property

				''' <summary>
				''' Integer code 0–3, default 0, under key 2010164. It uses the same code list as
				''' the Code 39 SecurityLevel but is stored separately.
				''' </summary>
				<DisplayName("Security Level"), Category("Code 128"), Description("Options: 0 - Security level 0, 1 - Security Level 1, 2 - Security Level 2, 3 - Security Level 3"), Browsable(True)>
				Public Property SecurityLevel() As Integer
					Get
						Return GetValueInteger(2010164L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010164L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' PDF417 node: a single Enabled flag under 2010165, read with default True.
			''' </summary>
			Public Class ZebraTC25PDF417
				Inherits Configuration(Of ZebraTC25PDF417)

				<DisplayName("Povolit"), Category("PDF417"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010165L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010165L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Trioptic 39 options under keys 2010166–2010167, both read with default False.
			''' </summary>
			Public Class ZebraTC25Trioptic39
				Inherits Configuration(Of ZebraTC25Trioptic39)

				<DisplayName("Povolit"), Category("Trioptic 39"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010166L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010166L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Trioptic 39"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010167L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010167L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' MicroPDF node: Enabled only, key 2010168, default True.
			''' </summary>
			Public Class ZebraTC25MicroPDF
				Inherits Configuration(Of ZebraTC25MicroPDF)

				<DisplayName("Povolit"), Category("MicroPDF"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010168L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010168L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' MacroPDF node: Enabled only, key 2010169, default True.
			''' </summary>
			Public Class ZebraTC25MacroPDF
				Inherits Configuration(Of ZebraTC25MacroPDF)

				<DisplayName("Povolit"), Category("MacroPDF"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010169L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010169L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Maxicode node: Enabled only, key 2010170, default True.
			''' </summary>
			Public Class ZebraTC25Maxicode
				Inherits Configuration(Of ZebraTC25Maxicode)

				<DisplayName("Povolit"), Category("Maxicode"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010170L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010170L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Datamatrix node: Enabled only, key 2010171, default True.
			''' </summary>
			Public Class ZebraTC25Datamatrix
				Inherits Configuration(Of ZebraTC25Datamatrix)

				<DisplayName("Povolit"), Category("Datamatrix"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010171L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010171L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' QR Code node: Enabled only, key 2010172, default True. MicroQR further down has its
			''' own flag, with default False.
			''' </summary>
			Public Class ZebraTC25QRCode
				Inherits Configuration(Of ZebraTC25QRCode)

				<DisplayName("Povolit"), Category("QR Code"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010172L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010172L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' MacromicroPDF node: Enabled only, key 2010173, default True.
			''' </summary>
			Public Class ZebraTC25MacromicroPDF
				Inherits Configuration(Of ZebraTC25MacromicroPDF)

				<DisplayName("Povolit"), Category("MacromicroPDF"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010173L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010173L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' GS1 DataBar node: Enabled only, key 2010174, default False.
			''' </summary>
			Public Class ZebraTC25GS1DataBar
				Inherits Configuration(Of ZebraTC25GS1DataBar)

				<DisplayName("Povolit"), Category("GS1 DataBar"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010174L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010174L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' GS1 DataBar Limited node: Enabled only, key 2010175, separate from the base DataBar
			''' flag.
			''' </summary>
			Public Class ZebraTC25GS1DataBarLimited
				Inherits Configuration(Of ZebraTC25GS1DataBarLimited)

				<DisplayName("Povolit"), Category("GS1 DataBar Limited"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010175L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010175L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' GS1 DataBar Expanded node: Enabled only, key 2010176.
			''' </summary>
			Public Class ZebraTC25GS1DataBarExpanded
				Inherits Configuration(Of ZebraTC25GS1DataBarExpanded)

				<DisplayName("Povolit"), Category("GS1 DataBar Expanded"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010176L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010176L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Composite AB options under keys 2010177–2010179: Enabled read with default True,
			''' plus two Integer codes.
			''' </summary>
			Public Class ZebraTC25CompositeAB
				Inherits Configuration(Of ZebraTC25CompositeAB)

				<DisplayName("Povolit"), Category("Composite AB"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010177L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010177L, value)
					End Set
				End Property

				''' <summary>
				''' Integer code 0–2 per the Description (link flag ignored, always linked, auto
				''' discriminate), default 0.
				''' </summary>
				<DisplayName("UCC Link Mode"), Category("Composite AB"), Description("Options: 0 - Link Flag ignored, 1 - Always Linked, 2 - Auto Discriminate"), Browsable(True)>
				Public Property UCCLinkMode() As Integer
					Get
						Return GetValueInteger(2010178L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010178L, value)
					End Set
				End Property

				''' <summary>
				''' Integer code 0 or 1 per the Description, default 0, under 2010179. Composite C
				''' keeps its own MultiPacketMode under 2010183, so the two do not share a value.
				''' </summary>
				<DisplayName("Multi Packet Mode"), Category("Composite AB"), Description("Options: 0 - Multi-Part, Single-Packet, 1 - Mutli Independent Reads"), Browsable(True)>
				Public Property MultiPacketMode() As Integer
					Get
						Return GetValueInteger(2010179L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010179L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Webcode options under keys 2010180–2010181, both read with default False.
			''' </summary>
			Public Class ZebraTC25Webcode
				Inherits Configuration(Of ZebraTC25Webcode)

				<DisplayName("Povolit"), Category("Webcode"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010180L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010180L, value)
					End Set
				End Property

				''' <summary>
				''' WebcodeSubtype is a Boolean here, so it can hold only two states.
				''' </summary>
				<DisplayName("Webcode Subtype"), Category("Webcode"), Description(""), Browsable(True)>
				Public Property WebcodeSubtype() As Boolean
					Get
						Return GetValueBoolean(2010181L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010181L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Composite C options under keys 2010182–2010183, with Enabled read with default True.
			''' </summary>
			Public Class ZebraTC25CompositeC
				Inherits Configuration(Of ZebraTC25CompositeC)

				<DisplayName("Povolit"), Category("Composite C"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010182L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010182L, value)
					End Set
				End Property

				''' <summary>
				''' Same 0/1 code list as the Composite AB MultiPacketMode, stored under 2010183.
				''' </summary>
				<DisplayName("Multi Packet Mode"), Category("Composite C"), Description("Options: 0 - Multi-Part, Single-Packet, 1 - Mutli Independent Reads"), Browsable(True)>
				Public Property MultiPacketMode() As Integer
					Get
						Return GetValueInteger(2010183L, 0)
					End Get
					Set(value As Integer)
						SetValueInteger(2010183L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' TLC 39 node: Enabled only, key 2010184, read with default True.
			''' </summary>
			Public Class ZebraTC25TLC39
				Inherits Configuration(Of ZebraTC25TLC39)

				<DisplayName("Povolit"), Category("TLC 39"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010184L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010184L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' USPostnet options under keys 2010185–2010186, both read with default False.
			''' </summary>
			Public Class ZebraTC25USPostnet
				Inherits Configuration(Of ZebraTC25USPostnet)

				<DisplayName("Povolit"), Category("USPostnet"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010185L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010185L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("USPostnet"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010186L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010186L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' USPlanet options under 2010187–2010188, parallel to USPostnet but keyed separately.
			''' </summary>
			Public Class ZebraTC25USPlanet
				Inherits Configuration(Of ZebraTC25USPlanet)

				<DisplayName("Povolit"), Category("USPlanet"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010187L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010187L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("USPlanet"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010188L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010188L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' UK Postal options under 2010189–2010190.
			''' </summary>
			Public Class ZebraTC25UKPostal
				Inherits Configuration(Of ZebraTC25UKPostal)

				<DisplayName("Povolit"), Category("UK Postal"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010189L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010189L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("UK Postal"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010190L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010190L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Japanese Postal node: Enabled only, key 2010191.
			''' </summary>
			Public Class ZebraTC25JapanesePostal
				Inherits Configuration(Of ZebraTC25JapanesePostal)

				<DisplayName("Povolit"), Category("Japanese Postal"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010191L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010191L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Australian Postal node: Enabled only, key 2010192.
			''' </summary>
			Public Class ZebraTC25AustralianPostal
				Inherits Configuration(Of ZebraTC25AustralianPostal)

				<DisplayName("Povolit"), Category("Australian Postal"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010192L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010192L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Canadian Postal node: Enabled only, key 2010193.
			''' </summary>
			Public Class ZebraTC25CanadianPostal
				Inherits Configuration(Of ZebraTC25CanadianPostal)

				<DisplayName("Povolit"), Category("Canadian Postal"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010193L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010193L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Dutch Postal node: Enabled only, key 2010194, the last of the postal group.
			''' </summary>
			Public Class ZebraTC25DutchPostal
				Inherits Configuration(Of ZebraTC25DutchPostal)

				<DisplayName("Povolit"), Category("Dutch Postal"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010194L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010194L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Chinese 2of5 node: Enabled only, key 2010195, default False.
			''' </summary>
			Public Class ZebraTC25Chinese2of5
				Inherits Configuration(Of ZebraTC25Chinese2of5)

				<DisplayName("Povolit"), Category("Chinese2of5"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010195L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010195L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Aztec node: Enabled only, key 2010196, read with default True.
			''' </summary>
			Public Class ZebraTC25Aztec
				Inherits Configuration(Of ZebraTC25Aztec)

				<DisplayName("Povolit"), Category("Aztec"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010196L, True)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010196L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' MicroQR node: Enabled only, key 2010197, default False.
			''' </summary>
			Public Class ZebraTC25MicroQR
				Inherits Configuration(Of ZebraTC25MicroQR)

				<DisplayName("Povolit"), Category("MicroQR"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010197L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010197L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Korean 3of5 options under keys 2010198–2010201.
			''' </summary>
			Public Class ZebraTC25Korean3of5
				Inherits Configuration(Of ZebraTC25Korean3of5)

				<DisplayName("Povolit"), Category("Korean 3of5"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010198L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010198L, value)
					End Set
				End Property

				''' <summary>
				''' Defaults 4 and 12 (&amp;H4, &amp;HC), the common Zebra length pair.
				''' </summary>
				<DisplayName("Length1"), Category("Korean 3of5"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						Return GetValueInteger(2010199L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010199L, value)
					End Set
				End Property

				<DisplayName("Length2"), Category("Korean 3of5"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010200L, &HC)
					End Get
					Set(value As Integer)
						SetValueInteger(2010200L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Korean 3of5"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010201L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010201L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' US4state node: Enabled only, key 2010202.
			''' </summary>
			Public Class ZebraTC25US4state
				Inherits Configuration(Of ZebraTC25US4state)

				<DisplayName("Povolit"), Category("US4state"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010202L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010202L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' US4state FICS node: Enabled only, key 2010203, separate from the US4state flag.
			''' </summary>
			Public Class ZebraTC25US4stateFICS
				Inherits Configuration(Of ZebraTC25US4stateFICS)

				<DisplayName("Povolit"), Category("US4state FICS"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010203L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010203L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' Matrix 2of5 options under keys 2010204–2010209, with the 4 and 12 length pair.
			''' </summary>
			Public Class ZebraTC25Matrix2of5
				Inherits Configuration(Of ZebraTC25Matrix2of5)

				<DisplayName("Povolit"), Category("Matrix 2of5"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010204L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010204L, value)
					End Set
				End Property

				<DisplayName("Length1"), Category("Matrix 2of5"), Description(""), Browsable(True)>
				Public Property Length1() As Integer
					Get
						Return GetValueInteger(2010205L, &H4)
					End Get
					Set(value As Integer)
						SetValueInteger(2010205L, value)
					End Set
				End Property

				<DisplayName("Length2"), Category("Matrix 2of5"), Description(""), Browsable(True)>
				Public Property Length2() As Integer
					Get
						Return GetValueInteger(2010206L, &HC)
					End Get
					Set(value As Integer)
						SetValueInteger(2010206L, value)
					End Set
				End Property

				<DisplayName("Redundancy"), Category("Matrix 2of5"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						Return GetValueBoolean(2010207L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010207L, value)
					End Set
				End Property

				<DisplayName("Report Check Digit"), Category("Matrix 2of5"), Description(""), Browsable(True)>
				Public Property ReportCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010208L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010208L, value)
					End Set
				End Property

				''' <summary>
				''' Boolean here, whereas the Code 39 and Code 11 VerifyCheckDigit properties are
				''' Integer codes; code that handles them together must account for the two types.
				''' </summary>
				<DisplayName("Verify Check Digit"), Category("Matrix 2of5"), Description(""), Browsable(True)>
				Public Property VerifyCheckDigit() As Boolean
					Get
						Return GetValueBoolean(2010209L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010209L, value)
					End Set
				End Property

			End Class
			''' <summary>
			''' HAN XIN options under keys 2010210–2010211, the last keys in the file.
			''' </summary>
			Public Class ZebraTC25HANXIN
				Inherits Configuration(Of ZebraTC25HANXIN)

				<DisplayName("Povolit"), Category("HAN XIN"), Description(""), Browsable(True)>
				Public Property Enabled() As Boolean
					Get
						Return GetValueBoolean(2010210L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010210L, value)
					End Set
				End Property

				''' <summary>
				''' The grid shows this setting as HAN XIN Inverse, but code reaches it through the
				''' property name Redundancy.
				''' </summary>
				<DisplayName("HAN XIN Inverse"), Category("HAN XIN"), Description(""), Browsable(True)>
				Public Property Redundancy() As Boolean
					Get
						' Key 2010211 is the highest key in the file, so the next Zebra setting
						' would start at 2010212.
						Return GetValueBoolean(2010211L, False)
					End Get
					Set(value As Boolean)
						SetValueBoolean(2010211L, value)
					End Set
				End Property

			End Class
#End Region
		End Class
#End Region

	End Class
End Namespace
