' Keeps the company seat's country in column ADR_IDStat of GLOBAL_SidloFirmy, and Country turns
' the stored ID into a CountryInfo through CountryList on every read.
Imports System.Dynamic
Imports System.Reflection
Imports Microsoft.Data.SqlClient
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.SQLClient
Imports CountryList = Ixleza.ERP.Culture.CountryList

Namespace Company

	Public Class Headquarters

	#Region ""

		Public Shared ReadOnly Property Country As CountryInfo
			Get
				Return CountryList.GetInfo(IDCountry)
			End Get
		End Property

		Public Shared Property IDCountry As Integer
			Get
				Using sqlcommand As New SQLClient.SQLCommand("SELECT ADR_IDStat " & " FROM GLOBAL_SidloFirmy with (nolock) ")
					' There is no Try here, so a read error reaches the caller, including callers
					' of Country; the setter instead logs the error and swallows it.
					Return sqlcommand.ScalarInt32(-1)

				End Using
			End Get
			Set
				Try
					' With no WHERE clause, every row of the table gets the new value.
					Using sqlcommand As New SQLClient.SQLCommand("UPDATE GLOBAL_SidloFirmy SET ADR_IDStat=" & Value)
						sqlcommand.ExecuteNonQuery()
					End Using
				Catch ex As Exception
					Logger.LogEx(ex, MethodBase.GetCurrentMethod)

				End Try
			End Set
		End Property


	#End Region
	End Class
End Namespace
