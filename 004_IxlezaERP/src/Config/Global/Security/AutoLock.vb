' Covers two concerns. AutoLock holds the document auto-lock settings through the inherited keyed
' accessors. SpecialGridField and SpecialGridFields describe restricted grid columns, mostly
' purchase prices and margins, and record which of them the current user's group may see.
' SpecialFields builds a fresh hard-coded catalogue on every read; its GroupKey overload filters
' that catalogue to one grid and sets Allowed on the entries that UZIVATELE_SpecialFields_Group
' lists for Session.Info.User.IDGroup. A field is identified by its FieldKey and GroupKey
' together, because the same FieldKey appears in several grids.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.UserSettings
Imports System.Drawing
Imports Ixleza.ERP.Culture.Translation

Namespace Config.Global.Security

	Public Class AutoLock : Inherits Configuration(Of AutoLock)

		<DisplayName("Automatický zámek - zapnout")>
		<Category("Obecné")>
		<Description("")>
		Public Property AutoLockDocuments As Boolean
			Get
				Return GetValueBoolean(60090900010, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(60090900010, value)
			End Set
		End Property

		<DisplayName("Automatický zámek - období (dny)")>
		<Category("Obecné")>
		<Description("")>
		Public Property AutoLockDayInMonth As Integer
			Get
				Return GetValueInteger(6009090011, 15)
			End Get
			Set(value As Integer)
				SetValueInteger(6009090011, value)
			End Set
		End Property


		''' <summary>
		''' The numeric values are what CreditNoteLock stores, so renumbering them would reinterpret
		''' saved settings; each member carries a Description attribute for the EnumDescConverter
		''' used on that property.
		''' </summary>
		Public Enum CreditNoteLockOptions
			<Description("Dle účetního období")> ByAccountingPeriod = 0
			<Description("Dle data přijetí")> ByReceivedDate = 1
		End Enum

		<DisplayName("Způsob uzamykání dobropisů")>
		<Category("Vydané dobropisy")>
		<Description("")>
		<CustomConverter(CustomConverters.EnumDescConverter)>
		Public Property CreditNoteLock As CreditNoteLockOptions
			Get
				' A stored 0 maps to ByAccountingPeriod, which is also the fallback; 1 maps to
				' ByReceivedDate.
				Return GetValueInteger(302, 0)
			End Get
			Set(value As CreditNoteLockOptions)
				SetValueInteger(302, value)
			End Set
		End Property

	End Class


	''' <summary>
	''' One restricted grid column: FieldKey is the column key and GroupKey the grid it belongs to,
	''' Group and FieldName are translated captions, and Allowed tells whether the user's group may
	''' see it.
	''' </summary>
	Public Class SpecialGridField

#Region "Properties"

		Private _Group As String = "(no group)"
		Public Property Group As String
			Get
				Return _Group
			End Get
			Set(value As String)
				_Group = value
			End Set
		End Property

		Private _GroupKey As String = ""
		Public Property GroupKey As String
			Get
				Return _GroupKey
			End Get
			Set(value As String)
				_GroupKey = value
			End Set
		End Property

		Private _FieldKey As String = ""
		Public Property FieldKey As String
			Get
				Return _FieldKey
			End Get
			Set(value As String)
				_FieldKey = value
			End Set
		End Property

		Private _FieldName As String = ""
		Public Property FieldName As String
			Get
				Return _FieldName
			End Get
			Set(value As String)
				_FieldName = value
			End Set
		End Property

		''' <summary>
		''' Starts False on every new instance and is set True only by SpecialFields(GroupKey), so
		''' an entry counts as not allowed unless a matching database row is found.
		''' </summary>
		Private _Allowed As Boolean = False
		Public Property Allowed As Boolean
			Get
				Return _Allowed
			End Get
			Set(value As Boolean)
				_Allowed = value
			End Set
		End Property

#End Region

		''' <summary>
		''' Only the captions go through Translator; the keys stay untranslated because they are
		''' compared with database values.
		''' </summary>
		Public Sub New(Key As String, Name As String, Group As String, GroupKey As String)
			FieldKey = Key
			FieldName = Translator.TranslateObject(Name)
			Me.Group = Translator.TranslateObject(Group)
			Me.GroupKey = GroupKey
		End Sub

	End Class

	Public Class SpecialGridFields

		''' <summary>
		''' Each access creates a new list and new objects, so Allowed flags set by one caller never
		''' reach another, and every flag starts False.
		''' </summary>
		Public Shared ReadOnly Property SpecialFields() As List(Of SpecialGridField)
			Get

				Dim lst As New List(Of SpecialGridField)
				Dim col As SpecialGridField = Nothing


				' The group key strings are opaque identifiers that must equal the GroupKey values
				' used in UZIVATELE_SpecialFields_Group; entries that share a key make up one
				' grid's set, so the first three all belong to Vydané doklady.
				col = New SpecialGridField("Marze", "Marže vyjádřená částkou", "Vydané doklady", "ASDAJKSDJKS456434455654-s564794798aweruiwerasdf-sef-sdfwe-45gf-45")
				lst.Add(col)

				col = New SpecialGridField("MarzeProcenta", "Marže v procentech", "Vydané doklady", "ASDAJKSDJKS456434455654-s564794798aweruiwerasdf-sef-sdfwe-45gf-45")
				lst.Add(col)

				col = New SpecialGridField("NC", "Suma za doklad v nákupních cenách", "Vydané doklady", "ASDAJKSDJKS456434455654-s564794798aweruiwerasdf-sef-sdfwe-45gf-45")
				lst.Add(col)


				col = New SpecialGridField("Cena_Sklad", "Nákupní cena celkem", "Vydané doklady - položky", "POLOZKY_VYDANEHO_DOKLADU_V_7_00_111")
				lst.Add(col)

				col = New SpecialGridField("Obchodni_Marze", "Marže vyjádřená částkou", "Vydané doklady - položky", "POLOZKY_VYDANEHO_DOKLADU_V_7_00_111")
				lst.Add(col)

				col = New SpecialGridField("Obchodni_Marze_Procenta", "Marže v procentech", "Vydané doklady - položky", "POLOZKY_VYDANEHO_DOKLADU_V_7_00_111")
				lst.Add(col)


				col = New SpecialGridField("Cena_Sklad_MJ", "Nákupní cena za MJ", "Vydané doklady - položky", "POLOZKY_VYDANEHO_DOKLADU_V_7_00_111")
				lst.Add(col)


				col = New SpecialGridField("CastkaNakup", "Celková nákupní cena", "Výdejky - položky", "SEZNAM_VYDEJEK_s56iwerasdf-sef-sdfwe-45gf-45-2-80")
				lst.Add(col)

				col = New SpecialGridField("CastkaRozdil", "Marže", "Výdejky - položky", "SEZNAM_VYDEJEK_s56iwerasdf-sef-sdfwe-45gf-45-2-80")
				lst.Add(col)

				col = New SpecialGridField("Marze_Procenta", "Marže v procentech", "Výdejky - položky", "SEZNAM_VYDEJEK_s56iwerasdf-sef-sdfwe-45gf-45-2-80")
				lst.Add(col)


				col = New SpecialGridField("Cena_MJ_Nakupni_Cizi", "Nákupní cena (cizí měna)", "Skladová karta - skupina", "HLAVNISKLADOVddfA5785KARTA-47456445-45gf-45")
				lst.Add(col)
				col = New SpecialGridField("Cena_MJ_Nakupni", "Nákupní cena", "Skladová karta - skupina", "HLAVNISKLADOVddfA5785KARTA-47456445-45gf-45")
				lst.Add(col)

				col = New SpecialGridField("Cena_MJ_Nakupni", "Cena za MJ (nákupní)", "Statistiky - Přehled prodejů (PL)", "SKLAD_PRODEJE_5647489499")
				lst.Add(col)

				col = New SpecialGridField("Cena_Celkem_Nakupni", "Cena celkem (nákupní)", "Statistiky - Přehled prodejů (PL)", "SKLAD_PRODEJE_5647489499")
				lst.Add(col)

				col = New SpecialGridField("Zisk", "Zisk", "Statistiky - Přehled prodejů (PL)", "SKLAD_PRODEJE_5647489499")
				lst.Add(col)

				col = New SpecialGridField("Marze_Procenta", "Marže (%)", "Statistiky - Přehled prodejů (PL)", "SKLAD_PRODEJE_5647489499")
				lst.Add(col)

				col = New SpecialGridField("RefCena", "Referenční cena", "Statistiky - Přehled prodejů (PL)", "SKLAD_PRODEJE_5647489499")
				lst.Add(col)


				col = New SpecialGridField("NC_MJ", "Nákupní cena za MJ", "Reklamace - položky", "REKLAMACE_OD_V_7_1_166")
				lst.Add(col)
				col = New SpecialGridField("NC_Celkem", "Nákupní cena celkem", "Reklamace - položky", "REKLAMACE_OD_V_7_1_166")
				lst.Add(col)


				' NC also appears under Vydané doklady above; only their GroupKey tells the two
				' entries apart.
				col = New SpecialGridField("NC", "NC", "Objednávka odběratele - položky", "OBJEDENAVKY_ODBERATELU_POLOZKY_OBJEDNAVKY-SD64-466-SDFGS")
				lst.Add(col)
				col = New SpecialGridField("Obchodni_Marze_Procenta", "Marže (%)", "Objednávka odběratele - položky", "OBJEDENAVKY_ODBERATELU_POLOZKY_OBJEDNAVKY-SD64-466-SDFGS")
				lst.Add(col)

				col = New SpecialGridField("NakupniCena", "NC", "Produkty v produktové kartě skupiny", "PROD_PODKARTY_V_HLAVNI_PROD_KARTE_5784459GTUZ_V23")
				lst.Add(col)
				col = New SpecialGridField("Marze", "Marže (%)", "Produkty v produktové kartě skupiny", "PROD_PODKARTY_V_HLAVNI_PROD_KARTE_5784459GTUZ_V23")
				lst.Add(col)
				col = New SpecialGridField("Cizi_Kod", "Objednací číslo", "Produkty v produktové kartě skupiny", "PROD_PODKARTY_V_HLAVNI_PROD_KARTE_5784459GTUZ_V23")
				lst.Add(col)

				col = New SpecialGridField("Obchodni_Marze_Procenta", "Marže (%)", "Realizace objednávek", "REALIZACE_OBJEDNAVEK_ODBER_SDSGDFH_654564654L")
				lst.Add(col)

				col = New SpecialGridField("Obchodni_Marze_Procenta", "Marže (%)", "Realizace objednávek - partner", "REALIZACE_OBJEDNAVEK_ODBER_SDSGDFH_654564654L_WP")
				lst.Add(col)

				Return lst
			End Get
		End Property


		''' <summary>
		''' Returns the catalogue entries of one grid, with Allowed set from the database. The
		''' GroupKey filter ignores case, and each database row is matched to entries by FieldKey,
		''' ignoring case and surrounding spaces. For example, a row with FieldKey 'cena_sklad '
		''' marks the Cena_Sklad entry of POLOZKY_VYDANEHO_DOKLADU_V_7_00_111 as allowed.
		''' </summary>
		Public Shared ReadOnly Property SpecialFields(GroupKey As String) As List(Of SpecialGridField)

			Get
				Dim lst As List(Of SpecialGridField) = SpecialFields
				Dim lst2 As New List(Of SpecialGridField)
				For Each f In lst
					If f.GroupKey.ToUpper = GroupKey.ToUpper Then lst2.Add(f)
				Next
				' A database failure is logged and the filtered list is still returned, with
				' Allowed left False for any field not marked before the error.
				Try
					Using cmd As New NSCore.SQLClient.SQLCommand
						Dim red As Microsoft.Data.SqlClient.SqlDataReader = Nothing
						' Rows are limited to the current user's group; single quotes in GroupKey
						' are doubled so the value stays one SQL string literal.
						cmd.CommandText = "SELECT * FROM UZIVATELE_SpecialFields_Group with (nolock) WHERE IDGroup=" & Session.Info.User.IDGroup & " AND GroupKey='" & Replace(GroupKey, "'", "''") & "'"
						red = cmd.ExecuteReader()
						While red.Read()
							For Each sfl In lst2
								If sfl.FieldKey.ToUpper.Trim = red("FieldKey").ToString.ToUpper.Trim Then
									sfl.Allowed = True
								End If
							Next
						End While
						red.Close()
					End Using
				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
				End Try
				Return lst2
			End Get

		End Property

		''' <summary>
		''' Answers the same question for a single field by counting rows: one or more matching rows
		''' means allowed, and any error is logged and gives False.
		''' </summary>
		Private ReadOnly Property AllowedField(FieldKey As String, GroupKey As String) As Boolean
			Get
				Try
					Using cmd As New NSCore.SQLClient.SQLCommand
						cmd.CommandText = "SELECT count(*) as Pocet FROM UZIVATELE_SpecialFields_Group with (nolock) WHERE IDGroup=" & Session.Info.User.IDGroup & " AND FieldKey='" & Replace(FieldKey, "'", "''") & "' AND GroupKey='" & Replace(GroupKey, "'", "''") & "' "
						If cmd.ScalarInt32 > 0 Then Return True
						Return False
					End Using
				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
					Return False
				End Try
			End Get
		End Property

	End Class

End Namespace
