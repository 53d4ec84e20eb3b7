Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Documents
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient
Imports Utils = Ixleza.ElvaLia.SQLClient.Utils

Namespace Warehouse.Inventory
	''' <summary>
	''' One line of a stock-taking protocol. Shared methods write straight to
	''' INVENTURA_Dynamic_Protocol_Item, and instances only carry the loaded values.
	''' </summary>
	Public Class PhysicalProtocolItem

#Region " Private variables "

		''' <summary>
		''' ID položky inventurního protokolu
		''' </summary>
		Private _ID As Integer = -1


		''' <summary>
		''' ID skupiny zboží
		''' </summary>
		Private _ProductGroupID As Integer = -1

		''' <summary>
		''' Kód skupiny zboží
		''' </summary>
		Private _ProductGroupCode As String = ""

		''' <summary>
		''' Kód skupiny zboží z TecDoc katalogu
		''' </summary>
		Private _ProductGroupTecDocCode As String = ""

		''' <summary>
		''' ID značky skupiny zboží
		''' </summary>
		Private _ProductGroupBrandID As String = ""

		''' <summary>
		''' Název značky skupiny zboží
		''' </summary>
		Private _ProductGroupBrandName As String = ""

		''' <summary>
		''' Název skupiny zboží
		''' </summary>
		Private _ProductGroupName As String = ""


		''' <summary>
		''' ID dodavatele
		''' </summary>
		Private _SupplierID As Integer = -1

		''' <summary>
		''' Název dodavatele
		''' </summary>
		Private _SupplierName As String = ""

		''' <summary>
		''' Zkrácený název dodavatele
		''' </summary>
		Private _SupplierNameShort As String = ""


		''' <summary>
		''' Nákupní cena
		''' </summary>
		Private _UnitPrice As Decimal = decimal.Zero

		''' <summary>
		''' Celková cena 
		''' </summary>
		Private _TotalPrice As Decimal = decimal.Zero

		''' <summary>
		''' Násobek objednacího množství
		''' </summary>
		Private _MultipleOrderQuantity As Decimal = decimal.One


		''' <summary>
		''' Množství na skladě
		''' </summary>
		Private _QuantityInStock As Decimal = decimal.Zero

		''' <summary>
		''' Množství zkontrolované
		''' </summary>
		Private _QuantityChecked As Decimal = decimal.Zero
		

		''' <summary>
		''' Rozdíl mezi množstvím na skladě a zkontrolovaným množstvím
		''' </summary>
		Private _QuantityDifference As Decimal = decimal.Zero


		''' <summary>
		''' Seznam ID protokolů inventurních protokolů
		''' </summary>
		Private _ItemIDs As New List(Of Integer)

#End Region

		''' <summary>
		''' Nastavení ID dodacího listu pro daný seznam položek inventury
		''' </summary>
		Public Shared Sub SetDeliveryNoteID(ItemIDs As List(Of Integer), DeliveryNoteID As Integer, MovementType As DruhPohybu)

			Using Cmd As New SQLCommand
				Try
					' An empty list would produce "IN ()", which is not valid SQL, so nothing is
					' sent. The call then does nothing and raises no error.
					If ItemIDs.Count > 0 Then

						' The movement type is stored as its integer value, so the stored numbers
						' depend on the order of the DruhPohybu members.
						Cmd.CommandText = " 
	UPDATE		INVENTURA_Dynamic_Protocol_Item 
	SET			DeliveryNoteID = " & DeliveryNoteID & ", 
				DeliveryNoteMovementType = " & CInt(MovementType) & " 
	WHERE		ID IN (" & String.Join(", ", ItemIDs) & ") "

						' The timeout is 1800 seconds (30 minutes), which leaves room for long ID
						' lists.
						Cmd.CommandTimeout = 1800
						Cmd.ExecuteNonQuery()
					End If

				Catch ex As Exception
					' Errors are only logged and not rethrown, so the caller cannot tell whether
					' the rows were updated.
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub

		''' <summary>
		''' Vložení položky inventurního protokolu
		''' </summary>
		Public Shared Sub InsertItem(ProtocolID As Integer, ProductGroupID As Integer, Quantity As Integer, SupplierID As Integer, UnitPrice As Decimal)

			' The row ID in the WHERE clause is whatever Table.AddRow returns. That call runs
			' before the text is built, before any parameter is added or the UPDATE runs. An item
			' is therefore added in two steps: first a row, then its values.
			Dim RowID As Integer = -1
			Using Cmd As New SQLCommand
				Try
					RowID = CInt(Table.AddRow("INVENTURA_Dynamic_Protocol_Item"))
					' A new item has no previous stock, so QuantityBefore is 0 and the difference
					' equals the counted quantity. For example, Quantity 5 stores before 0, after
					' 5 and difference 5.
					Cmd.CommandText = "
	UPDATE		INVENTURA_Dynamic_Protocol_Item 
	SET			ProtocolID = @ProtocolID, 
				ProductGroupID = @ProductGroupID, 
				QuantityBefore = 0, 
				QuantityAfter = @Quantity, 
				QuantityDifference = @Quantity, 
				SupplierID = @SupplierID, 
				UnitPrice = @UnitPrice 
	WHERE		ID = " & RowID

					Cmd.AddParameter("@ProtocolID", SqlDbType.Int, ProtocolID)
					Cmd.AddParameter("@ProductGroupID", SqlDbType.Int, ProductGroupID)
					' The integer quantity is sent as Decimal, because it fills the same decimal
					' columns as quantities elsewhere.
					Cmd.AddParameter("@Quantity", SqlDbType.Decimal, Quantity)
					Cmd.AddParameter("@SupplierID", SqlDbType.Int, SupplierID)
					Cmd.AddParameter("@UnitPrice", SqlDbType.Decimal, UnitPrice)

					Cmd.ExecuteNonQuery()

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					If RowID > 0 Then
						DeleteItems(New List(Of Integer) From {RowID})
					End If
					Throw
				End Try
			End Using
		End Sub

		''' <summary>
		''' Odstranění položek na základě seznamu ID
		''' </summary>
		Public Shared Sub DeleteItems(ItemIDs As List(Of Integer))

			Using Cmd As New SQLCommand
				Try
					' As in SetDeliveryNoteID, an empty list sends no statement.
					If ItemIDs.Count > 0 Then

						Cmd.CommandText = " 
	DELETE FROM	INVENTURA_Dynamic_Protocol_Item 
	WHERE		ID IN (" & String.Join(",", ItemIDs) & ") "

						Cmd.CommandTimeout = 1800
						Cmd.ExecuteNonQuery()
					End If

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub

		''' <summary>
		''' Nastavení upraveného množství u položky inventury
		''' </summary>
		Public Shared Sub SetQuantityApplied(ItemID As Integer, QuantityApplied As Decimal)

			Using Cmd As New SQLCommand
				Try
					' IDs of 0 or below are skipped. A new item holds -1 until it gets a database
					' ID, so it is never written here.
					If ItemID > 0 Then
						Cmd.CommandText = " 
	UPDATE		INVENTURA_Dynamic_Protocol_Item 
	SET			QuantityApplied = " & Utils.Numeric.ToSQLFormat(CDbl(QuantityApplied)) & " 
	WHERE		ID = " & ItemID & " "
						Cmd.CommandTimeout = 1800
						Cmd.ExecuteNonQuery()
					End If

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub


#Region " Public properties "


		''' <summary>
		''' ID položky inventurního protokolu
		''' </summary>
		Public Property ID() As Integer
			Get
				Return Me._ID
			End Get
			Set(value As Integer)
				Me._ID = value
			End Set
		End Property


		''' <summary>
		''' ID skupiny zboží
		''' </summary>
		Public Property ProductGroupID() As Integer
			Get
				Return Me._ProductGroupID
			End Get
			Set(value As Integer)
				Me._ProductGroupID = value
			End Set
		End Property

		''' <summary>
		''' Kód skupiny zboží
		''' </summary>
		Public Property ProductGroupCode() As String
			Get
				Return Me._ProductGroupCode
			End Get
			Set(value As String)
				Me._ProductGroupCode = value
			End Set
		End Property

		''' <summary>
		''' Kód skupiny zboží z TecDoc katalogu
		''' </summary>
		Public Property ProductGroupTecDocCode() As String
			Get
				Return Me._ProductGroupTecDocCode
			End Get
			Set(value As String)
				Me._ProductGroupTecDocCode = value
			End Set
		End Property

		''' <summary>
		''' ID značky skupiny zboží
		''' </summary>
		Public Property ProductGroupBrandID() As String
			Get
				Return Me._ProductGroupBrandID
			End Get
			Set(value As String)
				Me._ProductGroupBrandID = value
			End Set
		End Property

		''' <summary>
		''' Název značky skupiny zboží
		''' </summary>
		Public Property ProductGroupBrandName() As String
			Get
				Return Me._ProductGroupBrandName
			End Get
			Set(value As String)
				Me._ProductGroupBrandName = value
			End Set
		End Property

		''' <summary>
		''' Název skupiny zboží
		''' </summary>
		Public Property ProductGroupName() As String
			Get
				Return Me._ProductGroupName
			End Get
			Set(value As String)
				Me._ProductGroupName = value
			End Set
		End Property


		''' <summary>
		''' ID dodavatele
		''' </summary>
		Public Property SupplierID() As Integer
			Get
				Return Me._SupplierID
			End Get
			Set(value As Integer)
				Me._SupplierID = value
			End Set
		End Property

		''' <summary>
		''' Název dodavatele
		''' </summary>
		Public Property SupplierName() As String
			Get
				Return Me._SupplierName
			End Get
			Set(value As String)
				Me._SupplierName = value
			End Set
		End Property

		''' <summary>
		''' Zkrácený název dodavatele
		''' </summary>
		Public Property SupplierNameShort() As String
			Get
				Return Me._SupplierNameShort
			End Get
			Set(value As String)
				Me._SupplierNameShort = value
			End Set
		End Property


		''' <summary>
		''' Nákupní cena
		''' </summary>
		Public Property UnitPrice() As Decimal
			Get
				Return Me._UnitPrice
			End Get
			Set(value As Decimal)
				Me._UnitPrice = value
			End Set
		End Property

		''' <summary>
		''' Celková cena
		''' </summary>
		Public Property TotalPrice() As Decimal
			Get
				Return Me._TotalPrice
			End Get
			Set(value As Decimal)
				Me._TotalPrice = value
			End Set
		End Property

		''' <summary>
		''' Násobek objednacího množství
		''' </summary>
		Public Property MultipleOrderQuantity() As Decimal
			Get
				Return Me._MultipleOrderQuantity
			End Get
			Set(value As Decimal)
				Me._MultipleOrderQuantity = value
			End Set
		End Property


		''' <summary>
		''' Množství na skladě
		''' </summary>
		Public Property QuantityInStock() As Decimal
			Get
				Return Me._QuantityInStock
			End Get
			Set(value As Decimal)
				Me._QuantityInStock = value
			End Set
		End Property

		''' <summary>
		''' Množství zkontrolované
		''' </summary>
		Public Property QuantityChecked() As Decimal
			Get
				Return Me._QuantityChecked
			End Get
			Set(value As Decimal)
				Me._QuantityChecked = value
			End Set
		End Property
		

		''' <summary>
		''' Rozdíl mezi množstvím na skladě a zkontrolovaným množstvím
		''' </summary>
		Public Property QuantityDifference() As Decimal
			Get
				Return Me._QuantityDifference
			End Get
			Set(value As Decimal)
				Me._QuantityDifference = value
			End Set
		End Property


		''' <summary>
		''' ID protokolů inventurních protokolů
		''' </summary>
		Public Property ItemIDs() As List(Of Integer)
			Get
				Return Me._ItemIDs
			End Get
			Set(value As List(Of Integer))
				Me._ItemIDs = value
			End Set
		End Property

#End Region

	End Class
End Namespace
