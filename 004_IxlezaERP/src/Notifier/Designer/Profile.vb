' Reads, creates, deletes and saves notification profile versions across three tables:
' GLOBAL_Notifications_Versions holds name and archive flag, while GLOBAL_Notifications_Languages
' and GLOBAL_Notifications_Events hold the rows linked by VersionID. A built-in default version
' with ID -1 has no row in the versions table, yet its languages and events are read and written
' under VersionID -1 like any other. Loading fills a Profile and then calls the three private list
' loaders. Saving updates the version row, then syncs the child tables by deleting rows that are
' no longer listed and inserting the missing ones.
Imports System.Reflection
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Culture.Translation
Imports Ixleza.ERP.Options
Imports Ixleza.ERP.Forms
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Widgets
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.Culture

Namespace Notifier.Designer
Public Class Profile 
	#Region " Properties "

	''' <summary>
	''' -1 marks the default version; a Profile that failed to load or was not found also keeps this
	''' value.
	''' </summary>
	Public Property ID As Integer = -1
	Public Property Name As String = ""
	Public Property Archived As Boolean = False
	Public Property Languages As List(Of Languages) = New List(Of Languages)
	Public Property Events As List(Of NotificationEvents) = New List(Of NotificationEvents)
	''' <summary>
	''' Only events that are also in Events get a preset flag when saved; StoreEvents ignores
	''' entries that appear here alone.
	''' </summary>
	Public Property PresetEvents As List(Of NotificationEvents) = New List(Of NotificationEvents) 


	#End Region
	#Region " Methods "

	''' <summary>
	''' Results are keyed by ID, so the default entry (-1) sorts ahead of the stored versions. A
	''' stored row with ID -1 would make Add throw, and the catch then returns an empty list.
	''' </summary>
	Public Shared Function LoadVersions( ActiveOnly As Boolean, LoadLanguages As Boolean, LoadEvents As Boolean ) As SortedList( Of Integer, Profile )
		Try 
			Dim Versions As SortedList(Of Integer, Profile) = New SortedList(Of Integer, Profile)

			' Výchozí verze
			Dim v As Profile = New Profile
			With v
				.ID = -1
				' The default name is translated on every call rather than read from the database.
				.Name = Translator.TranslateObject( "(výchozí)" )
				.Archived = False
				If LoadLanguages Then
					.Languages = Profile.LoadLanguages( v.ID )
				End If
				If LoadEvents Then
					.Events = Profile.LoadEvents( v.ID )
					.PresetEvents = LoadPresetEvents( v.ID )
				End If
			End With
			Versions.Add( v.ID, v )

			Using SQL As SQLCommand = New SQLCommand
				' ActiveOnly filters only the database rows; the default entry is added whatever
				' the flag.
				SQL.CommandText = " " & vbCrLf & _
								vbTab & "SELECT" & vbTab & vbTab & "ID, " & vbCrLf & _
								vbTab & vbTab & vbTab & vbTab & "Name, " & vbCrLf & _
								vbTab & vbTab & vbTab & vbTab & "Archived " & vbCrLf & _
								vbTab & "FROM" & vbTab & vbTab & "GLOBAL_Notifications_Versions" & vbTab & vbTab & "with (nolock) " & vbCrLf & _
								vbTab & If( ActiveOnly, "WHERE Archived = 0" , "" )
				While SQL.Read
					v = New Profile
					v.ID = SQL.Reader("ID")
					v.Name = SQL.Reader("Name", "")
					' Archived goes through a string to Int32 and counts only when it equals 1; a
					' NULL value reads as 0, so it is false.
					v.Archived = SQL.Reader("Archived", 0 ).ToString.ToInt32 = 1
					If LoadLanguages Then
						v.Languages = Profile.LoadLanguages( v.ID )
					End If
					If LoadEvents Then
						v.Events = Profile.LoadEvents( v.ID )
						v.PresetEvents = LoadPresetEvents( v.ID )
					End If
					Versions.Add( v.ID, v )
				End While
			End Using

			Return Versions
		
		Catch ex As Exception 
			' Any failure discards everything read so far, the default entry included, and an
			' empty list is returned.
			Logger.LogEx( ex, MethodBase.GetCurrentMethod )
			Return New SortedList(Of Integer, Profile)
		End Try
	End Function

	''' <summary>
	''' Nacte detail verze
	''' </summary>
	Public Overloads Shared Function Load( ID As Integer ) As Profile 
		Try 
			Dim Version As Profile = New Profile
			' The default version never queries the versions table; only its child lists are
			' loaded.
			If ID = -1 Then
				Version.Name = Translator.TranslateObject( "(výchozí)" )
				Version.Archived = False
				Version.Languages = LoadLanguages( ID )
				Version.Events = LoadEvents( ID )
				Version.PresetEvents = LoadPresetEvents( ID )
			Else
				Using SQL As SQLCommand = New SQLCommand
					SQL.CommandText = " " & vbCrLf & _
									vbTab & "SELECT" & vbTab & vbTab & "ID, " & vbCrLf & _
									vbTab & vbTab & vbTab & vbTab & "Name, " & vbCrLf & _
									vbTab & vbTab & vbTab & vbTab & "Archived " & vbCrLf & _
									vbTab & "FROM" & vbTab & vbTab & "GLOBAL_Notifications_Versions" & vbTab & vbTab & "with (nolock) " & vbCrLf & _
									vbTab & "WHERE" & vbTab & vbTab & "ID = " & ID & " "
					' When no row matches, the new Profile comes back with ID -1, an empty name
					' and empty lists, so it looks like an unnamed default version.
					If SQL.Read Then
						Version.ID = SQL.Reader("ID")
						Version.Name = SQL.Reader("Name")
						Version.Archived = SQL.Reader("Archived", 0).ToString.ToInt32 = 1
						Version.Languages = LoadLanguages( ID )
						Version.Events = LoadEvents( ID ) 
						Version.PresetEvents = LoadPresetEvents( ID )
					End If
				End Using
			End If
			Return Version
		Catch ex As Exception 
			Logger.LogEx( ex, MethodBase.GetCurrentMethod )
			' On error the caller gets a blank Profile (ID -1) instead of an exception.
			Return New Profile
		End Try
	End Function

	Private Shared Function LoadLanguages( ID As Integer ) As List(Of Languages)
		Try 
			Dim Languages As List(Of Languages) = New List(Of Languages)
			Using SQL As SQLCommand = New SQLCommand
				SQL.CommandText = " " & vbCrLf & _
								vbTab & "SELECT" & vbTab & vbTab & "LanguageID " & vbCrLf & _
								vbTab & "FROM" & vbTab & vbTab & "GLOBAL_Notifications_Languages" & vbTab & vbTab & "with (nolock) " & vbCrLf & _
								vbTab & "WHERE" & vbTab & vbTab & "VersionID = " & ID & " "
				While SQL.Read
					' A NULL LanguageID is added as -1.
					Languages.Add( CInt(SQL.Reader("LanguageID", -1)) )
				End While
			End Using
			Return Languages
		Catch ex As Exception 
			Logger.LogEx( ex, MethodBase.GetCurrentMethod )
			Return New List(Of Languages)
		End Try
	End Function

	Private Shared Function LoadEvents( ID As Integer ) As List(Of NotificationEvents)
		Try 
			Dim Events As List(Of NotificationEvents) = New List(Of NotificationEvents)
			Using SQL As SQLCommand = New SQLCommand
				SQL.CommandText = " " & vbCrLf & _
								vbTab & "SELECT" & vbTab & vbTab & "EventID " & vbCrLf & _
								vbTab & "FROM" & vbTab & vbTab & "GLOBAL_Notifications_Events" & vbTab & vbTab & "with (nolock) " & vbCrLf & _
								vbTab & "WHERE" & vbTab & vbTab & "VersionID = " & ID & " "
				While SQL.Read
					Events.Add( CInt(SQL.Reader("EventID", -1)) )
				End While
			End Using
			Return Events
		Catch ex As Exception 
			Logger.LogEx( ex, MethodBase.GetCurrentMethod )
			Return New List(Of NotificationEvents)
		End Try
	End Function

	Private Shared Function LoadPresetEvents( ID As Integer ) As List(Of NotificationEvents)
		Try 
			Dim Events As List(Of NotificationEvents) = New List(Of NotificationEvents)
			Using SQL As SQLCommand = New SQLCommand
				' Same query as LoadEvents, limited to the rows flagged IsPreset = 1, so the
				' result is a subset of Events for the same version.
				SQL.CommandText = " " & vbCrLf & _
								vbTab & "SELECT" & vbTab & vbTab & "EventID " & vbCrLf & _
								vbTab & "FROM" & vbTab & vbTab & "GLOBAL_Notifications_Events" & vbTab & vbTab & "with (nolock) " & vbCrLf & _
								vbTab & "WHERE" & vbTab & vbTab & "VersionID = " & ID & " " & vbCrLf & _
								vbTab & vbTab & vbTab & "AND IsPreset = 1 "
				While SQL.Read
					Events.Add( CInt(SQL.Reader("EventID", -1)) )
				End While
			End Using
			Return Events
		Catch ex As Exception 
			Logger.LogEx( ex, MethodBase.GetCurrentMethod )
			Return New List(Of NotificationEvents)
		End Try
	End Function

	''' <summary>
	''' Vytvori prazdnou verzi
	''' </summary>
	Public Shared Function Create( ) As Profile
		Dim Version As Profile = New Profile
		' The ID comes from the value that Table.AddRow returns for the versions table. Name,
		' Archived and the lists keep their defaults until Save is called.
		Version.ID = CInt(Table.AddRow("GLOBAL_Notifications_Versions"))
		Return Version
	End Function

	''' <summary>
	''' Smaze verzi podle ID 
	''' </summary>
	Public Shared Function Delete( ID As Integer ) As Boolean
		Try 
			Using SQL As SQLCommand = New SQLCommand
				Dim Query As String = ""
				' The three deletes go to the server as a single batch. For ID -1 the versions
				' delete matches nothing, but the default version's language and event rows are
				' removed.
				Query &= vbCrLf & " DELETE GLOBAL_Notifications_Versions WHERE ID=" & ID & " "
				Query &= vbCrLf & " DELETE GLOBAL_Notifications_Languages WHERE VersionID=" & ID & " "
				Query &= vbCrLf & " DELETE GLOBAL_Notifications_Events WHERE VersionID=" & ID & " "

				SQL.CommandText = Query
				SQL.ExecuteNonQuery()
			End Using
			Return True
		Catch ex As Exception	
			Logger.LogEx( ex, MethodBase.GetCurrentMethod )
			Return false
		End Try
	End Function

	Public Sub Save( )
		' Instance shortcut for the shared Save.
		Save( Me )
	End Sub

	''' <summary>
	''' Ulozi detail verze 
	''' </summary>
	Public Shared Sub Save( Version As Profile )
		Try 
			Using SQL As SQLCommand = New SQLCommand
				' For ID -1 this UPDATE changes no rows, yet the languages and events below are
				' still stored under VersionID -1.
				SQL.CommandText = " " & vbCrLf & _
								vbTab & "UPDATE" & vbTab & vbTab & "GLOBAL_Notifications_Versions " & vbCrLf & _
								vbTab & "SET" & vbTab & vbTab & vbTab & "Name = @Name, " & vbCrLf & _
								vbTab & vbTab & vbTab & vbTab & "Archived = @Archived " & vbCrLf & _
								vbTab & "WHERE" & vbTab & vbTab & "ID = " & Version.ID & " " & vbCrLf & _
								vbTab & " "

				SQL.AddParameter("@Name", SqlDbType.NVarChar, Version.Name)
				SQL.AddParameter("@Archived", SqlDbType.Int, If(Version.Archived, 1, 0))
				SQL.ExecuteNonQuery()

				' These run after the version row is updated. Both catch and log their own errors,
				' so a failure in them does not reach the rethrow below.
				StoreLanguages( Version.ID, Version.Languages )
				StoreEvents( Version.ID, Version.Events, Version.PresetEvents )
			End Using
		Catch ex As Exception 
			Logger.LogEx( ex, MethodBase.GetCurrentMethod )
			' Unlike the loaders, errors from the UPDATE are passed on to the caller after
			' logging.
			Throw
		End Try
	End Sub

	Private Shared Sub StoreLanguages( VersionID As Integer, Languages As List(Of Languages) )
		Try 
			Using SQL As SQLCommand = New SQLCommand
				' Seznam zpusobilych Languages
				Dim ValidLanguages As String = ""
				For Each c As Languages In Languages
					' Builds a comma list of IDs; for languages 3 and 5 the result is "3,5".
					ValidLanguages &= If( ValidLanguages.Length <> 0 , "," & CInt(c), CInt(c) & "" )
				Next
				' For an empty list, "-1" keeps NOT IN () valid SQL, and the delete then removes
				' every language row of the version.
				If ValidLanguages.Length = 0 Then	ValidLanguages = "-1"

				' The delete and one insert per language are sent as one batch. When a language is
				' listed twice, the second IF NOT EXISTS sees the row the first one inserted, so
				' no duplicate row is added.
				SQL.CommandText = vbTab & "DELETE FROM GLOBAL_Notifications_Languages WHERE VersionID = " & VersionID & " AND LanguageID NOT IN (" & ValidLanguages & ") "
				For Each c As Languages in Languages
					SQL.CommandText &= " " & vbCrLf & _
									vbTab & "IF NOT EXISTS( SELECT * FROM GLOBAL_Notifications_Languages" & vbTab & "with (nolock) WHERE VersionID = " & VersionID & " AND LanguageID = " & CInt(c) & " ) " & vbCrLf & _
									vbTab & vbTab & "BEGIN " & vbCrLf & _
									vbTab & vbTab & vbTab & "INSERT INTO GLOBAL_Notifications_Languages (VersionID, LanguageID) " & vbCrLf & _
									vbTab & vbTab & vbTab & "VALUES (" & VersionID & ", " & CInt(c) & ") " & vbCrLf & _
									vbTab & vbTab & "END " & vbCrLf & _
									vbTab & " "
				Next
				SQL.ExecuteNonQuery()
			End Using
		Catch ex As Exception 
			Logger.LogEx( ex, MethodBase.GetCurrentMethod )
		End Try
	End Sub

	Private Shared Sub StoreEvents( VersionID As Integer, Events As List(Of NotificationEvents), PresetEvents As List(Of NotificationEvents) )
		Try 
			Using SQL As SQLCommand = New SQLCommand
				' Seznam zpusobilych Events
				Dim ValidEvents As String = ""
				For Each c As NotificationEvents In Events
					ValidEvents &= If( ValidEvents.Length <> 0 , "," & CInt(c), CInt(c) & "" )
				Next
				' Same fallback as for languages: with no events, every event row of the version
				' is deleted.
				If ValidEvents.Length = 0 Then	ValidEvents = "-1"

				' Events missing from the list are deleted, whatever their preset flag.
				SQL.CommandText = vbTab & "DELETE FROM GLOBAL_Notifications_Events WHERE VersionID = " & VersionID & " AND EventID NOT IN (" & ValidEvents & ") "
				For Each c As NotificationEvents In Events
					SQL.CommandText &= " " & vbCrLf & _
									vbTab & "IF NOT EXISTS( SELECT * FROM GLOBAL_Notifications_Events" & vbTab & "with (nolock) WHERE VersionID = " & VersionID & " AND EventID = " & CInt(c) & " ) " & vbCrLf & _
									vbTab & vbTab & "BEGIN " & vbCrLf & _
									vbTab & vbTab & vbTab & "INSERT INTO GLOBAL_Notifications_Events (VersionID, EventID, IsPreset) " & vbCrLf & _
									vbTab & vbTab & vbTab & "VALUES (" & VersionID & ", " & CInt(c) & ", " & If( PresetEvents.Contains(c), 1, 0 ) & ") " & vbCrLf & _
									vbTab & vbTab & "END " & vbCrLf & _
									vbTab & "ELSE " & vbCrLf & _
									vbTab & vbTab & "BEGIN " & vbCrLf & _
									vbTab & vbTab & vbTab & "UPDATE" & vbTab & vbTab & "GLOBAL_Notifications_Events " & vbCrLf & _
									vbTab & vbTab & vbTab & "SET" & vbTab & vbTab & vbTab & "IsPreset = " & If( PresetEvents.Contains(c), 1, 0 ) & vbTab & " " & vbCrLf & _
									vbTab & vbTab & vbTab & "WHERE" & vbTab & vbTab & "VersionID = " & VersionID & " AND EventID = " & CInt(c) & " " & vbCrLf & _
									vbTab & vbTab & "END " & vbCrLf & _
									vbTab & " "
				Next
				SQL.ExecuteNonQuery()
			End Using
		Catch ex As Exception 
			' Errors are logged and swallowed, so Save carries on as if the events were stored.
			Logger.LogEx( ex, MethodBase.GetCurrentMethod )
		End Try
	End Sub

	#End Region
End Class
End Namespace
