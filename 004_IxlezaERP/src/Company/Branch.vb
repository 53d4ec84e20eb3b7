' Reads branch records from PROVOZOVNY_CIS_Strediska and the link table
' PROVOZOVNY_PripojeneStrediska through static read-only properties, and each property opens its
' own SQLCommand. The two company-wide ID lists skip IDs of 0 or below and are ordered by Number.
' BranchListOfCompany relies on SamostatnaFirma and the session's current branch to choose between
' a one-item list and the shared set. Every property logs an error with Logger.LogEx and then
' returns a fallback value (an empty list, an empty string or False) instead of throwing.
Imports System.Data.Common
Imports System.Reflection
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.FileIO
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.Windows.Controls

Namespace Company
	Public Class Branch
		''' <summary>
		''' The list is filled row by row from the reader. On a query error the list filled so far
		''' is returned as it stands, so the caller cannot tell a failure from a shorter result.
		''' </summary>
		Public Shared ReadOnly Property BranchListAll As List(Of Integer)
			Get
				Dim value As New List(Of Integer)
				Try
					Using sqlCommand As New SQLClient.SQLCommand()

						Dim sqlReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
						sqlCommand.CommandText = "SELECT ID FROM PROVOZOVNY_CIS_Strediska with (nolock) where ID > 0 order by Number "
						sqlReader = sqlCommand.ExecuteReader()

						While sqlReader.Read()
							value.Add(CInt(sqlReader("ID")))
						End While
					End Using
					Return value
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return value

				End Try
			End Get
		End Property

		Public Shared ReadOnly Property BranchListOfCompany As List(Of Integer)
			Get
				Dim value As New List(Of Integer)
				' When the session's branch has ADR_JinaFirma = 1, the result is that branch alone
				' and no query runs.
				If Branch.SamostatnaFirma(Session.Info.IDStredisko) Then
					value.Add(Session.Info.IDStredisko)
					Return value
				End If

				Try
					Using sqlCommand As New SQLClient.SQLCommand()

						Dim sqlReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
						' Otherwise the result is every branch whose ADR_JinaFirma is 0 or NULL,
						' plus the session's own branch. For example, with branches 1, 2 and 3,
						' only 3 flagged and the session on 1, the result holds 1 and 2.
						sqlCommand.CommandText = "SELECT ID FROM PROVOZOVNY_CIS_Strediska with (nolock) where ID > 0 " & $"and (isnull(ADR_JinaFirma,0)=0 OR ID={Session.Info.IDStredisko})  " & "order by Number "
						sqlReader = sqlCommand.ExecuteReader()

						While sqlReader.Read()
							value.Add(CInt(sqlReader("ID")))
						End While
					End Using
					Return value
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return value

				End Try
			End Get
		End Property

		Public Shared ReadOnly Property BranchListConnected(ByVal IDBranch As Integer) As List(Of Integer)
			Get
				Dim value As New List(Of Integer)
				Try
					Using sqlCommand As New SQLClient.SQLCommand()

						Dim sqlReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
						sqlCommand.CommandText = "SELECT ID_Stredisko_Pripojene FROM PROVOZOVNY_PripojeneStrediska with (nolock) where ID_Stredisko = " & IDBranch
						sqlReader = sqlCommand.ExecuteReader()

						While sqlReader.Read()
							' Repeated link rows are dropped, keeping the first occurrence. The
							' list is empty when IDBranch has no links.
							If Not value.Contains(CInt(sqlReader("ID_Stredisko_Pripojene"))) Then
								value.Add(CInt(sqlReader("ID_Stredisko_Pripojene")))
							End If
						End While
					End Using
					Return value
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return value

				End Try
			End Get
		End Property

		''' <summary>
		''' Název pøíslušné provozovny / støediska
		''' </summary>
		''' <param name="ID"></param>
		''' <returns></returns>
		Public Shared ReadOnly Property Nazev(ByVal ID As Integer, Optional WithNumber As Boolean = True) As String
			Get
				Try
					Using sqlCommand As New SQLClient.SQLCommand()

						Dim sqlReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
						sqlCommand.CommandText = "SELECT Number,Nazev from PROVOZOVNY_CIS_Strediska with (nolock) where ID=" & ID
						sqlReader = sqlCommand.ExecuteReader()
						If sqlReader.Read Then
							' With WithNumber the result is "(Number) - Nazev", both parts
							' trimmed, so Number " 01 " and Nazev "Main" give "(01) - Main".
							If WithNumber Then Return "(" & sqlReader("Number").ToString.Trim & ") - " & sqlReader("Nazev").ToString.Trim Else Return sqlReader("Nazev").ToString.Trim
						Else
							' An unknown ID yields the translated placeholder, while a query error
							' yields an empty string.
							Return Translation.Translator.TranslateObject("(nenastaveno)")
						End If
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Get
		End Property
		''' <summary>
		''' Èíslo pøíslušné provozovny / støediska
		''' </summary>
		''' <param name="IDStredisko"></param>
		''' <returns></returns>
		Public Shared ReadOnly Property CisloStrediska(ByVal IDStredisko As Integer) As String
			Get
				Try
					Using sqlCommand As New SQLClient.SQLCommand()
						sqlCommand.CommandText = "SELECT Number FROM PROVOZOVNY_CIS_Strediska with (nolock) where ID = " & IDStredisko
						Return sqlCommand.ScalarString.Trim
					End Using

				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return ""
				End Try
			End Get
		End Property

		Public Shared ReadOnly Property SamostatnaFirma(ByVal IDStredisko As Integer) As Boolean
			Get
				'Vraci pri true, ze pobocka je samostatna firma, kdy ma vlastni VS modul s vlastnimi ciselnymi radami
				Try
					Using sqlCommand As New SQLClient.SQLCommand
						sqlCommand.CommandText = "SELECT ADR_JinaFirma FROM PROVOZOVNY_CIS_Strediska with (nolock) where ID = " & IDStredisko
						' Only an ADR_JinaFirma value of exactly 1 counts. A failed query gives
						' False, the same answer as an unflagged branch.
						Return sqlCommand.ScalarInt32 = 1

					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Get
		End Property
	End Class


End Namespace
