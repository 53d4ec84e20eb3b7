' Runs a keyword search over the full-text catalog and returns matching product group IDs. Each
' keyword is normalised according to its language's charset and turned into a SELECT that matches
' the hash of the keyword or of its reversed text. The selects are joined with INTERSECT, so a
' record must match every keyword. The combined query is then limited, joined to non-archived
' products, optionally filtered by stock in one warehouse and by e-shop visibility, and run. The
' outcome is wrapped in a SearchResult that carries either the IDs or the error text.
Imports System.ComponentModel
Imports Ixleza.ElvaLia

Namespace Catalogs.Fulltext

	Public Class Engine
		Inherits NSCore.Catalogs.Fulltext.Engine

		''' <summary>
		''' Supported languages and the default language are both read from configuration on each
		''' access.
		''' </summary>
		<Browsable(False)>
		Public ReadOnly Property SupportedLanguages As List(Of NSCore.Culture.Languages)
			Get
				Return Config.Configuration(Of Config.[Global].Catalogs.FullText).O.SupportedLanguages
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property DefaultLanguage As NSCore.Culture.Languages
			Get
				Return Config.Configuration(Of Config.[Global].Catalogs.FullText).O.DefaultLanguage
			End Get
		End Property

		Public Function Search(ByVal Language As NSCore.Culture.Languages, ByVal Text As String, ByVal OnlyOnStock As Boolean, ByVal OnlyOnStockIDWhs As Integer) As SearchResult
			' This overload passes LimitRecords = 0, which means no TOP clause, and
			' ShowHiddenOnEshop = True.
			Return Search(Language, Text, 0, OnlyOnStock, OnlyOnStockIDWhs, True)
		End Function

		Public Function Search(ByVal Language As NSCore.Culture.Languages, ByVal Text As String, ByVal LimitRecords As Integer, ByVal OnlyOnStock As Boolean, ByVal OnlyOnStockIDWhs As Integer, ByVal ShowHiddenOnEshop As Boolean) As SearchResult
			Try
				' An unsupported language falls back to the configured default before its charset
				' is looked up.
				If Not SupportedLanguages.Contains(Language) Then Language = DefaultLanguage

				Dim aKeyWords = PrepareKeyWords(Text),
						sSQL As String = ""
				For Each Keyword As String In aKeyWords
					If Keyword.Length > 0 Then
						Dim sNx As String = ""
						' A charset other than Ansi or Unicode leaves sNx empty, so the keyword is
						' skipped at the Continue below.
						Select Case New ERP.Culture.Language(Language).Charset
							Case NSCore.Culture.Charsets.Ansi
								sNx = Keyword.NxNormalize
								Exit Select
							Case NSCore.Culture.Charsets.Unicode
								sNx = Keyword
								Exit Select
						End Select
						If sNx.Length = 0 Then Continue For
						' Single quotes are doubled because both forms are placed inside SQL
						' string literals passed to dbo.fn_Hash. Both forms are upper-cased at
						' that point.
						Dim s As String = sNx.Replace("'", "''"),
								sR As String = sNx.Reverse().Replace("'", "''")

						' Example: "red cable" produces two SELECTs joined by INTERSECT, so only
						' records found for both words remain.
						If sSQL.Length > 0 Then sSQL &= "INTERSECT " & vbCrLf
						' MultiLanguageSupported runs its schema query again for every keyword.
						' When the IDLanguage column exists, the catalog is also filtered by the
						' language number.
						If MultiLanguageSupported Then
							sSQL &=
								" SELECT	DISTINCT 
		FT.IDRecord
	FROM	
		GLOBAL_FullTextCatalog FTC
		JOIN 
		GLOBAL_FullTextindex FT
		ON FTC.IDFullItem = FT.IDFulltext
	WHERE	
		FTC.IDLanguage = " & CInt(Language) & " AND
       (
		   FTC.TextNormal = dbo.fn_Hash('" & s.ToUpper & "')  OR 
		   FTC.TextInverted = dbo.fn_Hash('" & sR.ToUpper & "')
           ) "
						Else
							sSQL &=
								" SELECT	DISTINCT 
		FT.IDRecord
	FROM	
		GLOBAL_FullTextCatalog FTC
		JOIN 
		GLOBAL_FullTextindex FT
		ON FTC.IDFullItem = FT.IDFulltext
	WHERE	
		FTC.TextNormal = dbo.fn_Hash('" & s.ToUpper & "')  OR 
		   FTC.TextInverted = dbo.fn_Hash('" & sR.ToUpper & "')
       "
						End If
					End If
				Next

				' Example: LimitRecords 50 produces "SELECT TOP 50". Zero or a negative value
				' returns every match.
				If LimitRecords > 0 Then
					sSQL = "SELECT TOP " & LimitRecords & " IDRecord FROM (" & sSQL & ") DTBL "
				Else
					sSQL = "SELECT  IDRecord FROM (" & sSQL & ") DTBL "
				End If
				sSQL &= vbCrLf & vbTab & "JOIN "
				sSQL &= vbCrLf & vbTab & "SKLAD_Produkty Skupiny with (nolock) "
				sSQL &= vbCrLf & vbTab & "ON DTBL.IDRecord = Skupiny.ID "
				sSQL &= vbCrLf & vbTab & "AND Skupiny.Archivace = 0 "

				If OnlyOnStock Then
					sSQL &= vbCrLf & vbTab & "LEFT JOIN "
					' The stock subquery sums MJ_FIFO from the chosen warehouse over level-2
					' products, grouped by their ID_Parent, giving each group the total stock of
					' its child products. Products without a stock card count as 0.0.
					sSQL &= vbCrLf & vbTab & "(SELECT Sum(MJ_FIFO) as Skladem , ID_Skupina FROM (SELECT isnull(SKLAD_Karty.MJ_FIFO,0.0) as MJ_FIFO , SKLAD_Produkty.ID_Parent as ID_Skupina FROM SKLAD_Produkty with (nolock) LEFT JOIN (SELECT MJ_FIFO, ID_Produkt FROM SKLAD_Karty with (nolock) WHERE SKLAD_Karty.ID_Sklad=" & OnlyOnStockIDWhs & ") SKLAD_Karty ON SKLAD_Produkty.ID=SKLAD_Karty.ID_Produkt WHERE SKLAD_Produkty.ID_Level=2) SKLAD_Karty GROUP BY ID_Skupina) SkladSkupiny "
					sSQL &= vbCrLf & vbTab & "ON DTBL.IDRecord = SkladSkupiny.ID_Skupina "
				End If

				' When stock is required, groups missing from the stock subquery have a NULL
				' Skladem and fail the "> 0" test. Hidden items are excluded by keeping only
				' level-1 rows with eshop_hide = 0. Showing hidden items without a stock filter
				' adds no WHERE clause at all.
				If Not ShowHiddenOnEshop And OnlyOnStock Then
					sSQL &= vbCrLf & "WHERE	Skupiny.ID_Level = 1 AND Skupiny.eshop_hide = 0 AND SkladSkupiny.Skladem > 0  "
				ElseIf ShowHiddenOnEshop And OnlyOnStock Then
					sSQL &= vbCrLf & "WHERE	SkladSkupiny.Skladem > 0  "
				ElseIf Not ShowHiddenOnEshop And Not OnlyOnStock Then
					sSQL &= vbCrLf & "WHERE	Skupiny.ID_Level = 1 AND Skupiny.eshop_hide = 0  "
				ElseIf ShowHiddenOnEshop And Not OnlyOnStock Then
					sSQL &= vbCrLf & "   "
				End If


				Dim aIDs As List(Of Integer)
				Using SQL As New SQLClient.SQLCommand(sSQL)
					aIDs = SQL.ExecuteList("IDRecord")
				End Using
				' RecordsUnlimited is set to 0 here; no separate unlimited count is computed.
				Return New SearchResult(aIDs, LimitRecords, 0)
			Catch ex As Exception
				' Any exception becomes an error result with the message text, and its ID list
				' stays empty.
				Return New SearchResult(ex.Message.ToString())
			End Try
		End Function
		Public ReadOnly Property MultiLanguageSupported As Boolean
			Get
				Try
					Using SQL As New SQLClient.SQLCommand
						' COL_LENGTH returns NULL when the column is missing, so the query gives 1
						' only when GLOBAL_FullTextCatalog has an IDLanguage column. Any failure
						' reports False.
						SQL.CommandText = "select  CASE WHEN COL_LENGTH('GLOBAL_FullTextCatalog','IDLanguage')  is null then 0 else 1 END"
						If SQL.ScalarInt32(0, 3) = 1 Then
							Return True
						Else
							Return False
						End If
					End Using
				Catch ex As Exception
					Return False
				End Try
			End Get
		End Property

		''' <summary>
		''' Holds either a successful list of IDs with the limit used, or an error flag and text.
		''' The error constructor leaves the ID list as a new empty list, so Records is 0 in that
		''' case.
		''' </summary>
		Public Class SearchResult
			Private iRecordsUnlimited As Integer = 0

			Public ReadOnly Property Records As Integer
				Get
					Return iIDs.Count
				End Get
			End Property

			Public ReadOnly Property RecordsUnlimited As Integer
				Get
					Return iRecordsUnlimited
				End Get
			End Property

			Private iIDs As New List(Of Integer)

			Public ReadOnly Property IDs As List(Of Integer)
				Get
					Return iIDs
				End Get
			End Property

			Private iLimitation As Integer = 0

			Public ReadOnly Property Limitation As Integer
				Get
					Return iLimitation
				End Get
			End Property


			Private iSearchError As Boolean = False

			Public ReadOnly Property SearchError As Boolean
				Get
					Return iSearchError
				End Get
			End Property

			Private iSearchErrorText As String = ""

			Public ReadOnly Property SearchErrorText As String
				Get
					Return iSearchErrorText
				End Get
			End Property


			Public Sub New(ByVal IDs As List(Of Integer), ByVal LimitRecords As Integer, ByVal UnlimitedRecordsCount As Integer)
				' The caller's list is stored by reference, so later changes to it show through
				' IDs and Records.
				iIDs = IDs
				iLimitation = LimitRecords
				iRecordsUnlimited = UnlimitedRecordsCount
			End Sub

			Public Sub New(ByVal ErrText As String)
				iSearchError = True
				iSearchErrorText = ErrText
			End Sub

			''' <summary>
			''' Example: IDs 3, 7 and 9 give "3, 7, 9". An empty list gives "-1", so the text is
			''' never empty.
			''' </summary>
			Public ReadOnly Property IdsToTable As String
				Get
					If IDs.Count > 0 Then
						Dim sIDS As String = ""
						For Each i As Integer In IDs
							If sIDS.Length > 0 Then sIDS &= ", "
							sIDS &= i
						Next
						Return sIDS
					Else
						Return "-1"
					End If
				End Get
			End Property
		End Class
	End Class
End Namespace
