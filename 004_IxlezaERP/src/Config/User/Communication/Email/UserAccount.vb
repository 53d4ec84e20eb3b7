' Provides SMTP account settings for a user in two forms, both deriving from the SMTP class.
' UserAccount reads and writes each setting directly in GLOBAL_Setting_User by a fixed SET_ID and
' the user's ID, so every get runs a query and every set runs an update, with no local copy.
' UserAccountAdditional loads one row of UZIVATELE_EmailoveUcty in its constructor and afterwards
' works only on fields in memory. UserAccount connects the two by listing the user's extra
' accounts and building a UserAccountAdditional for each.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Config.User.Communication.Email

	Public Class UserAccount
		Inherits Ixleza.ERP.Communication.Email.SMTP
		''' <summary>
		''' Starts at -1 and is set only by the constructor. Every query in this class filters on
		''' it.
		''' </summary>
		Private _IDuser As Integer = -1
		ReadOnly Property IDuser As Integer
			Get
				Return _IDuser
			End Get
		End Property

		Sub New(ByVal IDuser As Integer)
			_IDuser = IDuser
		End Sub

		''' <summary>
		''' Returns a new instance for the given user ID. No database access happens until a
		''' property is read.
		''' </summary>
		Public Shared Function O(IDUser As Integer) As UserAccount
			Return New UserAccount(IDUser)
		End Function


		Public Overrides Property SMTPServer As String
			Get
				' Returns the stored text with surrounding spaces removed. Each read goes to the
				' database again.
				Using cmd As New SQLCommand("SELECT SET_VALUE from GLOBAL_Setting_User with (nolock) where SET_ID=909910301 AND SET_IDUser=" & IDuser)
					Return cmd.ScalarString.Trim
				End Using
			End Get
			Set(value As String)
				' The UPDATE below changes only an existing row, so VerifySetID is called first
				' with this key, the user and the default text for the setting.
				_Obsolete.VerifySetID(909910301, IDuser, "")

				Using cmd As New SQLCommand()
					' The value is passed as an NVarChar parameter, and Nothing is written as an
					' empty string.
					cmd.CommandText = "UPDATE GLOBAL_Setting_User SET SET_VALUE=" & cmd.AddParameter("Value", SqlDbType.NVarChar, If(value, "")) & " where SET_ID=909910301 AND SET_IDUser=" & IDuser
					cmd.ExecuteNonQuery()
				End Using
			End Set
		End Property

		Public Overrides Property SMTPServerPort As Integer
			Get
				Using cmd As New SQLCommand("SELECT SET_VALUE from GLOBAL_Setting_User with (nolock) where SET_ID=909910302 AND SET_IDUser=" & IDuser)
					' The stored text is read back as an Int32.
					Return cmd.ScalarInt32()
				End Using
			End Get
			Set(value As Integer)
				' The default text here is "25", unlike the empty default of the string settings.
				_Obsolete.VerifySetID(909910302, IDuser, "25")
				' An Integer can only render as digits, so it is concatenated as a quoted literal
				' rather than passed as a parameter.
				Using cmd As New SQLCommand("UPDATE GLOBAL_Setting_User SET SET_VALUE='" & value & "' where SET_ID=909910302 AND SET_IDUser=" & IDuser)
					cmd.ExecuteNonQuery()
				End Using
			End Set
		End Property

		Public Overrides Property SMTPServerLogin As String
			Get
				Using cmd As New SQLCommand("SELECT SET_VALUE from GLOBAL_Setting_User with (nolock) where SET_ID=909910303 AND SET_IDUser=" & IDuser)
					Return cmd.ScalarString.Trim
				End Using
			End Get
			Set(value As String)
				_Obsolete.VerifySetID(909910303, IDuser, "")
				Using cmd As New SQLCommand()
					cmd.CommandText = "UPDATE GLOBAL_Setting_User SET SET_VALUE=" & cmd.AddParameter("Value", SqlDbType.NVarChar, If(value, "")) & " where SET_ID=909910303 AND SET_IDUser=" & IDuser
					cmd.ExecuteNonQuery()
				End Using
			End Set
		End Property

		Public Overrides Property SMTPServerPass As String
			Get
				Using cmd As New SQLCommand("SELECT SET_VALUE from GLOBAL_Setting_User with (nolock) where SET_ID=909910304 AND SET_IDUser=" & IDuser)
					Return cmd.ScalarString.Trim
				End Using
			End Get
			Set(value As String)
				_Obsolete.VerifySetID(909910304, IDuser, "")
				Using cmd As New SQLCommand()
					cmd.CommandText = "UPDATE GLOBAL_Setting_User SET SET_VALUE=" & cmd.AddParameter("Value", SqlDbType.NVarChar, If(value, "")) & " where SET_ID=909910304 AND SET_IDUser=" & IDuser
					cmd.ExecuteNonQuery()
				End Using
			End Set
		End Property


		Public Overrides Property SMTPServerMailFrom As String
			Get
				Using cmd As New SQLCommand("SELECT SET_VALUE from GLOBAL_Setting_User with (nolock) where SET_ID=909910305 AND SET_IDUser=" & IDuser)
					Return cmd.ScalarString.Trim
				End Using
			End Get
			Set(value As String)
				_Obsolete.VerifySetID(909910305, IDuser, "")
				Using cmd As New SQLCommand()
					cmd.CommandText = "UPDATE GLOBAL_Setting_User SET SET_VALUE=" & cmd.AddParameter("Value", SqlDbType.NVarChar, If(value, "")) & " where SET_ID=909910305 AND SET_IDUser=" & IDuser
					cmd.ExecuteNonQuery()
				End Using
			End Set
		End Property


		''' <summary>
		''' Stored as '1' or '0', and any other value reads as False. Unlike the string getters, a
		''' failing read is logged and also gives False instead of throwing.
		''' </summary>
		Public Overrides Property SMTPUseSSL As Boolean
			Get
				Try
					Using cmd As New SQLCommand("SELECT SET_VALUE from GLOBAL_Setting_User with (nolock) where SET_ID=909910306  AND SET_IDUser=" & IDuser)
						Return cmd.ScalarInt32() = 1
					End Using
				Catch ex As Exception
					Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return False
				End Try

			End Get
			Set(value As Boolean)
				_Obsolete.VerifySetID(909910306, IDuser, "0")
				' True is written as 1 and False as 0, which is the form the getter tests for.
				Using cmd As New SQLCommand("UPDATE GLOBAL_Setting_User SET SET_VALUE='" & If(value, 1, 0) & "' where SET_ID=909910306 AND SET_IDUser=" & IDuser)
					cmd.ExecuteNonQuery()
				End Using
			End Set
		End Property


		''' <summary>
		''' Uses the same storage and error rule as SMTPUseSSL, under its own key.
		''' </summary>
		Public Overrides Property SMTPStartTLS As Boolean
			Get
				Try
					Using cmd As New SQLCommand("SELECT SET_VALUE from GLOBAL_Setting_User with (nolock) where SET_ID=909910308  AND SET_IDUser=" & IDuser)
						Return cmd.ScalarInt32() = 1
					End Using
				Catch ex As Exception
					Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Get
			Set(value As Boolean)
				_Obsolete.VerifySetID(909910308, IDuser, "0")
				Using cmd As New SQLCommand("UPDATE GLOBAL_Setting_User SET SET_VALUE='" & If(value, 1, 0) & "' where SET_ID=909910308 AND SET_IDUser=" & IDuser)
					cmd.ExecuteNonQuery()
				End Using
			End Set
		End Property

		''' <summary>
		''' Builds a new dictionary on each read, keyed by account ID, with one
		''' UserAccountAdditional per row. Each of those runs its own query, so a user with three
		''' extra accounts costs four queries.
		''' </summary>
		Public ReadOnly Property AdditionalAccounts As Dictionary(Of Integer, UserAccountAdditional)
			Get
				Dim Result As New Dictionary(Of Integer, UserAccountAdditional)
				Try
					Using cmd As New SQLCommand
						Dim drLookupItem As Microsoft.Data.SqlClient.SqlDataReader = Nothing
						cmd.CommandText = "SELECT ID,Nazev FROM UZIVATELE_EmailoveUcty WITH (NOLOCK) WHERE IDUzivatel=" & IDuser
						drLookupItem = cmd.ExecuteReader
						Do While drLookupItem.Read
							' A repeated ID would make Add throw. The error is caught below, so
							' the caller gets the entries added up to that point.
							Result.Add(drLookupItem("ID").ToString.ToInt32, UserAccountAdditional.O(drLookupItem("ID").ToString.ToInt32))
						Loop
						drLookupItem.Close()
					End Using
				Catch ex As Exception
					' Errors are logged, and whatever was collected is returned, which may be an
					' empty dictionary.
					Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
				Return Result
			End Get

		End Property
		''' <summary>
		''' Loads the account by its ID alone through UserAccountAdditional.O, so the result does
		''' not depend on IDuser.
		''' </summary>
		ReadOnly Property AdditionalAccount(IDEmailAccount As Integer) As Ixleza.ERP.Communication.Email.SMTP
			Get
				Return UserAccountAdditional.O(IDEmailAccount)
			End Get
		End Property

	End Class


	Public Class UserAccountAdditional
		Inherits Ixleza.ERP.Communication.Email.SMTP

		Private _IDEmailAccount As Integer = -1
		ReadOnly Property IDEmailAccount As Integer
			Get
				Return _IDEmailAccount
			End Get
		End Property

		Private _IDUser As Integer = -1
		ReadOnly Property IDUser As Integer
			Get
				Return _IDUser
			End Get
		End Property

		''' <summary>
		''' Copies one account row into the backing fields. If no row matches or the query fails,
		''' the fields keep their initial values: empty strings, port 25, both flags False, and
		''' IDUser -1.
		''' </summary>
		Sub New(ByVal IDEmailAccount As Integer)

			Me._IDEmailAccount = IDEmailAccount
			Try
				Using cmd As New SQLCommand
					Dim drLookupItem As Microsoft.Data.SqlClient.SqlDataReader = Nothing
					cmd.CommandText = "SELECT * FROM UZIVATELE_EmailoveUcty with (nolock) WHERE ID=" & IDEmailAccount
					drLookupItem = cmd.ExecuteReader
					If drLookupItem.Read Then
						Me._IDUser = drLookupItem("IDUzivatel").ToString.ToInt32
						Me.iSMTPServer = drLookupItem("SMTPServer").ToString.Trim
						Me.iSMTPServerPort = drLookupItem("SMTPPort").ToString.ToInt32
						Me.iSMTPServerLogin = drLookupItem("SMTPLogin").ToString.Trim
						Me.iSMTPServerPass = drLookupItem("SMTPPass").ToString.Trim
						Me.iSMTPServerMailFrom = drLookupItem("SMTPMailFrom").ToString.Trim
						' Only a stored 1 turns the flag on; any other value gives False.
						Me.iSMTPUseSSL = If(drLookupItem("SMTPUseSSL").ToString.ToInt32 = 1, True, False)
						Me.iSMTPStartTLS = If(drLookupItem("SMTPStartTLS").ToString.ToInt32 = 1, True, False)
					End If
					drLookupItem.Close()
				End Using
			Catch ex As Exception
				Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
			End Try

		End Sub

		''' <summary>
		''' Each call constructs a new object and so runs the constructor query again.
		''' </summary>
		Public Shared Function O(IDEmailAccount As Integer) As UserAccountAdditional
			Return New UserAccountAdditional(IDEmailAccount)
		End Function

		''' <summary>
		''' Field initialisers run before the constructor body, so these defaults do not overwrite
		''' the values loaded there, even though the fields are declared after the constructor.
		''' </summary>
		Private iSMTPServer As String = ""
		Public Overrides Property SMTPServer As String
			Get
				Return Me.iSMTPServer
			End Get
			Set(value As String)
				' The setters change only this object; nothing is written back to
				' UZIVATELE_EmailoveUcty.
				Me.iSMTPServer = value
			End Set
		End Property

		Private iSMTPServerPort As Integer = 25
		Public Overrides Property SMTPServerPort As Integer
			Get
				Return Me.iSMTPServerPort
			End Get
			Set(value As Integer)
				Me.iSMTPServerPort = value
			End Set
		End Property


		Private iSMTPServerLogin As String = ""
		Public Overrides Property SMTPServerLogin As String
			Get
				Return Me.iSMTPServerLogin
			End Get
			Set(value As String)
				Me.iSMTPServerLogin = value
			End Set
		End Property

		Private iSMTPServerPass As String = ""
		Public Overrides Property SMTPServerPass As String
			Get
				Return Me.iSMTPServerPass
			End Get
			Set(value As String)
				Me.iSMTPServerPass = value
			End Set
		End Property

		Private iSMTPServerMailFrom As String = ""
		Public Overrides Property SMTPServerMailFrom As String
			Get
				Return Me.iSMTPServerMailFrom
			End Get
			Set(value As String)
				Me.iSMTPServerMailFrom = value
			End Set
		End Property


		Private iSMTPUseSSL As Boolean = False
		Public Overrides Property SMTPUseSSL As Boolean
			Get
				Return Me.iSMTPUseSSL
			End Get
			Set(value As Boolean)
				Me.iSMTPUseSSL = value
			End Set
		End Property

		Private iSMTPStartTLS As Boolean = False
		Public Overrides Property SMTPStartTLS As Boolean
			Get
				Return Me.iSMTPStartTLS
			End Get
			Set(value As Boolean)
				Me.iSMTPStartTLS = value
			End Set
		End Property

	End Class
End Namespace
