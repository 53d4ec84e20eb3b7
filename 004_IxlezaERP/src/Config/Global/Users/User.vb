' Gathers user-account policies as properties over Configuration(Of User): activity monitoring
' with an optional automatic shutdown, a validity limit for new accounts, and automatic archiving
' of inactive accounts. Each value is stored under its own numeric key, which its getter and
' setter share. Every Boolean switch defaults to False, and each numeric companion supplies the
' default amount. The class also subscribes to the base ConfigurationSaved event.
Imports System.ComponentModel
Imports Ixleza.ElvaLia

Namespace Config.Global.Users

	''' <summary>
	''' User configuration
	''' </summary>
	Public Class User
		Inherits Configuration(Of User)

		''' <summary>
		''' Is called after save
		''' </summary>
		Private Sub User_ConfigurationSaved() Handles MyBase.ConfigurationSaved

		End Sub

#Region "Aktivita"

		''' <summary>
		''' The description warns that other users need a restart, so a changed value is not
		''' expected to reach sessions that are already running.
		''' </summary>
		<DisplayName("Zapnout systém sledování aktivity")>
		<Category("Sledování aktivity")>
		<Description("(vyžadován restart u ostatních uživatelů)")>
		Public Property UserActivityMonitor As Boolean
			Get
				Return GetValueBoolean(800010001L, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(800010001L, value)
			End Set
		End Property

		<DisplayName("Automaticé ukončení programu při neaktivitě")>
		<Category("Sledování aktivity")>
		<Description("(vyžadován restart u ostatních uživatelů)")>
		Public Property UserActivityMonitorAutoTerminateEnabled As Boolean
			Get
				Return GetValueBoolean(800010002L, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(800010002L, value)
			End Set
		End Property

		''' <summary>
		''' The default of 3600 seconds is one hour of inactivity. It is paired with the enabled
		''' flag above.
		''' </summary>
		<DisplayName("Automaticé ukončení programu při neaktivitě (doba v sekundách)")>
		<Category("Sledování aktivity")>
		<Description("(vyžadován restart u ostatních uživatelů)")>
		Public Property UserActivityMonitorAutoTerminateInterval As Integer
			Get
				Return GetValueInteger(800010003L, 3600)
			End Get
			Set(value As Integer)
				SetValueInteger(800010003L, value)
			End Set
		End Property

		''' <summary>
		''' This is stored as a list of integers under one key, and the getter passes no default.
		''' The users editor and converter handle choosing and displaying the entries.
		''' </summary>
		<DisplayName("Automaticé ukončení programu při neaktivitě (vyjímky)")>
		<Category("Sledování aktivity")>
		<Description("(vyžadován restart u ostatních uživatelů)")>
		<CustomEditor(CustomEditors.UsersEditor)>
		<CustomConverter(CustomConverters.UsersConverter)>
		Public Property UserActivityMonitorAutoTerminateExceptions As List(Of Integer)
			Get
				Return GetValueIntegerList(800010004L)
			End Get
			Set(value As List(Of Integer))
				SetValueIntegerList(800010004L, value)
			End Set
		End Property

#End Region

#Region "Platnost účtu"

		<DisplayName("Omezit platnost nového uživatele")>
		<Category("Platnost účtu")>
		<Description("Při vytvoření nového uživatele se nastaví doba platnosti ne aktuální den plus početní dní platnosti nového účtu" & vbNewLine & "(neplatí pro skupinu Supervisor)")>
		Public Property LimitUserAccountDuration As Boolean
			Get
				Return GetValueBoolean(800010011L, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(800010011L, value)
			End Set
		End Property

		''' <summary>
		''' Per the descriptions, a new account's validity ends at the current day plus this count,
		''' for example 365 days by default. Supervisor group accounts are exempt, and the value can
		''' later be changed on the user card.
		''' </summary>
		<DisplayName("Délka platnosti účtu nového uživatele (dny)")>
		<Category("Platnost účtu")>
		<Description("Později lze přenastavit v kartě uživatele" & vbNewLine & "(neplatí pro skupinu Supervisor)")>
		Public Property LimitUserAccountDurationDays As Integer
			Get
				Return GetValueInteger(800010012L, 365)
			End Get
			Set(value As Integer)
				SetValueInteger(800010012L, value)
			End Set
		End Property

#End Region

#Region "Automatická archivace účtu"

		<DisplayName("Automatické archivace uživatelského účtu")>
		<Category("Automatická archivace")>
		<Description("")>
		Public Property AutoDisableInactiveAccount As Boolean
			Get
				Return GetValueBoolean(800010021L, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(800010021L, value)
			End Set
		End Property

		''' <summary>
		''' This day threshold is paired with AutoDisableInactiveAccount. It defaults to 365, like
		''' the account-duration days, but uses its own key.
		''' </summary>
		<DisplayName("Automatická archivace uživatelského účtu (dny)")>
		<Category("Automatická archivace")>
		<Description("")>
		Public Property AutoDisableInactiveAccountDays As Integer
			Get
				Return GetValueInteger(800010022L, 365)
			End Get
			Set(value As Integer)
				SetValueInteger(800010022L, value)
			End Set
		End Property

#End Region

	End Class

End Namespace
