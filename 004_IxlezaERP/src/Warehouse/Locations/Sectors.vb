' Keeps warehouse sectors in SKLAD_CIS_Sektory and per-sector minimum/maximum limits for catalog
' items in SKLAD_Produkty_MinMaxOnPositions. A sector is identified by warehouse ID plus name, and
' a min/max row by warehouse, sector name and catalog item ID. Every method opens its own
' SQLCommand and shares no state. Each catch logs through Logger.LogEx and returns a fallback (-1,
' an empty list or False) instead of rethrowing. SetMinMax normalises the limits first and hands a
' zero/zero pair to DeleteMinMax, so such a pair is stored as no row at all.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors

Namespace Warehouse.Locations
	Public Class Sectors

		''' <summary>
		''' Adds one sector for each distinct warehouse and sector-text pair in SKLAD_CIS_Pozice
		''' that has no matching sector yet, with a null text stored as an empty name. The LEFT JOIN
		''' with ID is null skips pairs that already exist, so a second run inserts nothing.
		''' </summary>
		Public Shared Sub Compatibility_CreateSectorsFromTexts()

			Using comm As New SQLCommand

				Try


					comm.CommandText = "
	INSERT INTO SKLAD_CIS_Sektory(WarehouseID, Name)  
	SELECT		DISTINCT  
				SKLAD_CIS_Pozice.ID_Sklad, 
				isnull(SKLAD_CIS_Pozice.Sektor, '') Sektor 
	FROM		SKLAD_CIS_Pozice	with (nolock) 
	LEFT JOIN	SKLAD_CIS_Sektory	with (nolock)	ON	SKLAD_CIS_Sektory.WarehouseID = SKLAD_CIS_Pozice.ID_Sklad 
													AND	SKLAD_CIS_Sektory.Name = isnull(SKLAD_CIS_Pozice.Sektor, '') 
	WHERE		SKLAD_CIS_Sektory.ID is null 
	ORDER BY	SKLAD_CIS_Pozice.ID_Sklad, isnull(SKLAD_CIS_Pozice.Sektor, '') 
	"
					comm.ExecuteNonQuery()

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try

			End Using

		End Sub
		''' <summary>
		''' The constructor sets both properties, so the -1 and empty defaults are always replaced
		''' on construction.
		''' </summary>
		Public Class Sector

			Public Property ID As Integer = -1
			Public Property Name As String = ""

			Public Sub New(ID As Integer, Name As String)
				Me.ID = ID
				Me.Name = Name
			End Sub

		End Class

		''' <summary>
		''' Only the first row read for each name is kept. For example, two rows named "A" with IDs
		''' 5 and 9 yield one Sector, and there is no ORDER BY to decide which ID wins. A failure
		''' also returns an empty list, which looks the same as a warehouse with no sectors.
		''' </summary>
		Public Shared Function GetSectorList(WarehouseID As Integer) As List(Of Sector)

			Using comm As New SQLCommand

				Try

					Dim ret As New List(Of Sector)

					Dim Names As New List(Of String)

					comm.CommandText = "
	SELECT		ID, 
				Name 
	FROM		SKLAD_CIS_Sektory		with (nolock) 
	WHERE		WarehouseID = " & WarehouseID & " 
	 "
					' Read is called until it returns False, and each pass reads the current row
					' through comm.Reader.
					Do While comm.Read
						If Not Names.Contains(comm.Reader("Name").ToString) Then
							Names.Add(comm.Reader("Name").ToString)
							ret.Add(New Sector(comm.Reader("ID").ToString.ToInt32, comm.Reader("Name").ToString))
						End If
					Loop

					Return ret

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return New List(Of Sector)
				End Try

			End Using

		End Function

		''' <summary>
		''' Returns the ID of an existing sector with this warehouse and name, or inserts one and
		''' returns its new ID through OUTPUT Inserted.ID. Because of this, calling it twice with
		''' the same name yields the same ID.
		''' </summary>
		Public Shared Function AddSector(WarehouseID As Integer, SectorName As String) As Integer

			Using comm As New SQLCommand

				Try

					Dim mySQL As String = ""

					mySQL += "
	IF EXISTS(SELECT * FROM SKLAD_CIS_Sektory with (nolock) WHERE WarehouseID = @WarehouseID AND Name = @SectorName) "
					mySQL += "
	BEGIN "
					mySQL += "
		SELECT ID FROM SKLAD_CIS_Sektory with (nolock) WHERE WarehouseID = @WarehouseID AND Name = @SectorName "
					mySQL += "
	END "
					mySQL += "
	ELSE "
					mySQL += "
	BEGIN "
					mySQL += "
		INSERT INTO SKLAD_CIS_Sektory (WarehouseID, Name)"
					mySQL += "
		OUTPUT Inserted.ID "
					mySQL += "
		VALUES (@WarehouseID, @SectorName) "
					mySQL += "
	END "


					comm.CommandText = mySQL

					comm.AddParameter("@WarehouseID", SqlDbType.Int, WarehouseID)
					comm.AddParameter("@SectorName", SqlDbType.NVarChar, SectorName)

					' The same -1 as the catch branch is passed here, so callers test for -1 on
					' any failure.
					Return comm.ScalarInt32(-1)

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return -1
				End Try

			End Using

		End Function

		''' <summary>
		''' Removes sectors matching warehouse and name exactly. Min/max rows stored under that
		''' sector name are left in place.
		''' </summary>
		Public Shared Sub DeleteSector(WarehouseID As Integer, SectorName As String)

			Using comm As New SQLCommand

				Try

					Dim mySQL As String = ""

					mySQL += "
	DELETE FROM SKLAD_CIS_Sektory WHERE WarehouseID = @WarehouseID AND Name = @SectorName "
					mySQL += "
	 "


					comm.CommandText = mySQL

					comm.AddParameter("@WarehouseID", SqlDbType.Int, WarehouseID)
					comm.AddParameter("@SectorName", SqlDbType.NVarChar, SectorName)

					comm.ExecuteNonQuery()

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try

			End Using

		End Sub

		''' <summary>
		''' Inserts or updates one min/max row, where Nothing means that bound is not being changed.
		''' Calling it with both bounds Nothing does nothing.
		''' </summary>
		Public Shared Sub SetMinMax(WarehouseID As Integer, SectorName As String, CatalogItemID As Integer, Minimum As Integer?, Maximum As Integer?)

			Using comm As New SQLCommand

				Try

					If Minimum Is Nothing AndAlso Maximum Is Nothing Then
						Exit Sub
					End If

					' A negative minimum is raised to 0, and a maximum below the minimum is raised
					' to the minimum. For example, 10 and 4 become 10 and 10, while 0 and -5
					' become 0 and 0 and are deleted.
					If Not Minimum Is Nothing AndAlso Minimum < 0 Then
						Minimum = 0
					End If

					If Not Maximum Is Nothing AndAlso Not Minimum Is Nothing AndAlso Maximum < Minimum Then
						Maximum = Minimum
					End If

					' The zero/zero delete runs before the ID and name checks below, so it is not
					' blocked by them.
					If Not Minimum Is Nothing AndAlso Minimum = 0 AndAlso Not Maximum Is Nothing AndAlso Maximum = 0 Then
						DeleteMinMax(WarehouseID, SectorName, CatalogItemID)
						Exit Sub
					End If

					If WarehouseID <= 0 Then Exit Sub
					' A Nothing SectorName throws here, and the catch logs the exception.
					If SectorName.Length = 0 Then Exit Sub
					If CatalogItemID <= 0 Then Exit Sub

					Dim mySQL As String = ""


					mySQL += "
	IF EXISTS(SELECT * FROM SKLAD_Produkty_MinMaxOnPositions with (nolock) WHERE WarehouseID = @WarehouseID AND SectorName = @SectorName AND CatalogItemID = @CatalogItemID) "
					mySQL += "
		BEGIN "
					mySQL += "
			UPDATE	SKLAD_Produkty_MinMaxOnPositions "
					' When a bound is Nothing, the UPDATE assigns the column to itself, so the
					' stored value stays unchanged.
					mySQL += "
			SET		Minimum = " & If(Minimum Is Nothing, "Minimum", "@Minimum") & ", "
					mySQL += "
					Maximum = " & If(Maximum Is Nothing, "Maximum", "@Maximum") & ", "
					mySQL += "
					UpdatedUserID = @UpdatedUserID, "
					mySQL += "
					UpdatedDate = GetDate() "
					mySQL += "
			WHERE	WarehouseID = @WarehouseID "
					mySQL += "
				AND SectorName = @SectorName "
					mySQL += "
				AND CatalogItemID = @CatalogItemID "
					mySQL += "
		END "

					mySQL += "
	ELSE "
					mySQL += "
		BEGIN "
					mySQL += "
			INSERT INTO SKLAD_Produkty_MinMaxOnPositions (WarehouseID, SectorName, CatalogItemID, Minimum, Maximum, UpdatedUserID, UpdatedDate)"
					mySQL += "
			VALUES (@WarehouseID, @SectorName, @CatalogItemID, @Minimum, @Maximum, @UpdatedUserID, GetDate()) "
					mySQL += "
		END "


					comm.CommandText = mySQL

					comm.AddParameter("@WarehouseID", SqlDbType.Int, WarehouseID)
					comm.AddParameter("@SectorName", SqlDbType.NVarChar, SectorName)
					comm.AddParameter("@CatalogItemID", SqlDbType.Int, CatalogItemID)
					' These defaults apply only on INSERT, since the UPDATE branch does not read a
					' parameter for a Nothing bound. For example, a new row with Minimum 5 and
					' Maximum Nothing stores 5 and 5.
					comm.AddParameter("@Minimum", SqlDbType.Int, If(Minimum, 0))
					comm.AddParameter("@Maximum", SqlDbType.Int, If(Maximum, If(Minimum, 0)))
					' The acting user's ID from the session is stored with every insert or update.
					comm.AddParameter("@UpdatedUserID", SqlDbType.Int, Session.Info.User.ID)

					comm.ExecuteNonQuery()

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try

			End Using

		End Sub

		''' <summary>
		''' Returns True if any row with this key has an ID other than IDToFilterOut, so the row
		''' being edited is not counted against itself. A failure returns False, which looks the
		''' same as no match.
		''' </summary>
		Public Shared Function ExistsMinMax(WarehouseID As Integer, SectorName As String, CatalogItemID As Integer, IDToFilterOut As Integer) As Boolean

			Using comm As New SQLCommand

				Try

					Dim mySQL As String = ""

					mySQL += "
	SELECT		ID "
					mySQL += "
	FROM		SKLAD_Produkty_MinMaxOnPositions	with (nolock) "
					mySQL += "
	WHERE		WarehouseID = @WarehouseID "
					mySQL += "
			AND SectorName = @SectorName "
					mySQL += "
			AND CatalogItemID = @CatalogItemID "
					mySQL += "
			AND ID <> @IDToFilterOut "


					comm.CommandText = mySQL

					comm.AddParameter("@WarehouseID", SqlDbType.Int, WarehouseID)
					comm.AddParameter("@SectorName", SqlDbType.NVarChar, SectorName)
					comm.AddParameter("@CatalogItemID", SqlDbType.Int, CatalogItemID)
					comm.AddParameter("@IDToFilterOut", SqlDbType.Int, IDToFilterOut)

					If comm.Read Then
						Return True
					Else
						Return False
					End If

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return False
				End Try

			End Using

		End Function

		''' <summary>
		''' Deletes by the composite key, which is how SetMinMax clears a zero/zero pair.
		''' </summary>
		Public Shared Sub DeleteMinMax(WarehouseID As Integer, SectorName As String, CatalogItemID As Integer)

			Using comm As New SQLCommand

				Try

					Dim mySQL As String = ""

					mySQL += "
	DELETE FROM SKLAD_Produkty_MinMaxOnPositions WHERE WarehouseID = @WarehouseID AND SectorName = @SectorName AND CatalogItemID = @CatalogItemID "
					mySQL += "
	 "


					comm.CommandText = mySQL

					comm.AddParameter("@WarehouseID", SqlDbType.Int, WarehouseID)
					comm.AddParameter("@SectorName", SqlDbType.NVarChar, SectorName)
					comm.AddParameter("@CatalogItemID", SqlDbType.Int, CatalogItemID)

					comm.ExecuteNonQuery()

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try

			End Using

		End Sub

		''' <summary>
		''' Deletes one row by its own ID without checking its key.
		''' </summary>
		Public Shared Sub DeleteMinMax(ID As Integer)

			Using comm As New SQLCommand

				Try

					Dim mySQL As String = ""

					mySQL += "
	DELETE FROM SKLAD_Produkty_MinMaxOnPositions WHERE ID = @ID "
					mySQL += "
	 "


					comm.CommandText = mySQL

					comm.AddParameter("@ID", SqlDbType.Int, ID)

					comm.ExecuteNonQuery()

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try

			End Using

		End Sub

	End Class
End Namespace
