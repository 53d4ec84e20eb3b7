' Reads and creates warehouse records in PROVOZOVNY_CIS_Sklady, which form a tree. ID_Level 1
' marks a main warehouse, sub-warehouses point to their main warehouse through ID_Parent, and
' Create writes -1 as ID_Parent for a main warehouse. Static properties answer single lookups,
' each with its own SQLCommand, and after logging a failure they return a fallback value (an empty
' string, False, -1 or 0). PROVOZOVNY_Strediska_Sklady records which branch may use which
' warehouse, and PovolitPristupStrediska consults MaPristupStredisko before adding a link. The two
' list functions share one query whose ordering places each main warehouse just before its
' sub-warehouses.
Imports System.Reflection
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Namespace Company

	Public Class Warehouse

	#Region "Properties"
		Public Shared ReadOnly Property Name(ByVal ID As Integer, Optional WithNumber As Boolean = True) As String
			Get
				Try
					Using sqlCommand As New SQLClient.SQLCommand()

						Dim sqlReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
						sqlCommand.CommandText = "SELECT Number,Name from PROVOZOVNY_CIS_Sklady with (nolock) where ID=" & ID
						sqlReader = sqlCommand.ExecuteReader()
						If sqlReader.Read Then
							' Formats like Branch.Nazev, using the Name column: "(Number) - Name"
							' with WithNumber, otherwise Name alone, both trimmed.
							If WithNumber Then Return "(" & sqlReader("Number").ToString.Trim & ") - " & sqlReader("Name").ToString.Trim Else Return sqlReader("Name").ToString.Trim
						Else
							' An unknown ID gives the translated placeholder, while an error gives
							' an empty string.
							Return Translation.Translator.TranslateObject("(nenastaveno)")
						End If
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Get
		End Property


		Public Shared ReadOnly Property Number(ByVal ID As Integer) As String
			Get
				Try
					Using sqlCommand As New SQLClient.SQLCommand()

						' Filters on ID, so the row matched is the warehouse itself.
						sqlCommand.CommandText = "SELECT Number FROM PROVOZOVNY_CIS_Sklady with (nolock) where ID=" & ID
						' The value is trimmed before it is returned. Any exception, including one
						' from Trim on a null result, becomes an empty string.
						Return sqlCommand.ScalarString.Trim
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Get
		End Property

		Public Shared ReadOnly Property Description(ByVal ID As Integer) As String
			Get
				Try
					Using sqlCommand As New SQLClient.SQLCommand()

						' Like Number, this matches on ID.
						sqlCommand.CommandText = "SELECT Popis FROM PROVOZOVNY_CIS_Sklady with (nolock) where ID=" & ID
						Return sqlCommand.ScalarString.Trim
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Get
		End Property

		''' <summary>
		''' Má tento sklad pod sebou podsklady?
		''' </summary>
		''' <param name="IDSklad"></param>
		''' <returns></returns>
		Public Shared ReadOnly Property HasSubWarehouses(ByVal IDSklad As Integer) As Boolean
			Get
				Try
					Using sqlCommand As New SQLClient.SQLCommand()

						sqlCommand.CommandText = "SELECT count(*) FROM PROVOZOVNY_CIS_Sklady with (nolock) where ID_Parent=" & IDSklad
						' Counts rows whose ID_Parent is this warehouse, so only direct children
						' count. A failed count reads as having no children.
						Return sqlCommand.ScalarInt32 > 0
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Get
		End Property

		''' <summary>
		''' Je Sklad Prazdny - tzn. nema zadne Skladove karty
		''' </summary>
		''' <param name="IDSklad"></param>
		''' <returns></returns>
		Public Shared ReadOnly Property IsEmpty(ByVal IDSklad As Integer) As Boolean
			Get
				Try
					Using sqlCommand As New SQLClient.SQLCommand()

						sqlCommand.CommandText = "SELECT count(*) FROM SKLAD_Karty with (nolock) where ID_Sklad=" & IDSklad
						' Empty means no SKLAD_Karty row references the warehouse. A failed query
						' returns False, so a warehouse that cannot be read is reported as not
						' empty.
						Return sqlCommand.ScalarInt32 <= 0
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Get
		End Property

		Public Shared ReadOnly Property MaPristupStredisko(ByVal IDStredisko As Integer, ByVal IDSklad As Integer) As Boolean
			Get
				Try
					Using sqlCommand As New SQLClient.SQLCommand("SELECT count(ID) as cid from PROVOZOVNY_Strediska_Sklady with (nolock) WHERE " & "ID_Sklad=" & IDSklad & " AND ID_Stredisko=" & IDStredisko)
						' Returns True when at least one link row pairs the two IDs. The arguments
						' are branch first and warehouse second, the reverse of
						' PovolitPristupStrediska.
						Return sqlCommand.ScalarInt32 > 0

					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Get
		End Property


		''' <summary>
		''' Vrátí True, pokud se jedná o hlavní sklad jinak False
		''' </summary>
		''' <param name="ID"></param>
		''' <returns></returns>
		Public Shared ReadOnly Property JeHlavni(ByVal ID As Integer) As Boolean
			Get
				Try
					' The CASE maps ID_Level 1 to 1 and any other level to 0, so only main
					' warehouses give True.
					Using sqlCommand As New SQLClient.SQLCommand("SELECT CASE WHEN ID_Level = 1 THEN 1 ELSE 0 END from PROVOZOVNY_CIS_Sklady with (nolock) WHERE ID=" & ID)

						Return sqlCommand.ScalarInt32 > 0

					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Get
		End Property

		''' <summary>
		''' Vraci ID Strediska kam patri zadany sklad, nebo jeho hlavni sklad
		''' </summary>
		''' <param name="IDSklad"></param>
		''' <returns></returns>
		Public Shared ReadOnly Property IDStredisko(ByVal IDSklad As Integer) As Integer
			Get
				Try
					' Picks the warehouse whose ID_Stredisko is read: the warehouse itself when
					' its ID_Level is 1, otherwise its ID_Parent, with isnull turning a missing
					' value into -1. For example, sub-warehouse 12 with ID_Parent 5 returns the
					' branch of warehouse 5.
					Using sqlCommand As New SQLClient.SQLCommand("SELECT ID_Stredisko FROM	PROVOZOVNY_CIS_Sklady " & "WHERE	ID= isnull((" & "CASE WHEN (SELECT ID_Level FROM PROVOZOVNY_CIS_Sklady with (nolock) WHERE ID=" & IDSklad & ")=1 " & "THEN  " & IDSklad & " " & "ELSE (SELECT ID_Parent FROM PROVOZOVNY_CIS_Sklady with (nolock) WHERE ID=" & IDSklad & ") " & "END),-1) ")
						Dim ID As Integer = sqlCommand.ScalarInt32
						' A result of 0 is mapped to -1, so it comes back the same as the error
						' path.
						If ID = 0 Then ID = -1
						Return ID

					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return -1
				End Try
			End Get
		End Property

		Public Shared ReadOnly Property IDHlavniSkladStrediska(ByVal IDStredisko As Integer) As Integer
			Get
				Try
					' Looks for a level-1 warehouse of the branch. Without an ORDER BY, the SQL
					' does not fix which one the scalar comes from when several match.
					Using sqlCommand As New SQLClient.SQLCommand("SELECT ID FROM PROVOZOVNY_CIS_Sklady with (nolock) WHERE " & "ID_Level=1 AND ID_Stredisko=" & IDStredisko)
						Dim ID As Integer = sqlCommand.ScalarInt32
						' Maps 0 to -1, as IDStredisko does.
						If ID = 0 Then ID = -1
						Return ID

					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return -1
				End Try
			End Get
		End Property

		Public Shared ReadOnly Property IDHlavniSkladPodskladu(ByVal IDPodsklad As Integer) As Integer
			Get
				Try
					' A warehouse whose ID_Parent is -1 is its own main warehouse, so 5 gives 5,
					' while a sub-warehouse 12 with parent 5 also gives 5. Unlike the other ID
					' lookups, an error here returns 0 and not -1.
					Using sqlCommand As New SQLClient.SQLCommand("SELECT CASE WHEN ID_Parent = -1 THEN ID ELSE ID_Parent END from PROVOZOVNY_CIS_Sklady with (nolock) WHERE ID=" & IDPodsklad)
						Return sqlCommand.ScalarInt32

					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return 0
				End Try
			End Get
		End Property

	#End Region

	#Region "Functions"

		''' <summary>
		''' Povolení pøístupu Støediska ke skladùm
		''' </summary>
		''' <param name="IDSklad"></param>
		''' <param name="IDStredisko"></param>
		Public Shared Sub PovolitPristupStrediska(ByVal IDSklad As Integer, ByVal IDStredisko As Integer)
			Try
				' Table.AddRow runs while this command text is built, so the access check
				' comes first.
				' Keeps a branch and warehouse pair from getting a second link row.
				If Not MaPristupStredisko(IDStredisko, IDSklad) Then
					' The ID returned by Table.AddRow picks the row that this UPDATE fills with
					' the branch and warehouse IDs. The MaPristupStredisko call above swaps the
					' arguments to match its branch-first order.
					Using sqlCommand As New SQLClient.SQLCommand("UPDATE PROVOZOVNY_Strediska_Sklady " & "SET ID_Stredisko=" & IDStredisko & ", " & "ID_Sklad=" & IDSklad & " " & "WHERE ID=" & Table.AddRow("PROVOZOVNY_Strediska_Sklady"))
						sqlCommand.ExecuteNonQuery()
					End Using
				End If
			Catch ex As Exception
				Logger.LogEx(ex, MethodBase.GetCurrentMethod)
			End Try
		End Sub
		''' <summary>
		''' Vytvoreni noveho skladu
		''' </summary>
		''' <param name="No">cislo skladu</param>
		''' <param name="Name">nazev skladu</param>
		''' <returns>ID noveho skladu nebo -1 pri chybe</returns>
		Public Shared Function Create(ByVal No As String, ByVal Name As String, ByVal IDBranch As Integer) As Integer
			Try
				' The row is reserved first through Table.AddRow and then filled by one UPDATE
				' keyed on that ID. A new warehouse is always a main one (ID_Level 1, ID_Parent
				' -1) and belongs to IDBranch and the session's ID_Provozovna.
				Dim ID As Integer = Table.AddRow("PROVOZOVNY_CIS_Sklady")
				Using sqlCommand As New SQLClient.SQLCommand

					' Text values pass through CorrectSQLString before they are quoted, Popis and
					' NameEshop are written from empty strings, and the remaining columns get
					' fixed starting values.
					sqlCommand.CommandText = "UPDATE         PROVOZOVNY_CIS_Sklady " _
					& "SET            Name='" & SQLClient.Utils.Strings.CorrectSQLString(Name, 100) & "', " _
					& "               Number='" & SQLClient.Utils.Strings.CorrectSQLString(No, 50) & "', " _
					& "               Popis='" & SQLClient.Utils.Strings.CorrectSQLString("", 500) & "', " _
					& "               NameEshop='" & SQLClient.Utils.Strings.CorrectSQLString("", 30) & "', " _
					& "               ID_Level= 1 , " _
					& "               ID_Parent= -1 , " _
					& "               ID_Provozovna= " & Session.Info.IDProvozovna & ", " _
					& "               ID_Stredisko=" & IDBranch & ", " _
					& "               EshopView=" & 1 & ", " _
					& "               EshopFictiveStateShow=" & 0 & ", " _
					& "               EshopFictiveState=" & 0 & ", " _
					& "				FULLEDI_AutoPrint=" & 0 & ", " _
					& "				FULLEDI_AutoPrintStation='" & 0 & "', " _
					& "				FULLEDI_AutoPrintSpecIDReport=" & -1 & ", " _
					& "               WhsExpeditionTerminal=" & 0 & ", " _
					& "               WhsExpeditionPrinter=" & 0 & ", " _
					& "               AutoPrepare=" & 0 & ", " _
					& "               WhsLocationSystem=" & -1 & ", " _
					& "               WhsLocationLevel=" & 0 & " " _
					& "WHERE          ID=" & ID

					sqlCommand.ExecuteNonQuery()
				End Using
				Return ID
			Catch ex As Exception
				Logger.LogEx(ex, MethodBase.GetCurrentMethod)
				Return -1
			End Try
		End Function

		Public Shared Function ListOfWarehouse(ByVal HeadOnly As Boolean) As List(Of Integer)
			Dim List As New List(Of Integer)
			Try
				Using sqlCommand As New SQLClient.SQLCommand
					Dim sqlReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
					' Archived rows (Archivace not 0, with NULL counted as 0) are excluded, and
					' HeadOnly also limits the result to level 1. A main warehouse sorts by its
					' own ID and a child by its parent's ID, then by level and Number, so main 5
					' comes first, then its child 12, then main 7.
					sqlCommand.CommandText = "
	SELECT		PROVOZOVNY_CIS_Sklady.ID, 
				PROVOZOVNY_CIS_Sklady.Archivace, 
				PROVOZOVNY_CIS_Sklady.Locked, 
				PROVOZOVNY_CIS_Sklady.ID_Level, 
				PROVOZOVNY_CIS_Sklady.ID_Provozovna, 
				PROVOZOVNY_CIS_Sklady.Number, 
				PROVOZOVNY_CIS_Sklady.Name  
	FROM		PROVOZOVNY_CIS_Sklady		with (nolock)  
	WHERE		isnull(Archivace,0)=0 " & If(HeadOnly, " AND PROVOZOVNY_CIS_Sklady.ID_Level=1 ", "") & " 
	ORDER BY	CASE WHEN ID_Level=1 THEN ID ELSE ID_Parent END, ID_Level, Number "
					sqlReader = sqlCommand.ExecuteReader()

					While sqlReader.Read
						' IDs already seen are skipped. Because List is returned after the Try, an
						' error yields the IDs read so far.
						If Not List.Contains(sqlReader("ID").ToString.ToInt32) Then
							List.Add(sqlReader("ID").ToString.ToInt32)
						End If
					End While
					sqlReader.Close()
				End Using
			Catch ex As Exception
				Logger.LogEx(ex, MethodBase.GetCurrentMethod)
			End Try
			Return List
		End Function
		''' <summary>
		''' seznam skladu ID ; Nazev
		''' </summary>
		''' <param name="HeadOnly"></param>
		''' <returns></returns>
		Public Shared Function ListOfWarehouseWithNames(ByVal HeadOnly As Boolean, ByVal WithNumber As Boolean, ByVal Indented As Boolean) As Dictionary(Of Integer, String)
			Dim List As New Dictionary(Of Integer, String)
			Try
				Using sqlCommand As New SQLClient.SQLCommand
					Dim sqlReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
					sqlCommand.CommandText = "
	SELECT		PROVOZOVNY_CIS_Sklady.ID, 
				PROVOZOVNY_CIS_Sklady.Archivace, 
				PROVOZOVNY_CIS_Sklady.Locked, 
				PROVOZOVNY_CIS_Sklady.ID_Level, 
				PROVOZOVNY_CIS_Sklady.ID_Provozovna, 
				PROVOZOVNY_CIS_Sklady.Number, 
				PROVOZOVNY_CIS_Sklady.Name  
	FROM		PROVOZOVNY_CIS_Sklady		with (nolock) 
	WHERE		isnull(Archivace,0)=0 " & If(HeadOnly, " AND PROVOZOVNY_CIS_Sklady.ID_Level=1 ", "") & " 
	ORDER BY	CASE WHEN ID_Level=1 THEN ID ELSE ID_Parent END, ID_Level, Number "
					sqlReader = sqlCommand.ExecuteReader()

					While sqlReader.Read
						' Each value is built from an optional indent, an optional "(Number) " and
						' the trimmed Name. With Indented, level-2 rows get three leading spaces,
						' so child 12 numbered 02 and named Back becomes "   (02) Back". Unlike
						' Name, no " - " separator is used.
						If Not List.ContainsKey(sqlReader("ID").ToString.ToInt32) Then _
								List.Add(sqlReader("ID").ToString.ToInt32,
									   If(Indented, If(sqlReader("ID_Level").ToString.ToInt32 = 2, "   ", "") & "", "") &
										 If(WithNumber, "(" & sqlReader("Number").ToString.Trim & ") ", "") &
										sqlReader("Name").ToString.Trim)
					End While
					sqlReader.Close()
				End Using
			Catch ex As Exception
				Logger.LogEx(ex, MethodBase.GetCurrentMethod)
			End Try
			Return List
		End Function
	#End Region
	End Class
End Namespace
