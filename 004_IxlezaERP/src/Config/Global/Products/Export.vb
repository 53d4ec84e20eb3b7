' Holds product-related configuration in two classes. Currencies keeps the supported price
' currencies as rows of GLOBAL_PriceCurrency. It reads them by joining the currency codebook and
' rewrites them in a single batch. It keeps the alternative currency as an integer setting. Saving
' the supported list clears the alternative currency when that currency is not in the list, so the
' list should be saved before the alternative currency is set. Export holds four string settings
' for XML feeds, the sitemap and catalogue groups, each paired with its own converter and editor.
Imports System.ComponentModel
Imports System.Reflection
Imports Ixleza.ERP.Config.Types
Imports Ixleza.ElvaLia.TypeExtensions

Namespace Config.Global.Products
	Public Class Currencies
		Inherits Config.Configuration(Of Currencies)

		<DisplayName("Podporované měny")>
		<Category("Měny produktů")>
		<Description("Měny, ve kterých mohou být vypočítávány nebo importovány ceny v katalogových kartách.")>
		<CustomEditor(CustomEditors.MultiCurrencyPropertyEditor)>
		<CustomConverter(CustomConverters.MultiCurrencyPropertyConverter)>
		Public Property SupportedCurrencies() As List(Of NSCore.Culture.Currencies)
			Get
				Dim retVal As New List(Of NSCore.Culture.Currencies)
				' Any error is logged and swallowed, so the getter returns whatever was collected
				' before the failure, possibly an empty list.
				Try
					Using SQL As New NSCore.SQLClient.SQLCommand
						Dim SRD As Microsoft.Data.SqlClient.SqlDataReader = Nothing
						' Lists codebook 19 rows whose Val_1 is longer than two characters and is
						' not '---', ordered by Val_1, leaving out the current base currency. The
						' LEFT JOIN sets Active to 1 only when a GLOBAL_PriceCurrency row points
						' at the currency.
						SQL.CommandText = "SELECT" &
					vbTab & vbTab & vbTab & "Meny.ID, " &
					vbTab & vbTab & vbTab & vbTab & "isnull(Meny.Val_1,'') as Zkratka, " &
					vbTab & vbTab & vbTab & vbTab & "isnull(Meny.Val_2,'') as Nazev, " &
					vbTab & vbTab & vbTab & vbTab & "CASE WHEN GLOBAL_PriceCurrency.ID IS NOT NULL THEN 1 ELSE 0 END as Active " &
					  "FROM" &
					vbTab & vbTab & vbTab & "a_Ciselnik Meny with (nolock) " &
					vbTab & vbTab & vbTab & vbTab & "LEFT JOIN " &
					vbTab & vbTab & vbTab & vbTab & "GLOBAL_PriceCurrency ON GLOBAL_PriceCurrency.ID_Mena=Meny.ID " &
					  "WHERE          " &
					"Meny.CiselnikID = 19 AND " &
					vbTab & vbTab & vbTab & vbTab & "Meny.ID !=" & ERP.Culture.Currency.Info.ID & " AND  " &
					vbTab & vbTab & vbTab & vbTab & "LEN(Meny.Val_1) > 2 AND " &
					vbTab & vbTab & vbTab & vbTab & "isnull(Meny.Val_1,'') != '---' " &
					  "ORDER BY       " &
					"Meny.Val_1"
						SRD = SQL.ExecuteReader
						Do While SRD.Read
							' Rows with Active 0 are skipped, and the ID column is cast straight
							' to the currency enum.
							If SRD("Active").ToString.ToInt32 = 1 Then
								retVal.Add(CType(SRD("ID"), NSCore.Culture.Currencies))
							End If
						Loop
						SRD.Close()
					End Using
				Catch ex As Exception
					Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
				End Try
				Return retVal
			End Get
			Set(value As List(Of NSCore.Culture.Currencies))
				Try
					' The new rows are added first; the DELETE of all other rows and the UPDATEs that
					' fill the new ones then run as one batch in one transaction, so a failure keeps
					' the stored currencies as they were and is passed on to the caller.
					Using SQL As New NSCore.SQLClient.SQLCommand(IsolationLevel.ReadCommitted)
						' Starting with -1 keeps the IN list from ever being empty. With an empty
						' value the DELETE then removes every existing row and no UPDATE follows.
						Dim NewIDs As String = "-1"

						'Nastavit podporované měny
						For Each Row In value
							' The row is created before the batch runs, so its ID is known both
							' for the keep-list and for the UPDATE that fills it.
							Dim ID As Long = Database.Table.AddRow("GLOBAL_PriceCurrency")
							' Naming by the current parameter count gives each new row its own
							' parameter, such as @ID0 then @ID1.
							NewIDs &= "," & SQL.AddParameter("@ID" & SQL.Parameters.Count, SqlDbType.Int, ID)
							SQL.CommandText &= $" UPDATE GLOBAL_PriceCurrency SET ID_Mena={CType(Row, Integer)} WHERE ID={ID}"
						Next

						'Smazat všechny podporované měny
						SQL.CommandText = "DELETE GLOBAL_PriceCurrency WHERE ID NOT IN (" & NewIDs & ") " & SQL.CommandText
						SQL.ExecuteNonQuery()
					End Using
				Catch ex As Exception
					Errors.Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					' The rethrow skips the alternative-currency check below when saving fails.
					Throw
				End Try
				'Kontrola s alternativní měnou
				If Not value.Contains(AlternativeCurrency) Then
					' -1 is the same value the getter returns when nothing is stored.
					AlternativeCurrency = -1
				End If
			End Set
		End Property

		<DisplayName("Alternativní měna")>
		<Category("Měny produktů")>
		<Description("Pokud v katalogové kartě není k dispozici cena v základní měně, vypočítá se z ceny v této alternativní měně (pokud je k dispozici) aktuálním kurzem.")>
		<CustomEditor(CustomEditors.AlternativeCurrencyPropertyEditor)>
		<CustomConverter(CustomConverters.AlternativeCurrencyPropertyConverter)>
		Public Property AlternativeCurrency As NSCore.Culture.Currencies
			Get
				' Stored as an integer; -1 is returned when no value has been saved and is cast to
				' the enum as is.
				Return GetValueInteger(889998801, -1)
			End Get
			Set(value As NSCore.Culture.Currencies)
				SetValueInteger(889998801, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Each setting is kept only in a private field that starts as an empty string; none of these
	''' accessors reads or writes storage.
	''' </summary>
	Public Class Export
		Inherits Config.Configuration(Of Export)

		' ----------------------------------------------- XML FEED ------------------------------------------------------------

		Private _XMLFeedEshopConfiguration As String = ""
		<DisplayName("Konfigurace eshopů pro XML Feedy")>
		<Description("Konfigurace eshopů pro XML Feedy")>
		<Category("XML Feed")>
		<CustomConverter(CustomConverters.XMLFeedEshopConfigurationConverter)>
		<CustomEditor(CustomEditors.XMLFeedEshopConfigurationEditor)>
		Public Property XMLFeedEshopConfiguration As String
			Get
				Return _XMLFeedEshopConfiguration
			End Get
			Set(value As String)
				_XMLFeedEshopConfiguration = Value
			End Set
		End Property

		Private _XMLFeedExportTypeConfiguration As String = ""
		<DisplayName("Konfigurace typů exportů XML Feedů")>
		<Description("Konfigurace typů exportů XML Feedů")>
		<Category("XML Feed")>
		<CustomConverter(CustomConverters.XMLFeedExportTypeConfigurationConverter)>
		<CustomEditor(CustomEditors.XMLFeedExportTypeConfigurationEditor)>
		Public Property XMLFeedExportTypeConfiguration As String
			Get
				Return _XMLFeedExportTypeConfiguration
			End Get
			Set(value As String)
				_XMLFeedExportTypeConfiguration = Value
			End Set
		End Property

		Private _SitemapConfiguration As String = ""
		''' <summary>
		''' The sitemap editor is paired with the XML feed export-type converter, the same converter
		''' used by XMLFeedExportTypeConfiguration.
		''' </summary>
		<DisplayName("Konfigurace exportu sitemapy")>
		<Description("Konfigurace exportu sitemapy")>
		<Category("Sitemap")>
		<CustomConverter(CustomConverters.XMLFeedExportTypeConfigurationConverter)>
		<CustomEditor(CustomEditors.SitemapTypeConfigurationEditor)>
		Public Property SitemapConfiguration As String
			Get
				Return _SitemapConfiguration
			End Get
			Set(value As String)
				_SitemapConfiguration = Value
			End Set
		End Property


		Private _GroupsConfiguration As String = ""
		<DisplayName("Konfigurace zařazení externích katalogů do skupin")>
		<Description("Konfigurace zařazení externích katalogů do skupin")>
		<Category("XML Feed")>
		<CustomConverter(CustomConverters.GroupsTypeConfigurationConverter)>
		<CustomEditor(CustomEditors.GroupsTypeConfigurationEditor)>
		Public Property GroupsConfiguration As String
			Get
				Return _GroupsConfiguration
			End Get
			Set(value As String)
				_GroupsConfiguration = Value
			End Set
		End Property


	End Class

End Namespace
